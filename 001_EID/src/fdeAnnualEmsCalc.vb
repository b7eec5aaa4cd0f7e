''' <summary>
''' Works out an emission estimate for one process and pollutant, shows it, and lets the user copy
''' it back to the emission form. The key fields, the emission factor and the calculation type are
''' Shared. SetAlphaRecord must fill them before the form loads, because Load and every lookup read
''' them. Load runs the keyed PROCESS-table lookups and fills the input boxes, writing "Missing"
''' where a value is zero. It then calls UpdateEmsCalc2, which uses those boxes to decide whether to
''' calculate or to show "Not Calculated". Button1_Click writes the shown result into
''' FDEFacEmissionSub.
''' </summary>
Public Class fdeAnnualEmsCalc

  ''' <summary>
  ''' These seven keys together pick one PROCESS row in every lookup below. Because they are Shared,
  ''' the last values set stay in place for all instances until SetAlphaRecord runs again.
  ''' </summary>
  Public Shared FACID As String
  Public Shared CO As String
  Public Shared AB As String
  Public Shared DIS As String
  Public Shared YEAR As String
  Public Shared DEV As String
  Public Shared PROID As String
  Public Shared POL As String
  ''' <summary>
  ''' Emission factor kept as text and read with Val, so empty or non-numeric text counts as zero.
  ''' </summary>
  Public Shared EMSF As String
  ''' <summary>
  ''' Any other value matches no Case in Load, UpdateEmsCalc2 or Button1_Click, so no rate is shown,
  ''' no result is written and nothing is copied.
  ''' </summary>
  Public Shared CALCTYPE As String 'MAXHR or ANNUAL

  ''' <summary>
  ''' Stores the record into the Shared fields. The form has to be shown after this call, since Load
  ''' and the lookups read these fields straight away.
  ''' </summary>
  Public Sub SetAlphaRecord(ByVal dFACID As String, ByVal dCO As String, ByVal dAB As String, ByVal dDIS As String, ByVal dYEAR As String, ByVal dDEV As String, ByVal dPROID As String, ByVal dPOL As String, ByVal dEMF As String, ByVal dCalcType As String)
    FACID = dFACID
    CO = dCO
    AB = dAB
    DIS = dDIS
    YEAR = dYEAR
    DEV = dDEV
    PROID = dPROID
    POL = dPOL
    EMSF = dEMF
    CALCTYPE = dCalcType
  End Sub

  Public Sub UpdateEmsCalc2()
    Dim myea As Single
    Dim myphr As Single
    Dim mymhr As Single
    Dim myPOLTYPE As String

    Dim mySumLbHR As Single
    Dim mySumTnYR As Single

    Dim pS As Single

    pS = 0
    ' An empty or failed S lookup gives Val("") = 0, which becomes 1 so that multiplying by S
    ' leaves the result unchanged.
    pS = Val(GetPercentS)
    If pS = 0 Then
      pS = 1
    End If
    ' Val turns each lookup's text into a number, so a missing row or a failed query ends up as 0
    ' here rather than raising an error.
    myea = Val(GetPROCESSRATE2)
    myphr = Val(EMSF)
    mymhr = Val(GetPercentMAXPRORATE)

    ' Only types "C" and "T" are handled; for any other type the formula and result boxes keep
    ' whatever they held before.
    myPOLTYPE = fdeAddFormPanels.GetPollutantType(POL)
    If myPOLTYPE = "C" Then 'conventional criteria or hap
      'process criteria subcode
      Select Case CALCTYPE
        Case "ANNUAL"
          ' "Missing" is the marker Load writes when the rate or factor is zero, so either zero
          ' value blocks the calculation and only the formula text and unit label are set.
          If TextBox1.Text = "Missing" Or TextBox2.Text = "Missing" Then
            TextBox6.Text = "PR x EF / 2000 = "
            TextBox5.Text = "Not Calculated"

            GroupBox1.Text = "Estimated Annual Emissions (tons/year)"
            If txtPOL.Text = "42401" Then
              TextBox6.Text = "PR x EF x S / 2000 = "
            End If
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              GroupBox1.Text = "Estimated Annual Emissions (curies/yr)"
            End If
          Else
            'EF for criteria and HAP eff annual emission
            mySumTnYR = myea * myphr / 2000
            TextBox6.Text = "PR x EF / 2000 = "
            TextBox5.Text = mySumTnYR.ToString

            GroupBox1.Text = "Estimated Annual Emissions (tons/year)"
            ' For pollutant 42401 the value is worked out again with S, replacing the plain one.
            ' With PR 500, EF 4 and S 2.5 this gives 500 × 4 × 2.5 / 2000 = 2.5, compared with 1
            ' without S.
            If txtPOL.Text = "42401" Then
              mySumTnYR = myea * myphr * pS / 2000
              TextBox6.Text = "PR x EF x S / 2000 = "
              TextBox5.Text = mySumTnYR.ToString
            End If
            ' These three codes only relabel the units; the number still comes from the same
            ' formula.
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              GroupBox1.Text = "Estimated Annual Emissions (curies/yr)"
            End If
          End If

        Case "MAXHR"
          ' The hourly case uses the MAXHR_PR rate, not PR, and has no division by 2000. For
          ' example, a rate of 10 and EF 4 give 10 × 4 = 40.
          If TextBox1.Text = "Missing" Or TextBox2.Text = "Missing" Then
            mySumLbHR = mymhr * myphr
            TextBox6.Text = "PR x EF = "
            TextBox5.Text = "Not Calculated"
            If txtPOL.Text = "42401" Then
              TextBox6.Text = "PR x EF x S = "
            End If
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              'curie and mcurie
              GroupBox1.Text = "Estimated Maximum Emissions (millicuries/hr)"
            Else
              GroupBox1.Text = "Estimated Maximum Emissions (pounds/hr)"
            End If
          Else
            mySumLbHR = mymhr * myphr
            TextBox6.Text = "PR x EF = "
            TextBox5.Text = mySumLbHR.ToString
            If txtPOL.Text = "42401" Then
              mySumLbHR = mymhr * myphr * pS
              TextBox6.Text = "PR x EF x S = "
              TextBox5.Text = mySumLbHR.ToString
            End If
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              'curie and mcurie
              GroupBox1.Text = "Estimated Maximum Emissions (millicuries/hr)"
            Else
              GroupBox1.Text = "Estimated Maximum Emissions (pounds/hr)"
            End If
          End If
      End Select
    ElseIf myPOLTYPE = "T" Then
      'toxic reactive
      Select Case CALCTYPE
        Case "ANNUAL"
          ' Type "T" annual results skip both the 2000 divisor and the S factor. PR 500 and EF 4
          ' give 500 × 4 = 2000, shown as pounds per year.
          If TextBox1.Text = "Missing" Or TextBox2.Text = "Missing" Then
            TextBox6.Text = "PR x EF = "
            TextBox5.Text = "Not Calculated"
            GroupBox1.Text = "Estimated Annual Emissions (pounds/year)"
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              'curie and mcurie
              GroupBox1.Text = "Estimated Annual Emissions (curies/yr)"
            End If
          Else
            mySumTnYR = myea * myphr
            TextBox6.Text = "PR x EF = "
            TextBox5.Text = mySumTnYR.ToString
            GroupBox1.Text = "Estimated Annual Emissions (pounds/year)"
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              'curie and mcurie
              GroupBox1.Text = "Estimated Annual Emissions (curies/yr)"
            End If
          End If

        ' The same as the "C" hourly branch but without the S factor, whatever the pollutant code.
        Case "MAXHR"
          If TextBox1.Text = "Missing" Or TextBox2.Text = "Missing" Then
            mySumLbHR = mymhr * myphr
            TextBox6.Text = "PR x EF = "
            TextBox5.Text = "Not Calculated"
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              'curie and mcurie
              GroupBox1.Text = "Estimated Maximum Emissions (millicuries/hr)"
            Else
              GroupBox1.Text = "Estimated Maximum Emissions (pounds/hr)"
            End If
          Else
            mySumLbHR = mymhr * myphr
            TextBox6.Text = "PR x EF = "
            TextBox5.Text = mySumLbHR.ToString
            If txtPOL.Text = "1165" Or txtPOL.Text = "1166" Or txtPOL.Text = "24267569" Then
              'curie and mcurie
              GroupBox1.Text = "Estimated Maximum Emissions (millicuries/hr)"
            Else
              GroupBox1.Text = "Estimated Maximum Emissions (pounds/hr)"
            End If
          End If
      End Select
    End If

  End Sub

  ''' <summary>
  ''' ExecuteScalar returns Nothing when no row matches, so the ToString call throws and the Catch
  ''' returns "". A null column becomes "" through DBNull.ToString.
  ''' </summary>
  Public Function GetPercentS() As String
    Try
      ' Only DEV and PROID are checked for emptiness; the other five keys are passed to the query
      ' as they are.
      If DEV <> "" And PROID <> "" Then
        Using DBConn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDb.OleDbCommand()
        Dim QueryString As String

        ' OleDb binds "?" placeholders by position, so the AddWithValue calls must stay in the
        ' same order as the columns in the WHERE clause.
        QueryString = "SELECT S FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
        cmd.CommandText = QueryString
        cmd.Parameters.AddWithValue("?", FACID)
        cmd.Parameters.AddWithValue("?", CO)
        cmd.Parameters.AddWithValue("?", AB)
        cmd.Parameters.AddWithValue("?", DIS)
        cmd.Parameters.AddWithValue("?", YEAR)
        cmd.Parameters.AddWithValue("?", DEV)
        cmd.Parameters.AddWithValue("?", PROID)
        cmd.Connection = DBConn
        cmd.Connection.Open()
        Dim retval As String = cmd.ExecuteScalar.ToString
        DBConn.Close()
        Return retval
        End Using
      Else
        Return ""
      End If
    Catch ex As Exception
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Reads MAXHR_PR for the same key. It follows the same rules as GetPercentS: "" when the keys
  ''' are empty, there is no row, or the query fails.
  ''' </summary>
  Public Function GetPercentMAXPRORATE() As String
    Try
      If DEV <> "" And PROID <> "" Then
        Using DBConn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDb.OleDbCommand()
        Dim QueryString As String

        QueryString = "SELECT MAXHR_PR FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
        cmd.CommandText = QueryString
        cmd.Parameters.AddWithValue("?", FACID)
        cmd.Parameters.AddWithValue("?", CO)
        cmd.Parameters.AddWithValue("?", AB)
        cmd.Parameters.AddWithValue("?", DIS)
        cmd.Parameters.AddWithValue("?", YEAR)
        cmd.Parameters.AddWithValue("?", DEV)
        cmd.Parameters.AddWithValue("?", PROID)
        cmd.Connection = DBConn
        cmd.Connection.Open()
        Dim retval As String = cmd.ExecuteScalar.ToString
        DBConn.Close()
        Return retval
        End Using
      Else
        Return ""
      End If
    Catch ex As Exception
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Reads SCC for the same key, returning "" when the keys are empty, there is no row, or the
  ''' query fails.
  ''' </summary>
  Public Function GetSCC() As String
    Try
      If DEV <> "" And PROID <> "" Then
        Using DBConn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDb.OleDbCommand()
        Dim QueryString As String

        QueryString = "SELECT SCC FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
        cmd.CommandText = QueryString
        cmd.Parameters.AddWithValue("?", FACID)
        cmd.Parameters.AddWithValue("?", CO)
        cmd.Parameters.AddWithValue("?", AB)
        cmd.Parameters.AddWithValue("?", DIS)
        cmd.Parameters.AddWithValue("?", YEAR)
        cmd.Parameters.AddWithValue("?", DEV)
        cmd.Parameters.AddWithValue("?", PROID)
        cmd.Connection = DBConn
        cmd.Connection.Open()
        Dim retval As String = cmd.ExecuteScalar.ToString
        DBConn.Close()
        Return retval
        End Using
      Else
        Return ""
      End If
    Catch ex As Exception
      Return ""
    End Try
  End Function
  ''' <summary>
  ''' Turns the PRUNITS code into a description through GetProcessRateUnitDescription. It gives
  ''' "Units are missing" for empty keys or an empty column, but "" when there is no row or the
  ''' query fails.
  ''' </summary>
  Public Function GetPRUNIT1() As String

    Try
      If DEV <> "" And PROID <> "" Then
        Using DBConn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDb.OleDbCommand()
        Dim QueryString As String

        'Process rate units
        QueryString = "SELECT PRUNITS FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
        cmd.CommandText = QueryString
        cmd.Parameters.AddWithValue("?", FACID)
        cmd.Parameters.AddWithValue("?", CO)
        cmd.Parameters.AddWithValue("?", AB)
        cmd.Parameters.AddWithValue("?", DIS)
        cmd.Parameters.AddWithValue("?", YEAR)
        cmd.Parameters.AddWithValue("?", DEV)
        cmd.Parameters.AddWithValue("?", PROID)
        cmd.Connection = DBConn
        cmd.Connection.Open()
        Dim memres As String = cmd.ExecuteScalar.ToString
        DBConn.Close()
        If memres <> "" Then
          Return GetProcessRateUnitDescription(memres)
        Else
          Return "Units are missing"
        End If
        End Using
      Else
        Return "Units are missing"
      End If
    Catch ex As Exception
      Return ""
    End Try
  End Function
  ''' <summary>
  ''' Unlike the other lookups, it returns "0" rather than "" when it cannot read a value. Val reads
  ''' both as 0, so the callers behave the same either way.
  ''' </summary>
  Public Function GetPROCESSRATE2() As String
    Try
      If DEV <> "" And PROID <> "" Then
        Using DBConn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim cmd As New OleDb.OleDbCommand()
        Dim QueryString As String

        'Process rate
        QueryString = "SELECT PR FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=? AND DEV=? AND PROID=?"
        cmd.CommandText = QueryString
        cmd.Parameters.AddWithValue("?", FACID)
        cmd.Parameters.AddWithValue("?", CO)
        cmd.Parameters.AddWithValue("?", AB)
        cmd.Parameters.AddWithValue("?", DIS)
        cmd.Parameters.AddWithValue("?", YEAR)
        cmd.Parameters.AddWithValue("?", DEV)
        cmd.Parameters.AddWithValue("?", PROID)
        cmd.Connection = DBConn
        cmd.Connection.Open()
        Dim retval As String = cmd.ExecuteScalar.ToString
        DBConn.Close()
        Return retval
        End Using
      Else
        Return "0"
      End If
    Catch ex As Exception
      Return "0"
    End Try
  End Function

  ''' <summary>
  ''' Order matters: the input boxes and the "Missing" markers must be set before UpdateEmsCalc2
  ''' runs at the end, because it reads them.
  ''' </summary>
  Private Sub fdeAnnualEmsCalc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim mypr As Single


    txtPOL.Text = POL
    TextBox3.Text = fdeAddFormPanels.GetPollutantName(POL)
    GetPRUNIT1()



    Select Case CALCTYPE
      Case "ANNUAL"
        Me.Text = "Estimate Annual Emissions"
        Label1.Text = "Process Rate (PR)"
        Label3.Text = "PR units"
        mypr = Val(GetPROCESSRATE2)
        ' A real zero rate and a missing rate look the same here; both are shown as "Missing" and
        ' block the calculation.
        If mypr <> 0 Then
          TextBox1.Text = mypr.ToString 'PR
        Else
          TextBox1.Text = "Missing"
        End If
      Case "MAXHR"
        Me.Text = "Estimate Maximum Hourly Emissions"
        Label1.Text = "Max Hr Process Rate (MAXHR_PR)"
        Label3.Text = "PR units"
        Dim mymhr As Single
        mymhr = Val(GetPercentMAXPRORATE)
        If mymhr <> 0 Then
          TextBox1.Text = mymhr.ToString 'PR
        Else
          TextBox1.Text = "Missing"
        End If
    End Select

    Dim myPhr As Single
    myPhr = Val(EMSF)
    ' A zero or non-numeric factor also counts as "Missing", which makes UpdateEmsCalc2 show "Not
    ' Calculated".
    If myPhr = 0 Then
      TextBox2.Text = "Missing"
    Else
      TextBox2.Text = myPhr 'EF
    End If
    ' The S field is only visible for this pollutant, matching the only branch in UpdateEmsCalc2
    ' that multiplies by S. It uses the same default of 1.
    If POL = "42401" Then
      Label5.Visible = True
      TextBox4.Visible = True

      Dim pS As Single
      pS = 0
      pS = Val(GetPercentS)
      If pS = 0 Then
        pS = 1
      End If
      TextBox4.Text = pS.ToString 'S
    End If

    UpdateEmsCalc2()
  End Sub

  ''' <summary>
  ''' Copies the shown result into the emission form's annual or hourly field, chosen by CALCTYPE,
  ''' and pushes it to that field's bound data.
  ''' </summary>
  Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    ' Nothing is copied while the calculation is blocked. Otherwise the copied text is the Single
    ' value's ToString output.
    If TextBox5.Text <> "Not Calculated" Then
      Select Case CALCTYPE
        Case "ANNUAL"
          FDEFacEmissionSub.txtEMS.Text = TextBox5.Text
          FDEFacEmissionSub.txtEMS.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
        Case "MAXHR"
          FDEFacEmissionSub.txtHRMAXEMS.Text = TextBox5.Text
          FDEFacEmissionSub.txtHRMAXEMS.DataBindings("Text").WriteValue() ' Mono pushes a binding only when its box validates.
      End Select
    End If
  End Sub
End Class
