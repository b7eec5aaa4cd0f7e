' Computes emission-based priority scores for the facilities in TempFACILITY2, writes them back at
' emission, process, device and facility level, and later reloads the stored scores for display.
' CalculateScores reads one joined result set built by BuildCalculationFactorSQL, sorted by
' facility keys, device, process and pollutant. It uses control-break logic: when the facility,
' device or process key changes, the finished group's totals are written with UPDATE statements
' and added to the next level up. The facility keys FACID, CO, AB, DIS and YEAR are class members
' that CalculateScores sets and AddKeyParameters binds to the positional placeholders of every
' UPDATE. UpdateScores reads one row from the query built by BuildScoreSummarySQL and fills the
' same score text boxes.
Imports System.Data.OleDb

Partial Public Class FacDataEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False once every row has been processed. Returns True both when the query yields no
    ''' rows and when an exception is caught. EPP scores scale by the distance factor Conc50m. DAP
    ''' scores also scale by a stack-height factor StkAC and a stack-specific distance factor
    ''' DAPConc50m. The chkEPP, chkDPA, chkSchema, chkMPathway and chkUDdb check boxes are read
    ''' inside the loop and decide which factors enter each formula.
    ''' </summary>
    Public Function CalculateScores() As Boolean
        Dim Conc50m As Double
        Dim DAPConc50m As Double
        Dim Proximity As Double
        Dim ChronicPriMult As Single
        Dim CanPriMult As Single

        ' DEV, PROID and POL hold the keys of the current row. They are written literally into the
        ' UPDATE text and compared with the next row to detect group changes.
        Dim DEV As Long
        Dim POL As Long
        Dim PROID As Double
        Dim MolWtCorr As Double
        Dim RPF As Double
        Dim RPFAcute As Double
        Dim RPFChronic As Double

        'Flags for a new facility, device and process.
        Dim NoCO As Integer
        ' These control-break flags are True when the current row starts a new facility, device or
        ' process group. A new group has its totals reset before accumulating, and a finished
        ' group has its totals written out.
        Dim NoDEV As Integer
        Dim NoPRO As Integer
        Dim HasRecord As Boolean

        Dim CDBConnection As OleDbConnection
        Dim HealthConnection As OleDbConnection
        Dim UDConnection As OleDbConnection

        Dim EMSReader As OleDbDataReader
        Dim SQLStr As String = ""
        Dim ProcQuery As New OleDbCommand
        Dim PollFactReader As OleDbDataReader

        Dim EPPChk As Integer
        Dim DAPChk As Integer

        ' FacPriMult, ChronicPriMult and CanPriMult are per-facility multipliers. Each is forced
        ' to 1 when null or not positive, so a missing value leaves a score unchanged instead of
        ' zeroing it.
        Dim FacPriMult As Single

        ' HRiskEmis comes from the ems column and feeds the cancer and chronic formulas. TEMS
        ' comes from hrmaxems and feeds only the acute formulas.
        Dim HRiskEmis As Double
        Dim TEMS As Double

        Dim BlankGEF As Boolean
        Dim BlankCEF As Boolean
        Dim BlankIRF As Boolean
        Dim POLFACTOR As Single

        ' StkHt is the scaled stack height, StkAC is its band multiplier, and StkID holds the
        ' stack key when one is present.
        Dim StkHt As Double
        Dim StkAC As Double
        Dim StkID As Long

        Dim POPDENFAC As Single
        Dim OTHERFAC1 As Single
        Dim OTHERFAC2 As Single
        Dim OTHERFAC3 As Single

        Dim AnnasOpHour As Single

        'Emission scores
        Dim CancerEPP As Double
        Dim NonCancerEPP As Double
        Dim AcuteEPP As Double
        Dim ChronicEPP As Double
        Dim CancerDAP As Double
        Dim NonCancerDAP As Double
        Dim AcuteDAP As Double
        Dim ChronicDAP As Double

        'Process totals
        Dim TCancerEPP As Double
        Dim TNonCancerEPP As Double
        Dim TAcuteEPP As Double
        Dim TChronicEPP As Double
        Dim TCancerDAP As Double
        Dim TNonCancerDAP As Double
        Dim TAcuteDAP As Double
        Dim TChronicDAP As Double

        'Device totals
        Dim DevCancerEPP As Double
        Dim DevNonCancerEPP As Double
        Dim DevAcuteEPP As Double
        Dim DevChronicEPP As Double
        Dim DevCancerDAP As Double
        Dim DevNonCancerDAP As Double
        Dim DevAcuteDAP As Double
        Dim DevChronicDAP As Double

        'Facility totals
        Dim FacCancerEPP As Double
        Dim FacNonCancerEPP As Double
        Dim FacAcuteEPP As Double
        Dim FacChronicEPP As Double
        Dim FacCancerDAP As Double
        Dim FacNonCancerDAP As Double
        Dim FacAcuteDAP As Double
        Dim FacChronicDAP As Double

        ' hEPP is the higher facility EPP score, hTDAP the higher facility DAP score, and TS the
        ' overall score shown in txtTS.
        Dim hEPP As Double
        Dim hTDAP As Double
        Dim TS As Double

        ' True only when the health table marks the pollutant as multipathway. Combined with
        ' chkMPathway, this triggers the POLFACTOR lookup.
        Dim TotalMultiPathway As Boolean

        'Code to execute
        Try
            'Connect to the International Database
            CDBConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)
            CDBConnection.Open()

            'Connect to the health table
            HealthConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HealthDatabase & _
            ";Jet OLEDB:Database Password=" & HDBPassword & ";")
            ' The reader query runs on this connection. It reaches the tables in CDatabase through
            ' bracketed file paths, while HealthTable is resolved inside the health database
            ' itself.
            HealthConnection.Open()

            'Connect to the user defined database
            UDConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase)
            UDConnection.Open()

            SQLStr = BuildCalculationFactorSQL()

            'Create the process query
            ProcQuery.Connection = HealthConnection
            ' ProcQuery is reused throughout. Each later use first resets Connection, CommandText
            ' and Parameters, so that sequence must be kept whenever a new statement is added.
            ProcQuery.CommandText = SQLStr

            'Get the emissions
            EMSReader = ProcQuery.ExecuteReader

            ' With no rows there is nothing to score. The reader is closed and True is returned
            ' without touching the text boxes.
            If EMSReader.HasRows = False Then
                MsgBox("No data found for calculation.", MsgBoxStyle.Information)
                EMSReader.Close()
                Return True
            End If


            If chkEPP.Checked = True Then  'Include the EPP values.
                ' EPPChk and DAPChk take -1 or 0 to mirror Visual Basic's True and False. Every
                ' later test compares them with zero.
                EPPChk = -1
            Else
                EPPChk = 0
            End If

            If chkDPA.Checked Then  'Include the DAP values.
                DAPChk = -1
            Else
                DAPChk = 0
            End If

            ' -1 makes the keys differ from any real key until the first row is read.
            FACID = -1
            DEV = -1
            PROID = -1
            POL = -1

            'Start looping through the recordset.
            NoCO = True
            NoDEV = True
            NoPRO = True

            HasRecord = EMSReader.Read
            While HasRecord

                ' Facility-level values are read once per facility group, then reused for every
                ' device, process and pollutant row until the facility keys change.
                If NoCO Then
                    FACID = EMSReader.Item("facid")

                    CO = EMSReader.Item("co")

                    AB = EMSReader.Item("ab")
                    DIS = EMSReader.Item("dis")

                    'Get the threshold multipliers.
                    If IsDBNull(EMSReader.Item("prioritymultiplier")) Then
                        FacPriMult = 1
                    Else
                        FacPriMult = EMSReader.Item("prioritymultiplier")
                        If FacPriMult <= 0 Then
                            FacPriMult = 1
                        End If
                    End If

                    If IsDBNull(EMSReader.Item("CHRONIC_PRI_MULT")) Then
                        ChronicPriMult = 1
                    Else
                        ChronicPriMult = EMSReader.Item("CHRONIC_PRI_MULT")
                        If ChronicPriMult <= 0 Then
                            ChronicPriMult = 1
                        End If
                    End If

                    If IsDBNull(EMSReader.Item("CAN_PRI_MULT")) Then
                        CanPriMult = 1
                    Else
                        CanPriMult = EMSReader.Item("CAN_PRI_MULT")
                        If CanPriMult <= 0 Then
                            CanPriMult = 1
                        End If
                    End If


                    'Initialize facility variables.

                    FacCancerEPP = 0
                    FacNonCancerEPP = 0
                    FacAcuteEPP = 0
                    FacChronicEPP = 0

                    FacCancerDAP = 0
                    FacNonCancerDAP = 0
                    FacAcuteDAP = 0
                    FacChronicDAP = 0

                    'Get the proximity value.

                    'It's possible for data to have no proximity value so use a default value of zero.
                    If IsDBNull(EMSReader.Item("proximity")) = False Then
                        Proximity = EMSReader.Item("proximity")
                    Else
                        ' A null proximity becomes 0, which falls into the nearest band below.
                        Proximity = 0
                    End If

                    ' Proximity picks a fixed factor by band. Within 50 the factor is RPF50M, or 1
                    ' if that is missing, not positive, or chkSchema is unchecked. From 50 up to
                    ' 100 the factor is 1. For example, 300 gives 0.04, 1200 gives 0.003, and 2000
                    ' or more gives 0.001.
                    Select Case Proximity
                        Case Is < 100
                            If (Proximity <= 50) Then
                                ' RPF50M is used only when chkSchema is checked. Otherwise the
                                ' nearest band always uses 1.
                                If (IsDBNull(EMSReader.Item("RPF50M")) = True) Or (chkSchema.Checked = False) Then
                                    Conc50m = 1
                                Else
                                    Conc50m = EMSReader.Item("RPF50M")
                                    If Conc50m <= 0 Then Conc50m = 1
                                End If
                            Else
                                Conc50m = 1 'If the proximity is more than 50 then treat conc at the fen as 1
                            End If
                        Case Is < 250
                            Conc50m = 0.25
                        Case Is < 500
                            Conc50m = 0.04
                        Case Is < 1000
                            Conc50m = 0.011
                        Case Is < 1500
                            Conc50m = 0.003
                        Case Is < 2000
                            Conc50m = 0.002
                        Case Else
                            Conc50m = 0.001
                    End Select
                End If
                If NoDEV Then
                    'Initialize device values.
                    DEV = EMSReader.Item("dev")
                    DevCancerEPP = 0
                    DevNonCancerEPP = 0
                    DevAcuteEPP = 0
                    DevChronicEPP = 0
                    DevCancerDAP = 0
                    DevNonCancerDAP = 0
                    DevAcuteDAP = 0
                    DevChronicDAP = 0
                End If

                If NoPRO Then

                    ' Process totals reset at the start of each process group and accumulate the
                    ' per-pollutant scores of its rows.
                    PROID = EMSReader.Item("proid")

                    'Initialize process values.
                    TCancerEPP = 0
                    TNonCancerEPP = 0
                    TAcuteEPP = 0
                    TChronicEPP = 0

                    TCancerDAP = 0
                    TNonCancerDAP = 0
                    TAcuteDAP = 0
                    TChronicDAP = 0

                    ' Stack height matters only for DAP, so when DAP is off StkAC and DAPConc50m
                    ' are not recomputed for this process.
                    If DAPChk <> 0 Then 'Conc50m changes with stack for DAP

                        'Get the stack specific information
                        If Not IsDBNull(EMSReader.Item("stk")) Then
                            StkID = EMSReader.Item("stk")

                            If IsDBNull(EMSReader.Item("stkht")) Then
                                StkHt = 0
                            Else
                                StkHt = EMSReader.Item("stkht")
                                ' The stored height is divided by 3.28 before the band tests. For
                                ' example, a stored 100 becomes about 30.5, which falls into the
                                ' band below 45, so StkAC is 9.
                                StkHt = StkHt / 3.28
                            End If
                        Else
                            StkHt = 0
                        End If

                        ' StkAC is 60 below 20, 9 below 45, and 1 otherwise.
                        Select Case StkHt
                            Case Is < 20    'Short stack
                                StkAC = 60
                            Case Is < 45    'Tall stack
                                StkAC = 9
                            Case Else       'Very Tall stack
                                StkAC = 1
                        End Select

                        'Get the conc 50m factor.
                        Select Case StkHt
                            Case Is < 20    'Short stack
                                Select Case Proximity
                                    Case Is < 100
                                        If (Proximity <= 50) Then
                                            If (IsDBNull(EMSReader.Item("RPF50M")) = True) Or (chkSchema.Checked = False) Then
                                                DAPConc50m = 1
                                            Else
                                                DAPConc50m = EMSReader.Item("RPF50M")
                                                If DAPConc50m <= 0 Then DAPConc50m = 1
                                            End If
                                        Else
                                            DAPConc50m = 1 'If the proximity is more than 50 then treat conc at the fen as 1
                                        End If
                                    Case Is < 250
                                        DAPConc50m = 0.25
                                    Case Is < 500
                                        DAPConc50m = 0.04
                                    Case Is < 1000
                                        DAPConc50m = 0.011
                                    Case Is < 1500
                                        DAPConc50m = 0.003
                                    Case Is < 2000
                                        DAPConc50m = 0.002
                                    Case Else
                                        DAPConc50m = 0.001
                                End Select
                            ' Same nearest-band RPF50M rule as above, with a slower decay beyond
                            ' 100.
                            Case Is < 45    'Tall stack
                                Select Case Proximity
                                    Case Is < 100
                                        If (Proximity <= 50) Then
                                            If (IsDBNull(EMSReader.Item("RPF50M")) = True) Or (chkSchema.Checked = False) Then
                                                DAPConc50m = 1
                                            Else
                                                DAPConc50m = EMSReader.Item("RPF50M")
                                                If DAPConc50m <= 0 Then DAPConc50m = 1
                                            End If
                                        Else
                                            DAPConc50m = 1 'If the proximity is more than 50 then treat conc at the fen as 1
                                        End If
                                    Case Is < 250
                                        DAPConc50m = 0.85
                                    Case Is < 500
                                        DAPConc50m = 0.22
                                    Case Is < 1000
                                        DAPConc50m = 0.064
                                    Case Is < 1500
                                        DAPConc50m = 0.018
                                    Case Is < 2000
                                        DAPConc50m = 0.009
                                    Case Else
                                        DAPConc50m = 0.006
                                End Select
                            ' For the very tall band, everything under 250 gives 1, and the factor
                            ' falls only to 0.042 at 2000 or more.
                            Case Else       'Very Tall stack
                                Select Case Proximity
                                    Case Is < 100
                                        If (Proximity <= 50) Then
                                            If (IsDBNull(EMSReader.Item("RPF50M")) = True) Or (chkSchema.Checked = False) Then
                                                DAPConc50m = 1
                                            Else
                                                DAPConc50m = EMSReader.Item("RPF50M")
                                                If DAPConc50m <= 0 Then DAPConc50m = 1
                                            End If
                                        Else
                                            DAPConc50m = 1 'If the proximity is more than 50 then treat conc at the fen as 1
                                        End If
                                    Case Is < 250
                                        DAPConc50m = 1
                                    Case Is < 500
                                        DAPConc50m = 0.9
                                    Case Is < 1000
                                        DAPConc50m = 0.4
                                    Case Is < 1500
                                        DAPConc50m = 0.13
                                    Case Is < 2000
                                        DAPConc50m = 0.066
                                    Case Else
                                        DAPConc50m = 0.042
                                End Select
                        End Select
                    End If
                End If
                'Hazard emission - an emission component.
                If IsDBNull(EMSReader.Item("ems")) Then
                    ' A null ems or hrmaxems is treated as zero emission, which makes the matching
                    ' scores zero rather than skipping the row.
                    HRiskEmis = 0
                Else
                    HRiskEmis = CDbl(EMSReader.Item("ems"))
                End If
                If IsDBNull(EMSReader.Item("hrmaxems")) Then
                    TEMS = 0
                Else
                    TEMS = CDbl(EMSReader.Item("hrmaxems"))
                End If

                'Get the pollutant.
                POL = EMSReader.Item("POL")

                'Check if the current pollutant is a UD pollutant and if we should include a UD pollutant in the calculation.

                If Not EMSReader.Item("NOTE_EMS").ToString.StartsWith("USER-DEFINED POLLUTANT") OrElse chkUDdb.Checked Then

                    'Only include the user defined pollutants if the user wants to.
                    TotalMultiPathway = Not IsDBNull(EMSReader.Item("IsMultipathway")) AndAlso CBool(EMSReader.Item("IsMultipathway"))

                    ' A missing molecular weight correction becomes 1. It multiplies the cancer
                    ' factor and divides the acute and chronic factors.
                    If (IsDBNull(EMSReader.Item("MolWtCorrection"))) Then
                        MolWtCorr = 1
                    Else
                        MolWtCorr = EMSReader.Item("MolWtCorrection")
                    End If

                    If (IsDBNull(EMSReader.Item("inhalationcancerurf"))) Then
                        ' Each Blank flag records a null health factor. A blank factor forces the
                        ' matching scores to zero for this pollutant, while the other endpoints
                        ' are still computed.
                        BlankIRF = True
                    Else
                        BlankIRF = False
                        RPF = EMSReader.Item("inhalationcancerurf")
                    End If

                    'Acute
                    If (IsDBNull(EMSReader.Item("acuterel"))) Then
                        BlankGEF = True
                    Else
                        BlankGEF = False
                        RPFAcute = EMSReader.Item("acuterel")
                    End If

                    'Chronic
                    If (IsDBNull(EMSReader.Item("inhalationchronicrel"))) Then
                        BlankCEF = True
                    Else
                        BlankCEF = False
                        RPFChronic = EMSReader.Item("inhalationchronicrel")
                    End If


                    'Check if the multipathway boolean is true
                    If (TotalMultiPathway And chkMPathway.Checked = True) Then

                        ' The pollutant factor is looked up only for multipathway pollutants when
                        ' chkMPathway is checked. No row, a null value or a non-positive value
                        ' falls back to 1.
                        SQLStr = "SELECT POLFACTOR "

                        SQLStr = SQLStr & "FROM PollutantFactor WHERE POL = " & POL

                        ' The lookup runs on the CDatabase connection while EMSReader stays open
                        ' on the health connection. PollFactReader is closed before ProcQuery is
                        ' used again.
                        ProcQuery.Connection = CDBConnection
                        ProcQuery.CommandText = SQLStr
                        ProcQuery.Parameters.Clear()

                        PollFactReader = ProcQuery.ExecuteReader

                        If PollFactReader.HasRows = False Then
                            POLFACTOR = 1.0
                        Else
                            PollFactReader.Read()
                            If IsDBNull(PollFactReader.Item("POLFACTOR")) Then
                                POLFACTOR = 1.0
                            Else
                                POLFACTOR = PollFactReader.Item("POLFACTOR")
                                If POLFACTOR <= 0 Then POLFACTOR = 1.0
                            End If
                        End If

                        PollFactReader.Close()
                    Else
                        ' Non-multipathway pollutants, or runs with chkMPathway unchecked, use 1,
                        ' so the later POLFACTOR multiplications leave scores unchanged.
                        POLFACTOR = 1.0
                    End If


                    'new formula - 1/24/13
                    If IsDBNull(EMSReader.Item("POPDENFACT")) = False Then
                        POPDENFAC = EMSReader.Item("POPDENFACT")
                    End If

                    If IsDBNull(EMSReader.Item("OTHERFACT1")) = False Then
                        OTHERFAC1 = EMSReader.Item("OTHERFACT1")
                    End If

                    If IsDBNull(EMSReader.Item("OTHERFACT2")) = False Then
                        OTHERFAC2 = EMSReader.Item("OTHERFACT2")
                    End If

                    If IsDBNull(EMSReader.Item("OTHERFACT3")) = False Then
                        OTHERFAC3 = EMSReader.Item("OTHERFACT3")
                    End If

                    ' A null operating-hours value, or chkSchema unchecked, gives 8760, the hours
                    ' in a 365-day year. This divisor turns emission into an hourly rate for the
                    ' chronic formulas.
                    If IsDBNull(EMSReader.Item("ANNUALOPHOUR")) Or (chkSchema.Checked = False) Then
                        AnnasOpHour = 8760
                    Else
                        AnnasOpHour = EMSReader.Item("ANNUALOPHOUR")
                    End If

                    'Calculatiing Priority Scores.
                    'if one of health risk factors is missing, don't calculate scores for the pollutant

                    'Determine the epp and dap values.

                    If (BlankIRF) Then
                        ' The score variables are assigned on every branch so that no value from
                        ' the previous pollutant leaks into its UPDATE.
                        CancerEPP = 0
                        CancerDAP = 0
                    Else
                        ' Example with ems 10, URF 0.001, correction 1, Conc50m 0.25 and both
                        ' multipliers off: CancerEPP is 10 × 0.001 × 0.25 × 7700 = 19.25. With a
                        ' short stack (StkAC 60) and DAPConc50m 0.25, CancerDAP is 10 × 0.001 × 60
                        ' × 0.25 × 128 = 19.2.
                        RPF = RPF * MolWtCorr
                        'Cancer calculation
                        If EPPChk <> 0 Then
                            'rounding is not necessary
                            CancerEPP = HRiskEmis * RPF * Conc50m * 7700
                            ' The cancer scores take CanPriMult and FacPriMult only with chkSchema
                            ' checked, and POLFACTOR only with chkMPathway checked.
                            If chkSchema.Checked Then
                                CancerEPP = CancerEPP * CanPriMult * FacPriMult
                            End If

                            If chkMPathway.Checked Then CancerEPP = CancerEPP * POLFACTOR 'multiply by POLFACTOR

                            ' Only scores actually computed are added to the process totals. A
                            ' disabled EPP or DAP adds nothing to its total.
                            TCancerEPP = TCancerEPP + CancerEPP

                        End If
                        If DAPChk <> 0 Then
                            'rounding is not necessary
                            CancerDAP = HRiskEmis * RPF * StkAC * DAPConc50m * 128
                            If chkSchema.Checked Then
                                CancerDAP = CancerDAP * CanPriMult * FacPriMult
                            End If

                            If chkMPathway.Checked Then CancerDAP = CancerDAP * POLFACTOR 'multiply by POLFACTOR

                            TCancerDAP = TCancerDAP + CancerDAP
                        End If

                    End If

                    ' If EPP or DAP is off, the matching acute score stays 0 from these
                    ' assignments and is still written to the EMISSION row.
                    If (BlankGEF) Then
                        AcuteEPP = 0
                        AcuteDAP = 0
                    Else
                        'Divde the risk factors by the molecular weight correction. This correction is done so that the value is a molecular
                        'value and not a mass based value.
                        RPFAcute = RPFAcute / MolWtCorr
                        AcuteEPP = 0
                        AcuteDAP = 0
                        ' The zero test guards the divisions below. A zero reference value leaves
                        ' both acute scores at 0.
                        If RPFAcute <> 0 Then
                            'rounding is not necessary

                            'Note: AcuteEPP value has to be devided by the molecular weight correction factor.
                            If EPPChk <> 0 Then
                                ' Example with hrmaxems 2, acuterel 0.5, correction 1 and Conc50m
                                ' 0.04: 2 / 0.5 × 0.04 × 1500 = 240. Acute scores use FacPriMult
                                ' but not the cancer or chronic multipliers.
                                AcuteEPP = TEMS / RPFAcute * Conc50m * 1500
                                If chkSchema.Checked Then
                                    AcuteEPP = AcuteEPP * FacPriMult
                                End If

                                If chkMPathway.Checked Then AcuteEPP = AcuteEPP * POLFACTOR 'Multiply by POLFACTOR

                                TAcuteEPP = TAcuteEPP + AcuteEPP
                            End If
                            If DAPChk <> 0 Then
                                ' The same ratio is scaled by StkAC, DAPConc50m and 25 instead of
                                ' Conc50m and 1500.
                                AcuteDAP = TEMS / RPFAcute * StkAC * DAPConc50m * 25
                                If chkSchema.Checked Then
                                    AcuteDAP = AcuteDAP * FacPriMult
                                End If

                                If chkMPathway.Checked Then AcuteDAP = AcuteDAP * POLFACTOR 'Multiply by POLFACTOR

                                TAcuteDAP = TAcuteDAP + AcuteDAP
                            End If
                        End If
                    End If

                    'Conc50m for Non Cancer Chronic EPP
                    If (BlankCEF) Then
                        'no EPP and DAP Chronic Calcuation  4/25/2014
                        ChronicEPP = 0
                        ChronicDAP = 0
                    Else
                        ' The chronic reference value is divided by the correction and guarded
                        ' against zero, like the acute one.
                        RPFChronic = RPFChronic / MolWtCorr
                        ChronicEPP = 0
                        ChronicDAP = 0
                        If RPFChronic <> 0 Then
                            If EPPChk <> 0 Then
                                ' Example with ems 8760, operating hours 8760, chronic factor 2
                                ' and Conc50m 1: 8760 / 8760 / 2 × 1 × 150 = 75.
                                ChronicEPP = HRiskEmis / AnnasOpHour / RPFChronic * Conc50m * 150
                                If chkSchema.Checked Then
                                    ChronicEPP = ChronicEPP * ChronicPriMult * FacPriMult
                                End If

                                If chkMPathway.Checked Then ChronicEPP = ChronicEPP * POLFACTOR 'Multiply by POLFACTOR

                                TChronicEPP = TChronicEPP + ChronicEPP
                            End If

                            If DAPChk <> 0 Then
                                ' The DAP variant replaces Conc50m and 150 with StkAC, DAPConc50m
                                ' and 2.5.
                                ChronicDAP = HRiskEmis / AnnasOpHour / RPFChronic * StkAC * DAPConc50m * 2.5
                                If chkSchema.Checked Then
                                    ChronicDAP = ChronicDAP * ChronicPriMult * FacPriMult
                                End If

                                If chkMPathway.Checked Then ChronicDAP = ChronicDAP * POLFACTOR 'Multiply by POLFACTOR

                                TChronicDAP = TChronicDAP + ChronicDAP
                            End If
                        End If
                    End If

                    'The non cancer score is the higher of the chronic and acute scores.
                    If (ChronicEPP > AcuteEPP) Then
                        ' Only the larger of the chronic and acute scores enters the non-cancer
                        ' total. With chronic 75 and acute 240, the non-cancer score is 240 and
                        ' 240 is added.
                        NonCancerEPP = ChronicEPP
                        TNonCancerEPP = TNonCancerEPP + ChronicEPP
                    Else
                        NonCancerEPP = AcuteEPP
                        TNonCancerEPP = TNonCancerEPP + AcuteEPP
                    End If

                    ' On a tie the acute value is taken. Both are zero when the health factors are
                    ' blank.
                    If (ChronicDAP > AcuteDAP) Then
                        NonCancerDAP = ChronicDAP
                        TNonCancerDAP = TNonCancerDAP + ChronicDAP
                    Else
                        NonCancerDAP = AcuteDAP
                        TNonCancerDAP = TNonCancerDAP + AcuteDAP
                    End If

                    'Update the query
                    SQLStr = "UPDATE EMISSION "

                    ' Str writes numbers with a period as the decimal separator whatever the
                    ' regional settings, so the literals stay valid in the SQL text.
                    SQLStr = SQLStr & "SET CANCEREPP = " & Str(CancerEPP) & ", NONCANCEREPP = " _
                     & Str(NonCancerEPP) & ", ACUTEEPP = " & Str(AcuteEPP) & ", CHRONICEPP = " & Str(ChronicEPP) _
                    & ", CANCERDAP = " & Str(CancerDAP) & ", NONCANCERDAP = " _
                     & Str(NonCancerDAP) & ", ACUTEDAP = " & Str(AcuteDAP) & ", CHRONICDAP = " & Str(ChronicDAP)

                    ' The five question marks are positional, so they must stay in the order
                    ' FACID, CO, AB, DIS, YEAR that AddKeyParameters binds.
                    SQLStr = SQLStr & " WHERE FACID = ? AND CO = ? AND AB = ? AND DIS = ?" _
                    & " AND YEAR= ? AND DEV = " & DEV & " AND PROID = " & PROID & " And pol = " & POL

                    ProcQuery.Connection = CDBConnection
                    ProcQuery.CommandText = SQLStr
                    AddKeyParameters(ProcQuery)

                    ' The EMISSION row is updated only for pollutants that pass the user-defined
                    ' test, so excluded rows keep their stored scores.
                    ProcQuery.ExecuteNonQuery()

                End If

                'Get the next emissions record.
                HasRecord = EMSReader.Read
                ' The next row is read before any totals are written. The break checks below
                ' compare its keys with the row just processed.
                If HasRecord = False Then
                    'Executes when last emission record is processed
                    NoCO = True
                Else
                    ' Any change in the four facility keys, or the end of data, closes the
                    ' facility group.
                    If EMSReader.Item("facid") <> FACID Or EMSReader.Item("co") <> CO _
                    Or EMSReader.Item("ab") <> AB Or EMSReader.Item("dis") <> DIS Then
                        NoCO = True
                    Else
                        NoCO = False
                    End If
                End If

                If NoCO Then
                    ' A facility break forces a device break, and a device break forces a process
                    ' break below. This keeps the totals cascading upward in order.
                    NoDEV = True
                Else
                    If EMSReader.Item("dev") <> DEV Then
                        NoDEV = True
                    Else
                        NoDEV = False
                    End If
                End If

                'Process - Check if the next process record is the same.
                If NoCO Or NoDEV Then
                    NoPRO = True
                Else
                    If EMSReader.Item("proid") <> PROID Then
                        NoPRO = True
                    Else
                        NoPRO = False
                    End If
                End If

                ' A finished process writes its totals and adds them to the device totals. This
                ' must run before the device block below reads those totals.
                If NoPRO Then
                    'Update the process epp values.
                    SQLStr = "UPDATE PROCESS "
                    ' PROCESS rows are matched by the bound facility keys plus the literal DEV and
                    ' PROID.
                    SQLStr = SQLStr & "SET CANCEREPP = " & Str(TCancerEPP) & ", NONCANCEREPP = " _
                     & Str(TNonCancerEPP) & ", ACUTEEPP = " & Str(TAcuteEPP) & ", CHRONICEPP = " & Str(TChronicEPP) _
                    & ", CANCERDAP = " & Str(TCancerDAP) & ", NONCANCERDAP = " _
                     & Str(TNonCancerDAP) & ", ACUTEDAP = " & Str(TAcuteDAP) & ", CHRONICDAP = " & Str(TChronicDAP)
                    SQLStr = SQLStr & " WHERE FACID = ? AND CO = ? AND AB = ? AND DIS = ?" _
                    & " AND YEAR= ? AND DEV = " & DEV & " AND PROID = " & PROID
                    ProcQuery.Connection = CDBConnection
                    ProcQuery.CommandText = SQLStr
                    AddKeyParameters(ProcQuery)
                    ProcQuery.ExecuteNonQuery()

                    'Add to the totals.
                    If EPPChk <> 0 Then
                        ' Device totals grow only for the enabled score types. The others stay at
                        ' their reset value of zero.
                        DevNonCancerEPP = DevNonCancerEPP + TNonCancerEPP
                        DevCancerEPP = DevCancerEPP + TCancerEPP
                        DevAcuteEPP = DevAcuteEPP + TAcuteEPP
                        DevChronicEPP = DevChronicEPP + TChronicEPP
                    End If
                    If (DAPChk <> 0) Then

                        DevNonCancerDAP = DevNonCancerDAP + TNonCancerDAP
                        DevCancerDAP = DevCancerDAP + TCancerDAP
                        DevAcuteDAP = DevAcuteDAP + TAcuteDAP
                        DevChronicDAP = DevChronicDAP + TChronicDAP

                    End If
                End If

                ' A finished device writes its totals and adds them to the facility totals, which
                ' must be complete before the display block below runs.
                If NoDEV Then
                    'Update the device epp values.
                    SQLStr = "UPDATE DEVICE "

                    ' DEVICE rows are matched by the bound facility keys and the literal DEV.
                    SQLStr = SQLStr & "SET CANCEREPP = " & Str(DevCancerEPP) & ", NONCANCEREPP = " _
                     & Str(DevNonCancerEPP) & ", ACUTEEPP = " & Str(DevAcuteEPP) &
                    ", CHRONICEPP = " & Str(DevChronicEPP) & ", CANCERDAP = " & Str(DevCancerDAP) & ", NONCANCERDAP = " _
                    & Str(DevNonCancerDAP) & ", ACUTEDAP = " & Str(DevAcuteDAP) & ", CHRONICDAP = " & Str(DevChronicDAP)

                    SQLStr = SQLStr & " WHERE FACID = ? AND CO = ? AND AB = ? AND DIS = ?" _
                    & " AND YEAR= ? AND DEV = " & DEV

                    ProcQuery.Connection = CDBConnection
                    ProcQuery.CommandText = SQLStr
                    AddKeyParameters(ProcQuery)

                    ProcQuery.ExecuteNonQuery()

                    'Add to the totals.
                    If EPPChk <> 0 Then
                        ' Facility totals sum device totals, which in turn sum process totals.
                        FacNonCancerEPP = FacNonCancerEPP + DevNonCancerEPP
                        FacCancerEPP = FacCancerEPP + DevCancerEPP
                        FacAcuteEPP = FacAcuteEPP + DevAcuteEPP
                        FacChronicEPP = FacChronicEPP + DevChronicEPP
                    End If

                    If DAPChk <> 0 Then

                        FacNonCancerDAP = FacNonCancerDAP + DevNonCancerDAP
                        FacCancerDAP = FacCancerDAP + DevCancerDAP
                        FacAcuteDAP = FacAcuteDAP + DevAcuteDAP
                        FacChronicDAP = FacChronicDAP + DevChronicDAP
                    End If
                End If

                'Get the highest of the EPP and DAP scores.
                If NoCO Then
                    ' When EPP or DAP is off, its part of the overall score is 0, so TS comes only
                    ' from the enabled type.
                    If EPPChk <> 0 Then
                        hEPP = Maximum(FacCancerEPP, FacNonCancerEPP)

                    Else
                        hEPP = 0
                    End If
                    If DAPChk <> 0 Then
                        ' Each higher score combines the cancer and non-cancer totals at the
                        ' facility level.
                        hTDAP = Maximum(FacCancerDAP, FacNonCancerDAP)

                    Else
                        hTDAP = 0
                    End If

                    'TS is the max of dap and epp
                    TS = Maximum(hEPP, hTDAP)

                    'Update form.

                    txtCANCEREPP.Text = Format(FacCancerEPP, "0.0000")
                    ' The text boxes are rewritten at every facility break, so after a run
                    ' covering several facilities they show the last facility in sort order.
                    txtNONCANCEREPP.Text = Format(FacNonCancerEPP, "0.0000")

                    'Added the following variables for acute and chronic EPP - 4/17/14
                    txtACUTEEPP.Text = Format(FacAcuteEPP, "0.0000")
                    txtCHRONICEPP.Text = Format(FacChronicEPP, "0.0000")

                    txtCANCERDAP.Text = Format(FacCancerDAP, "0.0000")
                    txtNONCANCERDAP.Text = Format(FacNonCancerDAP, "0.0000")
                    'Added the following variables for acute and chronic DAP - 4/17/14
                    txtACUTEDAP.Text = Format(FacAcuteDAP, "0.0000")
                    txtCHRONICDAP.Text = Format(FacChronicDAP, "0.0000")

                    txtTS.Text = Format(TS, "0.0000")

                    'Change memo if calculations were completed using the user defined table if this is a UD database.
                    If HealthOfficial = False Then
                        ' The memo is changed only when HealthOfficial is False. Otherwise
                        ' txtMEMO_FAC keeps its current text.
                        txtMEMO_FAC.Text = "The prioritization scores were calculated using a user defined health table."
                    End If

                End If
            End While

            'Close the current database.

            EMSReader.Close()

            ' Exit Function still runs the Finally block, so the connections close on success.
            CalculateScores = False
            Exit Function
        Catch ex As Exception
            ' Any failure shows the full exception text and returns True. Updates already executed
            ' stay in the database.
            MsgBox("Failed calculating priority scores: " & ex.ToString)
            CalculateScores = True

        Finally
            ' The Nothing checks cover a failure before a connection object was created.
            If CDBConnection IsNot Nothing Then CDBConnection.Close()
            If HealthConnection IsNot Nothing Then HealthConnection.Close()
            If UDConnection IsNot Nothing Then UDConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Binds the shared facility keys in placeholder order. OleDb matches question marks by
    ''' position, not by name. Clearing first drops parameters left from the previous statement on
    ''' the reused command.
    ''' </summary>
    Private Sub AddKeyParameters(ByVal Command As OleDbCommand)
        'Pass the facility keys as parameters in the order of the placeholders.
        Command.Parameters.Clear()
        Command.Parameters.AddWithValue("FACID", FACID)
        Command.Parameters.AddWithValue("CO", CO)
        Command.Parameters.AddWithValue("AB", AB)
        Command.Parameters.AddWithValue("DIS", DIS)
        Command.Parameters.AddWithValue("YEAR", YEAR)
    End Sub

    ''' <summary>
    ''' Builds the query that feeds CalculateScores. It joins emissions to the facility list and
    ''' processes, left-joins stacks and health factors, and selects every column the scoring loop
    ''' reads by name. Renaming a column here requires the same change in the Item lookups.
    ''' </summary>
    Function BuildCalculationFactorSQL() As String
        BuildCalculationFactorSQL = "SELECT TempFACILITY2.FACID, TempFACILITY2.CO, TempFACILITY2.AB, " _
       & "TempFACILITY2.DIS, TempFACILITY2.PriorityMultiplier, " _
       & "TempFACILITY2.CAN_PRI_MULT, TempFACILITY2.CHRONIC_PRI_MULT, " _
       & "TempFACILITY2.PROXIMITY, TempFACILITY2.RPF50M, " _
       & "TempFACILITY2.POPDENFACT, TempFACILITY2.OTHERFACT1, " _
       & "TempFACILITY2.OTHERFACT2, TempFACILITY2.OTHERFACT3, TempFACILITY2.ANNUALOPHOUR, " _
       & "EMISSION.DEV, EMISSION.PROID, EMISSION.POL, EMISSION.EMS, EMISSION.HRMAXEMS, " _
       & "EMISSION.NOTE_EMS, PROCESS.STK, STACK.STKHT, "


        ' HealthTable is used unqualified, so it resolves in the database of the connection that
        ' runs the query.
        BuildCalculationFactorSQL &= HealthTable & ".IsMultipathway, " & HealthTable & ".MolWtCorrection, " & HealthTable & ".inhalationcancerurf, " &
            HealthTable & ".acuterel, " & HealthTable & ".inhalationchronicrel "

        ' EMISSION and TempFACILITY2 match on all five facility keys including YEAR. Only
        ' emissions for facilities listed in TempFACILITY2 reach the loop.
        BuildCalculationFactorSQL &= "FROM ((([" & CDatabase & "].EMISSION INNER JOIN [" _
                & CDatabase & "].TempFACILITY2 ON (EMISSION.FACID = TempFACILITY2.FACID) AND " _
                & "(EMISSION.AB = TempFACILITY2.AB) AND (EMISSION.DIS = TempFACILITY2.DIS) AND " _
                & "(EMISSION.YEAR = TempFACILITY2.YEAR) AND (EMISSION.CO = TempFACILITY2.CO)) "

        BuildCalculationFactorSQL &= "INNER JOIN [" & CDatabase & "].PROCESS ON " _
                & "(EMISSION.CO = PROCESS.CO) AND (EMISSION.FACID = PROCESS.FACID) AND " _
                & "(EMISSION.AB = PROCESS.AB) AND (EMISSION.DIS = PROCESS.DIS) AND " _
                & "(EMISSION.DEV = PROCESS.DEV) AND (EMISSION.PROID = PROCESS.PROID) AND " _
                & "(EMISSION.YEAR = PROCESS.YEAR)) "

        ' LEFT JOIN keeps processes with no matching stack. Their STKHT comes back null and is
        ' treated as height 0 in the loop.
        BuildCalculationFactorSQL &= "LEFT JOIN [" & CDatabase & "].STACK ON " _
                              & "(PROCESS.STK = STACK.STK) AND (PROCESS.CO = STACK.CO) AND " _
                              & "(PROCESS.FACID = STACK.FACID) AND (PROCESS.AB = STACK.AB) AND " _
                              & "(PROCESS.DIS = STACK.DIS) AND (PROCESS.YEAR = STACK.YEAR)) "

        ' LEFT JOIN keeps pollutants missing from the health table. Their factors come back null,
        ' which sets the Blank flags and zeroes those scores.
        BuildCalculationFactorSQL &= "LEFT JOIN " & HealthTable & " ON " _
                & "(" & HealthTable & ".POL = EMISSION.POL) "

        ' The ORDER BY must follow the break hierarchy of facility keys, device, process and
        ' pollutant. Without it, the control-break logic would split one group into several and
        ' overwrite its totals.
        BuildCalculationFactorSQL = BuildCalculationFactorSQL & "ORDER BY TempFACILITY2.FACID, " _
            & "TempFACILITY2.CO, TempFACILITY2.AB, TempFACILITY2.DIS, EMISSION.DEV, " _
            & "EMISSION.PROID, EMISSION.POL"

    End Function

    ''' <summary>
    ''' Loads stored scores from CDatabase into the text boxes. Only the first row of the summary
    ''' query is used.
    ''' </summary>
    Private Sub UpdateScores()

        Dim EISConnection As OleDbConnection
        Dim ScoreReader As OleDbDataReader
        Dim SQLStr As String = ""
        Dim ProcSQL As OleDbCommand


        'Create a connection to the international database file.
        Try
            ' Only CDatabase is needed here, because the summary query is built by
            ' BuildScoreSummarySQL and run on this connection alone.
            EISConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase)

            EISConnection.Open()

            ProcSQL = New OleDbCommand

            SQLStr = BuildScoreSummarySQL()

            ProcSQL.Connection = EISConnection
            ProcSQL.CommandText = SQLStr

            ScoreReader = ProcSQL.ExecuteReader()

            ' With no rows, the message is shown and Exit Sub still runs the Finally block to
            ' close the connection.
            If ScoreReader.HasRows = False Then
                MsgBox("No data found for prioritization scores.", MsgBoxStyle.Information)
                ScoreReader.Close()
                Exit Sub
            End If

            If ScoreReader.Read = True Then
                ' Each value goes through FormatNumberField with a format string and a numeric
                ' argument. Cancer values and TS pass 8, the other scores 7 and proximity 9.
                txtPROXIMITY.Text = FormatNumberField(ScoreReader, "Proximity", "0.00", 9)

                'Display the codes.
                txtProximityMethod.Text = ScoreReader.Item("ProximityMethod").ToString()

                ' These are the same text boxes CalculateScores fills, but here with two decimals
                ' instead of four.
                txtCANCEREPP.Text = FormatNumberField(ScoreReader, "cancerepp", "0.00", 8)
                txtNONCANCEREPP.Text = FormatNumberField(ScoreReader, "noncancerepp", "0.00", 7)
                txtACUTEEPP.Text = FormatNumberField(ScoreReader, "acuteepp", "0.00", 7)
                txtCHRONICEPP.Text = FormatNumberField(ScoreReader, "chronicepp", "0.00", 7)

                txtCANCERDAP.Text = FormatNumberField(ScoreReader, "cancerDAP", "0.00", 8)
                txtNONCANCERDAP.Text = FormatNumberField(ScoreReader, "noncancerDAP", "0.00", 7)
                txtACUTEDAP.Text = FormatNumberField(ScoreReader, "acuteDAP", "0.00", 7)
                txtCHRONICDAP.Text = FormatNumberField(ScoreReader, "chronicDAP", "0.00", 7)

                txtTS.Text = FormatNumberField(ScoreReader, "ts", "0.00", 8)

                ScoreReader.Close()
            End If

        Catch ex As Exception
            ' Errors are reported with the full exception text, and the text boxes keep whatever
            ' they held before.
            MsgBox("Failed retrieving prioritization scores: " & ex.ToString)
        Finally
            ' The Nothing check covers a failure inside the connection constructor.
            If EISConnection IsNot Nothing Then EISConnection.Close()
        End Try

    End Sub

End Class
