Imports System.IO

''' <summary>
''' The program's shared state: paths of the open project and its databases, the explorers' filter
''' settings, the data-entry defaults and the context menus of the project view.
''' </summary>
Module GlobalVariables
    Public aAB As String
    Public aABON As String
    Public aCO As String
    Public aCOABDISON As String
    Public aCOON As String
    Public adeDVAB As String
    Public adeDVCO As String
    Public adeDVDIS As String
    Public adeDVYEAR As String
    Public adeEnabledDV As String
    Public adeSQLstr As String
    Public aDIS As String
    Public aDISON As String
    Public aFilterON As String
    Public AreawideCount As Integer
    Public aYear As String
    Public aYearON As String
    Public CCEIDARSUtilityTables As String
    ''' <summary>
    ''' Data Source of the Jet connections that the facility search and the record updates open; it
    ''' must point to an existing database before either runs.
    ''' </summary>
    Public CDatabase As String
    Public CDatabaseVersion As Single
    ''' <summary>
    ''' Module fields with initializers are set on the module's first use, so AppFilesPath runs
    ''' then, and the trailing backslash lets file names be appended directly.
    ''' </summary>
    Public CEIDARSPATH As String = AppFilesPath() & "\Tables\"
    Public CLists As String
    Public CompatibleDataBaseVersion As String
    Public COutputs As String
    Public CQueries As String
    Public CReports As String
    Public CUserID As String
    Public DataBaseFlag As Boolean
    Public fAB As String
    Public fABON As String
    Public FacilityCount As Integer
    Public fCEIDARSON As String
    Public fCEIDARSOPT As Integer
    Public fCO As String
    Public fCOABDISON As String
    Public fCOON As String
    Public fdeDVAB As String
    Public fdeDVCEIDARS As String
    Public fdeDVCO As String
    Public fdeDVDIS As String
    Public fdeDVYEAR As String
    Public fdeEnabledDV As String
    Public fdeExcelFile As String
    Public fdeFWARN As String
    Public fdeSQLstr As String
    Public fdeSQLstrSHORT As String
    Public fDIS As String
    Public fDISON As String
    Public fFilterON As String
    Public fYear As String
    Public fYearON As String
    Public HARPEIDVersion As String = "2.0.0"
    Public HDBPassword As String
    Public HealthDatabase As String
    Public HealthOfficial As Boolean
    Public HealthTable As String
    Public HealthTableName As String
    Public InstalledHealthTableVersion As String
    Public InstalledVersionCEIDARSTables As String
    Public InstalledVersionUserDatabase As Single
    Public LForm As Form
    Public ListFile As String
    Public LoadProjectFlag As Boolean
    ''' <summary>
    ''' Each menu is one shared instance created with the module, so items added to it appear
    ''' wherever it is attached.
    ''' </summary>
    Public mnuCloseTabContextMenu As New ContextMenuStrip
    Public mnuDatabaseContextMenu As New ContextMenuStrip
    Public mnuOutputContextMenu As New ContextMenuStrip
    Public mnuOutputParentContextMenu As New ContextMenuStrip
    Public mnuProjectParentContextMenu As New ContextMenuStrip
    Public mnuQueryContextMenu As New ContextMenuStrip
    Public mnuQueryParentContextMenu As New ContextMenuStrip
    Public mnuReportContextMenu As New ContextMenuStrip
    Public mnuReportParentContextMenu As New ContextMenuStrip
    Public mnuUDContextMenu As New ContextMenuStrip
    Public mnuUDParentContextMenu As New ContextMenuStrip
    Public NewListCount As Integer
    Public NewQueryCount As Integer
    Public NewReportCount As Integer
    Public nodeIndex As Integer
    Public nodeLevel As String
    Public OpenedTabs As String
    Public PrimeDatabase As Integer
    Public ProjectGFlag As Boolean
    Public ProjectINIVersion As String
    Public ProjectName As String
    Public ProjectPath As String
    Public QueryFile As String
    Public QueryName As String
    Public QuerySQL As String
    Public rAB As String
    Public rABON As String
    Public rCO As String
    Public rCOABDISON As String
    Public rCOON As String
    Public rdeDVAB As String
    Public rdeDVCO As String
    Public rdeDVDIS As String
    Public rdeDVGroup As String
    Public rdeEnabledDV As String
    Public rdeExcelFile As String
    Public rdeSQLstr As String
    Public rDIS As String
    Public rDISON As String
    Public ReceptorCount As Integer
    Public ReportFile As String
    Public rFilterON As String
    Public RP1 As String
    Public RP2 As String
    Public RP3 As String
    Public RP4 As String
    ''' <summary>
    ''' Inside a form, an unqualified TabIndex resolves to the form's own TabIndex property, since
    ''' class members take precedence over module members; reach this one as
    ''' GlobalVariables.TabIndex.
    ''' </summary>
    Public TabIndex As Integer
    ''' <summary>
    ''' Fixed file name in the user's temp folder, so every run and every caller share and overwrite
    ''' the same file.
    ''' </summary>
    Public tempEMSrptFile As String = Path.Combine(Path.GetTempPath(), "tempEMSrpt.rtf")
    Public tfvType As Integer
    Public TreeLevelNode As Integer
    Public UDDatabase As String
    Public UDDataBaseFlag As Boolean
    Public UserID As String
    Public YahooAppID As String = ""
    Public ZipFilePath As String

    ''' <summary>
    ''' Reads Key from [Section] of a Windows-style INI file, ignoring case as Windows does; a missing
    ''' file, section or key gives DefaultValue.
    ''' </summary>
    Public Function INIRead(ByVal File As String, ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        ' A missing file is not an error; the caller's default comes back.
        If Not IO.File.Exists(File) Then Return DefaultValue
        ' Lines before the first section header belong to no section, so keys there are never
        ' matched.
        Dim InSection As Boolean = False
        For Each Line As String In IO.File.ReadAllLines(File)
            Dim s As String = Line.Trim()
            If s.StartsWith("[") AndAlso s.EndsWith("]") Then
                ' Each header resets the flag, so a key is read only under its own section; a
                ' section name repeated later in the file is searched again.
                InSection = String.Equals(s.Substring(1, s.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase)
            ElseIf InSection AndAlso s.Contains("=") AndAlso String.Equals(s.Substring(0, s.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                ' The first matching line wins; later duplicates of the key are ignored.
                Return s.Substring(s.IndexOf("=") + 1).Trim()
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Writes Key=Value into [Section] of an INI file, replacing the key where it stands, else adding it
    ''' at the end of the section; the section and the file are made when missing.
    ''' </summary>
    Public Sub INIWrite(ByVal File As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As New List(Of String)
        ' The whole file is held in memory and rewritten, so a missing file simply starts as an
        ' empty list.
        If IO.File.Exists(File) Then Lines.AddRange(IO.File.ReadAllLines(File))
        Dim SectionAt As Integer = -1
        Dim InsertAt As Integer = -1
        For i As Integer = 0 To Lines.Count - 1
            Dim s As String = Lines(i).Trim()
            If s.StartsWith("[") AndAlso s.EndsWith("]") Then
                ' Reaching the next header after the found section ends the scan, so only the
                ' first section with that name is searched or changed.
                If SectionAt >= 0 Then Exit For
                If String.Equals(s.Substring(1, s.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase) Then
                    SectionAt = i
                    InsertAt = i + 1
                End If
            ElseIf SectionAt >= 0 AndAlso s.Contains("=") AndAlso String.Equals(s.Substring(0, s.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                ' The line is rebuilt from the given Key, so the original spacing around the
                ' equals sign and the key's stored case are replaced.
                Lines(i) = Key & "=" & Value
                IO.File.WriteAllLines(File, Lines)
                Exit Sub
            ElseIf SectionAt >= 0 AndAlso s <> "" Then
                InsertAt = i + 1
            End If
        Next
        If SectionAt < 0 Then
            Lines.Add("[" & Section & "]")
            ' Count after the Add points just past the appended header, so the key becomes its
            ' first line.
            InsertAt = Lines.Count
        End If
        Lines.Insert(InsertAt, Key & "=" & Value)
        IO.File.WriteAllLines(File, Lines)
    End Sub

End Module

''' <summary>
''' The panel forms of FacDataEntry, numbered as FacDataEntry.FormName.
''' </summary>
Public Enum FormType
    ''' <summary>
    ''' Values skip 11 and 15 to 18, so code must use these members rather than counting from 10.
    ''' </summary>
    FormType_Process = 10
    FormType_S_UP = 12
    FormType_EmissionAll = 13
    FormType_BLDGPROP = 14
    FormType_Emissions = 19
    FormType_EmissionsCriteria = 20
End Enum
