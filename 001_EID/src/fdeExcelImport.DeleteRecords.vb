' Reads one cell value from the Excel workbook at Filename through the Jet OLE DB provider, and
' empties one temporary table in the database at GlobalVariables.CDatabase. Each method opens its
' own connection and closes it in a Finally block, so neither depends on the other being called
' first.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class fdeExcelImport
    Inherits System.Windows.Forms.Form

    ' variable que almacena el path  del libro de excel a trabajar
    Function GetValue(ByVal CellName As String) As String
        Dim oDataTable As New Data.DataTable
        Dim oCon As OleDbConnection
        ' HDR=NO makes Jet treat the first row as data, so row 0, column 0 of the result is the
        ' first cell of the requested range.
        oCon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties=""Excel 8.0;HDR=NO"";")
        oCon.Open()
        Dim sql As String = "select * from [" & CellName & "]"

        Dim da As New OleDbDataAdapter(sql, oCon)
        Try
            da.Fill(oDataTable)
        Finally
            oCon.Close()
        End Try
        ' A nonzero row count converts to True; an empty range returns an empty string instead of
        ' throwing.
        If oDataTable.Rows.Count Then
            GetValue = oDataTable.Rows(0).Item(0).ToString
        Else
            GetValue = ""
        End If
    End Function
    'Borra los registros de la tabla temporal de la BASE de DATOS
    Sub DeleteRecords()
        Dim DBConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalVariables.CDatabase & "")
        Dim cmd As New OleDbCommand
        Dim SQLString As String
        cmd.Connection = DBConnection
        cmd.Connection.Open()
        SQLString = ""
        ' TargetCtrl chooses the table, for example 2 clears TempDEVICE.
        Select Case TargetCtrl
            Case 0
                SQLString = "DELETE * FROM TempFACILITY"
            Case 1
                SQLString = "DELETE * FROM TempSTACK"
            Case 2
                SQLString = "DELETE * FROM TempDEVICE"
            Case 3
                SQLString = "DELETE * FROM TempPROCESS"
            Case 4
                SQLString = "DELETE * FROM TempEMISSION"
        End Select
        cmd.CommandText = SQLString
        ' The Finally closes the connection even when the delete fails.
        Try
            cmd.ExecuteNonQuery()
        Finally
            DBConnection.Close()
        End Try
    End Sub

End Class
