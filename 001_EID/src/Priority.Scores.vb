' Computes air-toxics priority scores for the selected facilities and writes them back to the
' project database at four levels: emission row, process, device and facility. CalculateScores
' reads one joined row set from the password-protected health database and walks it as a
' control-break loop. Each pollutant row is scored under EPP and/or DAP, depending on the form's
' checkboxes. The row scores are summed into process, device and facility totals, and each level
' is written with UPDATE statements through a second connection to the project database. The
' remaining handlers keep the report options consistent, open the proximity and adjustment factor
' editor, and run the scoring before showing the per-pollutant results form.
Imports System.Data.OleDb
Imports System.IO
Imports System.Globalization

Partial Public Class Priority
    Inherits System.Windows.Forms.Form

    'Calculates priority scores

    Public Function CalculateScores() As Boolean
        'Boolean = True if calculation failed

        Dim CO As Integer
        Dim AB As String = ""
        Dim DIS As String = ""
        Dim PROID As Double
        Dim SQL As String = ""
        Dim rdr As OleDbDataReader = Nothing
        Dim cmd As New OleDbCommand
        Dim Conn_O As OleDbConnection = Nothing, Conn_H As OleDbConnection = Nothing
        Dim cnst As Double
        Dim FAC As Long, DEV As Long, POL As Long
        Dim STACK As Long
        ' Three tiers of running sums, one per score type: _PRO holds the current process, _DEV
        ' the current device and _FAC the current facility. A lower tier is added into the next
        ' tier up only when its group closes, and it is zeroed when a new group of its level
        ' starts.
        Dim CANCEREPP_DEV As Double = 0, CANCEREPP_FAC As Double = 0, CANCEREPP_PRO As Double = 0
        Dim NONCANCEREPP_DEV As Double = 0, NONCANCEREPP_FAC As Double = 0, NONCANCEREPP_PRO As Double = 0
        Dim ACUTEEPP_DEV As Double = 0, ACUTEEPP_FAC As Double = 0, ACUTEEPP_PRO As Double = 0
        Dim CHRONICEPP_DEV As Double = 0, CHRONICEPP_FAC As Double = 0, CHRONICEPP_PRO As Double = 0
        Dim CANCERDAP_DEV As Double = 0, CANCERDAP_FAC As Double = 0, CANCERDAP_PRO As Double = 0
        Dim NONCANCERDAP_DEV As Double = 0, NONCANCERDAP_FAC As Double = 0, NONCANCERDAP_PRO As Double = 0
        Dim ACUTEDAP_DEV As Double = 0, ACUTEDAP_FAC As Double = 0, ACUTEDAP_PRO As Double = 0
        Dim CHRONICDAP_DEV As Double = 0, CHRONICDAP_FAC As Double = 0, CHRONICDAP_PRO As Double = 0
        ' LAST_FACILITY, LAST_DEVICE and LAST_PROCESS are True when the row just handled ends its
        ' group. Because the next row then begins a new group, these same flags also drive the
        ' re-initialisation at the top of the loop.
        Dim LAST_RECORD As Boolean
        Dim LAST_FACILITY As Boolean
        Dim LAST_DEVICE As Boolean
        Dim LAST_PROCESS As Boolean
        Dim EMS As Double
        Dim HREMS As Double
        Dim PROXIMITY As Double
        Dim PROXIMITYFACTOR As Double
        Dim PROXIMITYFACTORDAP As Double
        Dim STKHT As Double
        Dim STKHTFACTOR As Double
        Dim ACUTERELF As Double
        Dim CHRONICRELF As Double
        Dim INHALCANCERURF As Double
        Dim MULTI_PATHWAY As Boolean
        Dim MULTI_PATHWAY_FACTOR As Single
        Dim ANNUALOPHOUR As Single
        ' Each flag is True when that health value is null for the current pollutant; that score
        ' type is then forced to zero rather than computed.
        Dim INHALCANCERURFIgnored As Boolean, ACUTERELIgnored As Boolean, INHALCHRONICRELIgnored As Boolean
        Dim ACUTECHRONICNONCANCEREPPCALC As Double, ACUTECHRONICNONCANCERDAPCALC As Double
        Dim CANCERDAPCALC As Double, ACUTEDAPCALC As Double, CHRONICDAPCALC As Double
        Dim CANCEREPPCALC As Double, ACUTEEPPCALC As Double, CHRONICEPPCALC As Double
        Dim PriorityMultiplier As Single
        Dim ChronicePRIMULT As Single
        Dim CANPRIMULT As Single
        Dim CalculateEPP As Boolean
        Dim CalculateDAP As Boolean
        Dim rdrc As OleDbDataReader
        Dim MaxEPPFactiliyScore As Double
        Dim MaxDAPFactiliyScore As Double
        Dim MaxFacilityScore As Double

        ' Conn_O opens the project database that receives every UPDATE, and Conn_H opens the
        ' health database with HDBPassword. The reader stays open on Conn_H while cmd is pointed
        ' at Conn_O for lookups and writes, so both connections must be open together.
        Try
            Conn_O = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
        "Data Source=" & CDatabase)
            Conn_O.Open()

            Conn_H = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
        "Data Source=" & HealthDatabase & ";" & _
        "Jet OLEDB:Database Password=" & HDBPassword & ";")
            Conn_H.Open()

            ' The loop below needs the rows grouped by facility key (facid, co, ab, dis), then by
            ' dev, then by proid, because group ends are found only by comparing each row with the
            ' one after it.
            SQL = BuildCalculationFactorSQL()

            cmd.Connection = Conn_H
            cmd.CommandText = SQL
            rdr = cmd.ExecuteReader

            ' An empty result counts as a failure: True tells the caller to stop. The Finally
            ' block still closes the reader and both connections.
            If Not rdr.HasRows Then
                MsgBox("No data found for calculation.", MsgBoxStyle.Information)
                Return True
            End If

            ' The checkbox states are captured once so every row and every roll-up uses the same
            ' method choice; a method left off keeps its totals at zero.
            If chkEPP.Checked Then
                CalculateEPP = True
            Else
                CalculateEPP = False
            End If
            If chkDPA.Checked Then
                CalculateDAP = True
            Else
                CalculateDAP = False
            End If
            ' The -1 sentinels and the three True flags make the first row open a new facility,
            ' device and process, so every accumulator and factor is set before anything is added.
            FAC = -1
            DEV = -1
            PROID = -1
            POL = -1
            LAST_FACILITY = True
            LAST_DEVICE = True
            LAST_PROCESS = True
            ' Read is called once here and again at the bottom of the loop, so the reader is
            ' always one row ahead; that lookahead lets the group-end checks inspect the next
            ' row's keys.
            LAST_RECORD = rdr.Read
            Do Until LAST_RECORD = False

                ' Facility-level values are loaded only on the first row of each facility and
                ' reused for its remaining rows. Any null, zero or negative multiplier falls back
                ' to 1, so it leaves the score unchanged when applied.
                If LAST_FACILITY Then
                    FAC = rdr("facid")
                    CO = rdr("co")
                    AB = rdr("ab")
                    DIS = rdr("dis")
                    If IsDBNull(rdr("prioritymultiplier")) Then
                        PriorityMultiplier = 1
                    Else
                        PriorityMultiplier = rdr("prioritymultiplier")
                        If PriorityMultiplier <= 0 Then PriorityMultiplier = 1
                    End If
                    If IsDBNull(rdr("CHRONIC_PRI_MULT")) Then
                        ChronicePRIMULT = 1
                    Else
                        ChronicePRIMULT = rdr("CHRONIC_PRI_MULT")
                        If ChronicePRIMULT <= 0 Then ChronicePRIMULT = 1
                    End If
                    If IsDBNull(rdr("CAN_PRI_MULT")) Then
                        CANPRIMULT = 1
                    Else
                        CANPRIMULT = rdr("CAN_PRI_MULT")
                        If CANPRIMULT <= 0 Then CANPRIMULT = 1
                    End If
                    ' Facility totals are cleared here and not after the FACILITY update, because
                    ' the facility block at the loop's end uses them after device sums have been
                    ' added.
                    CANCEREPP_FAC = 0
                    NONCANCEREPP_FAC = 0
                    ACUTEEPP_FAC = 0
                    CHRONICEPP_FAC = 0
                    CANCERDAP_FAC = 0
                    NONCANCERDAP_FAC = 0
                    ACUTEDAP_FAC = 0
                    CHRONICDAP_FAC = 0
                    ' A null proximity becomes 0, which lands in the nearest band, so a facility
                    ' with no proximity gets the largest factor, 1 or its RPF50M override.
                    If Not IsDBNull(rdr("proximity")) Then
                        PROXIMITY = rdr("proximity")
                    Else
                        PROXIMITY = 0
                    End If

                    ' Bands are tested top-down, so the first upper bound the distance is below
                    ' wins. For example, proximity 300 fails < 100 and < 250, matches < 500 and
                    ' gives PROXIMITYFACTOR 0.04; 2000 or more gives 0.001.
                    Select Case PROXIMITY
                        Case Is < 100
                            If PROXIMITY <= 50 Then
                                ' RPF50M replaces the factor only when the distance is 50 or less
                                ' and chkSchema is checked; a null or non-positive RPF50M keeps 1.
                                ' From 50 up to 100 the factor is always 1.
                                If IsDBNull(rdr("RPF50M")) Or Not chkSchema.Checked Then
                                    PROXIMITYFACTOR = 1
                                Else
                                    PROXIMITYFACTOR = rdr("RPF50M")
                                    If PROXIMITYFACTOR <= 0 Then PROXIMITYFACTOR = 1
                                End If
                            Else
                                PROXIMITYFACTOR = 1
                            End If
                        Case Is < 250
                            PROXIMITYFACTOR = 0.25


                        Case Is < 500
                            PROXIMITYFACTOR = 0.04


                        Case Is < 1000
                            PROXIMITYFACTOR = 0.011

                        Case Is < 1500
                            PROXIMITYFACTOR = 0.003


                        Case Is < 2000
                            PROXIMITYFACTOR = 0.002


                        Case Else
                            PROXIMITYFACTOR = 0.001

                    End Select
                End If

                ' A new device resets only the device sums; the facility sums keep accumulating.
                If LAST_DEVICE Then
                    DEV = rdr("dev")
                    CANCEREPP_DEV = 0
                    NONCANCEREPP_DEV = 0
                    ACUTEEPP_DEV = 0
                    CHRONICEPP_DEV = 0
                    CANCERDAP_DEV = 0
                    NONCANCERDAP_DEV = 0
                    ACUTEDAP_DEV = 0
                    CHRONICDAP_DEV = 0

                End If

                ' A new process clears its sums and, for DAP, recomputes the stack-height and DAP
                ' proximity factors, which then apply to every pollutant row of this process.
                If LAST_PROCESS Then
                    PROID = rdr("proid")
                    CANCEREPP_PRO = 0
                    NONCANCEREPP_PRO = 0
                    ACUTEEPP_PRO = 0
                    CHRONICEPP_PRO = 0
                    CANCERDAP_PRO = 0
                    NONCANCERDAP_PRO = 0
                    ACUTEDAP_PRO = 0
                    CHRONICDAP_PRO = 0

                    If CalculateDAP Then
                        ' A null stk or null stkht gives a height of 0, which takes the strongest
                        ' height factor, 60. The stored height is converted before the bands below
                        ' are applied; for example, 100 becomes about 30.5 after the conversion.
                        If Not IsDBNull(rdr("stk")) Then
                            STACK = rdr("stk")
                            If IsDBNull(rdr("stkht")) Then
                                STKHT = 0
                            Else
                                STKHT = rdr("stkht")
                                STKHT = (STKHT) / 3.28     '/3.28 to convert to meter
                            End If
                        Else
                            STKHT = 0
                        End If
                        ' The height bands are < 20, < 45 and the rest, giving 60, 9 and 1. The
                        ' 30.5 from the example gets 9.
                        Select Case STKHT
                            Case Is < 20
                                STKHTFACTOR = 60
                            Case Is < 45
                                STKHTFACTOR = 9
                            Case Else
                                STKHTFACTOR = 1
                        End Select

                        ' The DAP proximity factor comes from a table chosen by the same height
                        ' band. Each table shares the RPF50M rule for 50 or less and 1 up to 100.
                        ' Beyond that the values fall more slowly for taller stacks. For example,
                        ' at proximity 300 the factor is 0.04, 0.22 or 0.9 for the low, middle and
                        ' tall bands.
                        Select Case STKHT
                            Case Is < 20

                                Select Case PROXIMITY
                                    Case Is < 100

                                        If PROXIMITY <= 50 Then
                                            If IsDBNull(rdr("RPF50M")) Or Not chkSchema.Checked Then
                                                PROXIMITYFACTORDAP = 1
                                            Else
                                                PROXIMITYFACTORDAP = rdr("RPF50M")
                                                If PROXIMITYFACTORDAP <= 0 Then PROXIMITYFACTORDAP = 1
                                            End If
                                        Else
                                            PROXIMITYFACTORDAP = 1
                                        End If
                                    Case Is < 250
                                        PROXIMITYFACTORDAP = 0.25
                                    Case Is < 500
                                        PROXIMITYFACTORDAP = 0.04
                                    Case Is < 1000
                                        PROXIMITYFACTORDAP = 0.011
                                    Case Is < 1500
                                        PROXIMITYFACTORDAP = 0.003
                                    Case Is < 2000
                                        PROXIMITYFACTORDAP = 0.002
                                    Case Else
                                        PROXIMITYFACTORDAP = 0.001
                                End Select
                            Case Is < 45

                                Select Case PROXIMITY
                                    Case Is < 100
                                        If PROXIMITY <= 50 Then
                                            If IsDBNull(rdr("RPF50M")) Or Not chkSchema.Checked Then
                                                PROXIMITYFACTORDAP = 1
                                            Else
                                                PROXIMITYFACTORDAP = rdr("RPF50M")
                                                If PROXIMITYFACTORDAP <= 0 Then PROXIMITYFACTORDAP = 1
                                            End If
                                        Else
                                            PROXIMITYFACTORDAP = 1
                                        End If
                                    Case Is < 250
                                        PROXIMITYFACTORDAP = 0.85
                                    Case Is < 500
                                        PROXIMITYFACTORDAP = 0.22
                                    Case Is < 1000
                                        PROXIMITYFACTORDAP = 0.064
                                    Case Is < 1500
                                        PROXIMITYFACTORDAP = 0.018
                                    Case Is < 2000
                                        PROXIMITYFACTORDAP = 0.009
                                    Case Else
                                        PROXIMITYFACTORDAP = 0.006
                                End Select
                            Case Else

                                Select Case PROXIMITY
                                    Case Is < 100
                                        If PROXIMITY <= 50 Then
                                            If IsDBNull(rdr("RPF50M")) Or Not chkSchema.Checked Then
                                                PROXIMITYFACTORDAP = 1
                                            Else
                                                PROXIMITYFACTORDAP = rdr("RPF50M")
                                                If PROXIMITYFACTORDAP <= 0 Then PROXIMITYFACTORDAP = 1
                                            End If
                                        Else
                                            PROXIMITYFACTORDAP = 1
                                        End If
                                    Case Is < 250
                                        PROXIMITYFACTORDAP = 1
                                    Case Is < 500
                                        PROXIMITYFACTORDAP = 0.9
                                    Case Is < 1000
                                        PROXIMITYFACTORDAP = 0.4
                                    Case Is < 1500
                                        PROXIMITYFACTORDAP = 0.13
                                    Case Is < 2000
                                        PROXIMITYFACTORDAP = 0.066
                                    Case Else
                                        PROXIMITYFACTORDAP = 0.042
                                End Select
                        End Select
                    End If

                End If
                ' Null emissions count as 0, which zeroes every score that uses them for this row.
                ' EMS feeds the cancer and chronic scores, and HREMS feeds the acute score.
                If IsDBNull(rdr("ems")) Then
                    EMS = 0
                Else
                    EMS = rdr("ems")
                End If
                If IsDBNull(rdr("hrmaxems")) Then
                    HREMS = 0
                Else
                    HREMS = rdr("hrmaxems")
                End If
                POL = rdr("POL")

                'calculate if pollutant is officially listed or the user defined database is used
                If Not rdr("NOTE_EMS").ToString.StartsWith("THIS POLLUTANT IS NOT OFFICIALLY LISTED") OrElse chkUDdb.Checked Then

                    MULTI_PATHWAY = rdr("IsMultipathway")
                    ' cnst multiplies the cancer unit risk and divides both RELs, so a value above
                    ' 1 raises all three scores; null means no correction.
                    If IsDBNull(rdr("MolWtCorrection")) Then
                        cnst = 1
                    Else
                        cnst = rdr("MolWtCorrection")
                    End If
                    ' INHALCANCERURF, ACUTERELF and CHRONICRELF are set only when not null. When a
                    ' value is null, its Ignored flag keeps the stale variable from being used.
                    If IsDBNull(rdr("inhalationcancerurf")) Then
                        INHALCANCERURFIgnored = True
                    Else
                        INHALCANCERURFIgnored = False
                        INHALCANCERURF = rdr("inhalationcancerurf")
                    End If
                    If IsDBNull(rdr("acuterel")) Then
                        ACUTERELIgnored = True
                    Else
                        ACUTERELIgnored = False
                        ACUTERELF = rdr("acuterel")
                    End If
                    If IsDBNull(rdr("inhalationchronicrel")) Then
                        INHALCHRONICRELIgnored = True
                    Else
                        INHALCHRONICRELIgnored = False
                        CHRONICRELF = rdr("inhalationchronicrel")
                    End If
                    'get multi-pathway factor
                    If MULTI_PATHWAY And chkMPathway.Checked Then
                        ' The factor lookup runs only for multi-pathway pollutants with the option
                        ' checked. It reads PollutantFactor in the project database, and no row, a
                        ' null value or a non-positive value all give 1.
                        SQL = "SELECT POLFACTOR "
                        SQL &= "FROM PollutantFactor WHERE POL = " & POL
                        cmd.Connection = Conn_O
                        cmd.CommandText = SQL
                        cmd.Parameters.Clear()
                        ' rdrc comes from the same cmd that is reused for the updates, so it must
                        ' be closed before cmd executes again.
                        rdrc = cmd.ExecuteReader
                        If rdrc.HasRows = False Then
                            MULTI_PATHWAY_FACTOR = 1
                        Else
                            rdrc.Read()
                            If IsDBNull(rdrc("POLFACTOR")) Then
                                MULTI_PATHWAY_FACTOR = 1
                            Else
                                MULTI_PATHWAY_FACTOR = rdrc("POLFACTOR")
                                If MULTI_PATHWAY_FACTOR <= 0 Then MULTI_PATHWAY_FACTOR = 1
                            End If
                        End If
                        rdrc.Close()
                    Else
                        MULTI_PATHWAY_FACTOR = 1
                    End If
                    'get annual op hour
                    If IsDBNull(rdr("ANNUALOPHOUR")) Or Not chkSchema.Checked Then
                        ANNUALOPHOUR = 8760
                    Else
                        ANNUALOPHOUR = rdr("ANNUALOPHOUR")
                    End If

                    'Calculate priority scores
                    If INHALCANCERURFIgnored Then
                        CANCEREPPCALC = 0
                        CANCERDAPCALC = 0
                    Else
                        ' The corrected unit risk is kept in INHALCANCERURF for both the EPP and
                        ' DAP formulas below; it is read fresh from the row on the next pollutant.
                        INHALCANCERURF = INHALCANCERURF * cnst


                        If CalculateEPP = True Then
                            ' Example: EMS 2, unit risk 0.0001, cnst 1 and proximity factor 0.04
                            ' give 2 × 0.0001 × 0.04 × 7700 = 0.0616 before any multipliers. With
                            ' chkSchema checked, the cancer multiplier and the facility multiplier
                            ' both apply.
                            CANCEREPPCALC = EMS * INHALCANCERURF * PROXIMITYFACTOR * 7700
                            If chkSchema.Checked = True Then
                                CANCEREPPCALC = CANCEREPPCALC * CANPRIMULT * PriorityMultiplier
                            End If
                            If chkMPathway.Checked Then
                                CANCEREPPCALC = CANCEREPPCALC * MULTI_PATHWAY_FACTOR
                            End If
                            CANCEREPP_PRO += CANCEREPPCALC

                        End If

                        If CalculateDAP Then
                            ' The DAP cancer score differs from EPP by using the stack-height
                            ' factor, the height-specific proximity factor and the constant 128.
                            CANCERDAPCALC = EMS * INHALCANCERURF * STKHTFACTOR * PROXIMITYFACTORDAP * 128
                            If chkSchema.Checked = True Then
                                CANCERDAPCALC = CANCERDAPCALC * CANPRIMULT * PriorityMultiplier
                            End If
                            If chkMPathway.Checked Then
                                CANCERDAPCALC = CANCERDAPCALC * MULTI_PATHWAY_FACTOR
                            End If
                            CANCERDAP_PRO += CANCERDAPCALC

                        End If
                    End If


                    If ACUTERELIgnored Then
                        ACUTEEPPCALC = 0
                        ACUTEDAPCALC = 0
                    Else
                        ' A REL of zero would divide by zero below, so the acute scores are set to
                        ' 0 and both formulas are jumped over.
                        ACUTERELF = ACUTERELF / cnst
                        If ACUTERELF = 0 Then
                            ACUTEEPPCALC = 0
                            ACUTEDAPCALC = 0
                            GoTo skipas
                        End If

                        If CalculateEPP = True Then
                            ' Example: HREMS 0.5, REL 10, cnst 1 and proximity factor 1 give 0.5 /
                            ' 10 × 1 × 1500 = 75. Acute scores get only PriorityMultiplier, never
                            ' the cancer or chronic multipliers.
                            ACUTEEPPCALC = HREMS / ACUTERELF * PROXIMITYFACTOR * 1500
                            If chkSchema.Checked = True Then
                                ACUTEEPPCALC = ACUTEEPPCALC * PriorityMultiplier
                            End If
                            If chkMPathway.Checked Then
                                ACUTEEPPCALC = ACUTEEPPCALC * MULTI_PATHWAY_FACTOR
                            End If
                            ACUTEEPP_PRO += ACUTEEPPCALC

                        End If

                        If CalculateDAP Then
                            ' For DAP the same ratio is scaled by STKHTFACTOR × PROXIMITYFACTORDAP
                            ' × 25.
                            ACUTEDAPCALC = HREMS / ACUTERELF * STKHTFACTOR * PROXIMITYFACTORDAP * 25
                            If chkSchema.Checked Then
                                ACUTEDAPCALC = ACUTEDAPCALC * PriorityMultiplier
                            End If
                            If chkMPathway.Checked Then
                                ACUTEDAPCALC = ACUTEDAPCALC * MULTI_PATHWAY_FACTOR
                            End If
                            ACUTEDAP_PRO += ACUTEDAPCALC

                        End If
skipas:
                    End If

                    If INHALCHRONICRELIgnored Then

                        CHRONICEPPCALC = 0
                        CHRONICDAPCALC = 0
                    Else
                        ' As with acute, a zero chronic REL after correction skips both chronic
                        ' formulas to avoid dividing by zero.
                        CHRONICRELF = CHRONICRELF / cnst
                        If CHRONICRELF = 0 Then
                            CHRONICEPPCALC = 0
                            CHRONICDAPCALC = 0
                            GoTo skipass
                        End If

                        If CalculateEPP = True Then


                            ' Annual emissions are turned into an hourly rate first. Example: EMS
                            ' 876 over 8760 hours is 0.1; divided by REL 0.5 that is 0.2; with
                            ' proximity factor 1 the score is 0.2 × 150 = 30.
                            CHRONICEPPCALC = EMS / ANNUALOPHOUR / CHRONICRELF * PROXIMITYFACTOR * 150
                            If chkSchema.Checked = True Then
                                CHRONICEPPCALC = CHRONICEPPCALC * ChronicePRIMULT * PriorityMultiplier
                            End If
                            If chkMPathway.Checked Then
                                CHRONICEPPCALC = CHRONICEPPCALC * MULTI_PATHWAY_FACTOR
                            End If
                            CHRONICEPP_PRO += CHRONICEPPCALC
                        End If

                        If CalculateDAP Then
                            ' For DAP the same hourly-rate-over-REL value is scaled by STKHTFACTOR
                            ' × PROXIMITYFACTORDAP × 2.5.
                            CHRONICDAPCALC = EMS / ANNUALOPHOUR / CHRONICRELF * STKHTFACTOR * PROXIMITYFACTORDAP * 2.5
                            If chkSchema.Checked Then
                                CHRONICDAPCALC = CHRONICDAPCALC * ChronicePRIMULT * PriorityMultiplier
                            End If
                            If chkMPathway.Checked Then
                                CHRONICDAPCALC = CHRONICDAPCALC * MULTI_PATHWAY_FACTOR
                            End If
                            CHRONICDAP_PRO += CHRONICDAPCALC
                        End If
skipass:
                    End If

                    'calculate NONCANCEREPP = max of acute and chronic
                    If CHRONICEPPCALC > ACUTEEPPCALC Then
                        ACUTECHRONICNONCANCEREPPCALC = CHRONICEPPCALC
                        NONCANCEREPP_PRO += CHRONICEPPCALC
                    Else
                        ACUTECHRONICNONCANCEREPPCALC = ACUTEEPPCALC
                        NONCANCEREPP_PRO += ACUTEEPPCALC
                    End If
                    'calculate NONCANCERDAP = max of acute and chronic
                    If CHRONICDAPCALC > ACUTEDAPCALC Then
                        ACUTECHRONICNONCANCERDAPCALC = CHRONICDAPCALC
                        NONCANCERDAP_PRO += CHRONICDAPCALC
                    Else
                        ACUTECHRONICNONCANCERDAPCALC = ACUTEDAPCALC
                        NONCANCERDAP_PRO += ACUTEDAPCALC
                    End If

                    ' Every score is formatted with the invariant culture so the decimal separator
                    ' in the SQL text is always a period, whatever the user's locale.
                    SQL = "UPDATE EMISSION "
                    SQL &= "SET CANCEREPP = " & CANCEREPPCALC.ToString(CultureInfo.InvariantCulture) & ", NONCANCEREPP = " & ACUTECHRONICNONCANCEREPPCALC.ToString(CultureInfo.InvariantCulture) & ", ACUTEEPP = " & _
                            ACUTEEPPCALC.ToString(CultureInfo.InvariantCulture) & ", CHRONICEPP = " & CHRONICEPPCALC.ToString(CultureInfo.InvariantCulture) & _
                            ", CANCERDAP = " & CANCERDAPCALC.ToString(CultureInfo.InvariantCulture) & ", NONCANCERDAP = " & ACUTECHRONICNONCANCERDAPCALC.ToString(CultureInfo.InvariantCulture) & _
                            ", ACUTEDAP = " & ACUTEDAPCALC.ToString(CultureInfo.InvariantCulture) & ", CHRONICDAP = " & CHRONICDAPCALC.ToString(CultureInfo.InvariantCulture)
                    ' AB and DIS are sent as ? parameters. OLE DB binds these by position and
                    ' ignores the @ names, so the order of the two AddWithValue calls must match
                    ' the order of the placeholders. The numeric keys and YEAR are placed in the
                    ' text directly.
                    SQL &= " WHERE FACID = " & FAC & " AND CO = " & CO & " AND AB = ? AND DIS = ?" & _
                            " AND YEAR= " & YEAR & " AND DEV = " & DEV & " AND PROID = " & PROID & " And pol = " & POL
                    cmd.Connection = Conn_O
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@AB", AB)
                    cmd.Parameters.AddWithValue("@DIS", DIS)
                    cmd.ExecuteNonQuery()

                End If

                'determine if last record
                LAST_RECORD = rdr.Read

                'determine if last facility
                If LAST_RECORD = False Then
                    LAST_FACILITY = True
                Else
                    ' A change in any of the four facility key columns on the next row closes the
                    ' facility. Running out of rows closes every group at once.
                    If (rdr("facid") <> FAC) Or (rdr("co") <> CO) Or (rdr("ab") <> AB) Or (rdr("dis") <> DIS) Then
                        LAST_FACILITY = True
                    Else
                        LAST_FACILITY = False
                    End If
                End If

                'determine if last device
                If LAST_FACILITY Then
                    LAST_DEVICE = True
                Else
                    ' The device changes only within the same facility; a facility change already
                    ' forced LAST_DEVICE above.
                    If rdr("dev") <> DEV Then
                        LAST_DEVICE = True
                    Else
                        LAST_DEVICE = False
                    End If
                End If

                'determine if last process
                If LAST_FACILITY Or LAST_DEVICE Then
                    LAST_PROCESS = True
                Else
                    ' Likewise, the process id is compared only when facility and device both
                    ' continue.
                    If rdr("proid") <> PROID Then
                        LAST_PROCESS = True
                    Else
                        LAST_PROCESS = False
                    End If
                End If


                ' Group closes run lowest level first: the process is written and added into the
                ' device, the device is written and added into the facility, and then the facility
                ' is written. On the last row of a facility all three run in this order, so each
                ' total is complete before its parent uses it.
                If (LAST_PROCESS = True) Then
                    'update process
                    SQL = "UPDATE PROCESS "
                    SQL &= "SET CANCEREPP = " & CANCEREPP_PRO.ToString(CultureInfo.InvariantCulture) & ", NONCANCEREPP = " & NONCANCEREPP_PRO.ToString(CultureInfo.InvariantCulture) & ", ACUTEEPP = " & _
                            ACUTEEPP_PRO.ToString(CultureInfo.InvariantCulture) & ", CHRONICEPP = " & CHRONICEPP_PRO.ToString(CultureInfo.InvariantCulture) & _
                            ", CANCERDAP = " & CANCERDAP_PRO.ToString(CultureInfo.InvariantCulture) & ", NONCANCERDAP = " & NONCANCERDAP_PRO.ToString(CultureInfo.InvariantCulture) & _
                            ", ACUTEDAP = " & ACUTEDAP_PRO.ToString(CultureInfo.InvariantCulture) & ", CHRONICDAP = " & CHRONICDAP_PRO.ToString(CultureInfo.InvariantCulture)
                    SQL &= " WHERE FACID = " & FAC & " AND CO = " & CO & " AND AB = ? AND DIS = ?" & _
                            " AND YEAR= " & YEAR & " AND DEV = " & DEV & " AND PROID = " & PROID
                    cmd.Connection = Conn_O
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@AB", AB)
                    cmd.Parameters.AddWithValue("@DIS", DIS)
                    cmd.ExecuteNonQuery()

                    ' Process sums reach the device only for enabled methods; a disabled method's
                    ' sums stay zero at every level.
                    If CalculateEPP = True Then
                        NONCANCEREPP_DEV += NONCANCEREPP_PRO
                        CANCEREPP_DEV += CANCEREPP_PRO
                        ACUTEEPP_DEV += ACUTEEPP_PRO
                        CHRONICEPP_DEV += CHRONICEPP_PRO
                    End If
                    If CalculateDAP Then
                        NONCANCERDAP_DEV += NONCANCERDAP_PRO
                        CANCERDAP_DEV += CANCERDAP_PRO
                        ACUTEDAP_DEV += ACUTEDAP_PRO
                        CHRONICDAP_DEV += CHRONICDAP_PRO

                    End If


                End If
                If LAST_DEVICE Then

                    SQL = "UPDATE DEVICE "
                    SQL &= "SET CANCEREPP = " & CANCEREPP_DEV.ToString(CultureInfo.InvariantCulture) & ", NONCANCEREPP = " & NONCANCEREPP_DEV.ToString(CultureInfo.InvariantCulture) & ", ACUTEEPP = " & _
                            ACUTEEPP_DEV.ToString(CultureInfo.InvariantCulture) & ", CHRONICEPP = " & CHRONICEPP_DEV.ToString(CultureInfo.InvariantCulture) & _
                            ", CANCERDAP = " & CANCERDAP_DEV.ToString(CultureInfo.InvariantCulture) & ", NONCANCERDAP = " & NONCANCERDAP_DEV.ToString(CultureInfo.InvariantCulture) & _
                            ", ACUTEDAP = " & ACUTEDAP_DEV.ToString(CultureInfo.InvariantCulture) & ", CHRONICDAP = " & CHRONICDAP_DEV.ToString(CultureInfo.InvariantCulture)
                    SQL &= " WHERE FACID = " & FAC & " AND CO = " & CO & " AND AB = ? AND DIS = ?" & _
                            " AND YEAR= " & YEAR & " AND DEV = " & DEV
                    cmd.Connection = Conn_O
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@AB", AB)
                    cmd.Parameters.AddWithValue("@DIS", DIS)
                    cmd.ExecuteNonQuery()

                    ' Device totals are added into the facility only here, so a facility total is
                    ' the sum of its closed devices.
                    If CalculateEPP = True Then

                        NONCANCEREPP_FAC += NONCANCEREPP_DEV
                        CANCEREPP_FAC += CANCEREPP_DEV
                        ACUTEEPP_FAC += ACUTEEPP_DEV
                        CHRONICEPP_FAC += CHRONICEPP_DEV
                    End If


                    If CalculateDAP Then


                        NONCANCERDAP_FAC += NONCANCERDAP_DEV
                        CANCERDAP_FAC += CANCERDAP_DEV
                        ACUTEDAP_FAC += ACUTEDAP_DEV
                        CHRONICDAP_FAC += CHRONICDAP_DEV
                    End If

                End If


                ' TS is the larger of the two methods' best scores. Each method's best score is
                ' the larger of its cancer and noncancer totals, and a disabled method counts as
                ' 0. Example: EPP cancer 0.0616 and noncancer 75 give 75; with DAP off, TS is 75.
                If LAST_FACILITY Then
                    If CalculateEPP = True Then
                        MaxEPPFactiliyScore = Maximum(CANCEREPP_FAC, NONCANCEREPP_FAC)

                    Else
                        MaxEPPFactiliyScore = 0
                    End If

                    If CalculateDAP Then
                        MaxDAPFactiliyScore = Maximum(CANCERDAP_FAC, NONCANCERDAP_FAC)
                    Else
                        MaxDAPFactiliyScore = 0
                    End If
                    MaxFacilityScore = Maximum(MaxEPPFactiliyScore, MaxDAPFactiliyScore)
                    SQL = "UPDATE FACILITY "
                    SQL &= "SET CANCEREPP = " & CANCEREPP_FAC.ToString(CultureInfo.InvariantCulture) & ", NONCANCEREPP = " & NONCANCEREPP_FAC.ToString(CultureInfo.InvariantCulture) & ", ACUTEEPP = " & _
                            ACUTEEPP_FAC.ToString(CultureInfo.InvariantCulture) & ", CHRONICEPP = " & CHRONICEPP_FAC.ToString(CultureInfo.InvariantCulture) & _
                            ", CANCERDAP = " & CANCERDAP_FAC.ToString(CultureInfo.InvariantCulture) & ", NONCANCERDAP = " & NONCANCERDAP_FAC.ToString(CultureInfo.InvariantCulture) & _
                            ", ACUTEDAP = " & ACUTEDAP_FAC.ToString(CultureInfo.InvariantCulture) & ", CHRONICDAP = " & CHRONICDAP_FAC.ToString(CultureInfo.InvariantCulture) & ", TS = " & MaxFacilityScore.ToString(CultureInfo.InvariantCulture)
                    ' When HealthOfficial is False, the note records that a user-defined health
                    ' table produced these scores; otherwise NOTE_FAC is left unchanged.
                    If HealthOfficial = False Then
                        SQL &= ", NOTE_FAC = 'The prioritization scores were calculated using a user defined health table.'"
                    End If
                    SQL &= " WHERE FACID = " & FAC & " AND CO = " & CO & " AND AB = ? AND DIS = ?" & _
                            " AND YEAR= " & YEAR
                    cmd.Connection = Conn_O
                    cmd.CommandText = SQL
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@AB", AB)
                    cmd.Parameters.AddWithValue("@DIS", DIS)
                    cmd.ExecuteNonQuery()
                End If

            Loop

            ' Reaching here means every row was processed; False signals success to the caller.
            rdr.Close()

            Return False

        Catch ex As Exception
            ' Any exception stops the whole run. Rows already updated stay updated, because each
            ' UPDATE was executed on its own. True tells the caller to skip showing the results.
            MsgBox("Failed calculating priority scores: " & ex.ToString)
            Return True
        Finally
            ' This runs on every exit path, including the early return when there are no rows.
            If rdr IsNot Nothing Then rdr.Close()
            If Conn_O IsNot Nothing Then Conn_O.Close()
            If Conn_H IsNot Nothing Then Conn_H.Close()
        End Try

    End Function

    ''' <summary>
    ''' Sort-by-type is offered only for CSV output grouped by process or by pollutant. When the
    ''' option is disabled while selected, sort-by-score is selected instead so no disabled choice
    ''' stays checked.
    ''' </summary>
    Private Sub rbtCSV_CheckedChanged(sender As Object, e As EventArgs) Handles rbtCSV.CheckedChanged
        'enable/disable sorttype radio button
        If rbtCSV.Checked Then
            If rbtByPro.Checked Or rbtByPoll.Checked Then rbtSortByType.Enabled = True
        Else
            rbtSortByType.Enabled = False
            If rbtSortByType.Checked Then rbtSortByScore.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' This loads the facility factor rows into Dtschema through the Daschema adapter and binds
    ''' them, via sourceSchema, to the grid of a ProximityAndFactors dialog.
    ''' </summary>
    Private Sub btnPAFedit_Click(sender As Object, e As EventArgs) Handles btnPAFedit.Click
        'show dialog for editing Proximity and Adjustment Factor
        Dim SQL As String
        Dim Conn_O As OleDbConnection
        Dim frm As New ProximityAndFactors
        SQL = ""

        ' chkFactors is enabled before the selection check, so it stays enabled even if no
        ' facilities are selected.
        chkFactors.Enabled = True
        If Not FacilitySelected() Then
            MsgBox("Please select facilities for the prioritization report.")
            Exit Sub
        End If

        Try
            ' Clearing first keeps rows from an earlier opening out of the refilled table.
            Dtschema.Clear()
            Conn_O = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Data Source=" & CDatabase)

            Conn_O.Open()
            SQL = BuildFacilityFactorSQL()
            Daschema = New OleDbDataAdapter(SQL, Conn_O)
            Daschema.Fill(Dtschema)
            sourceSchema.DataSource = Dtschema
            frm.DataGridView1.DataSource = sourceSchema
            ' The connection is closed once the table is filled, because the grid works on the
            ' in-memory Dtschema while the modal dialog is open.
            Conn_O.Close()

            ' YEAR is set from ComboBox5 before the dialog opens, so the shared field matches the
            ' year chosen on the form.
            YEAR = Val(ComboBox5.Text)

            frm.ShowDialog()
            Exit Sub
        Catch ex As Exception
            MsgBox("Failed displaying proximity and adjustment factors: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Checking multi-pathway forces the adjustment option on. Unchecking it turns the adjustment
    ''' option off and disables it only when chkSchema is also unchecked, so the option stays
    ''' available while either one needs it.
    ''' </summary>
    Private Sub chkMPathway_CheckedChanged(sender As Object, e As EventArgs) Handles chkMPathway.CheckedChanged
        '"Adjustment" should be checked and enabled when "Multi-pathway" is checked
        If chkMPathway.Checked Then
            chkFactors.Enabled = True
            chkFactors.Checked = True
        Else
            If Not chkSchema.Checked Then
                chkFactors.Checked = False
                chkFactors.Enabled = False
            End If
        End If
    End Sub

    Private Sub rbtByPro_CheckedChanged(sender As Object, e As EventArgs) Handles rbtByPro.CheckedChanged
        ' Sort-by-type is enabled only when by-process and CSV are both checked. If by-process is
        ' checked without CSV, nothing changes here.
        If rbtByPro.Checked And rbtCSV.Checked Then
            rbtSortByType.Enabled = True
        ElseIf rbtByPro.Checked = False Then
            ' Unchecking by-process disables sort-by-type and moves a selected sort-by-type to
            ' sort-by-score.
            rbtSortByType.Enabled = False
            If rbtSortByType.Checked Then rbtSortByScore.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The text is cleared only while it still equals the sample note, so a click never erases
    ''' notes the user has typed.
    ''' </summary>
    Private Sub TextBox2_Click(sender As Object, e As EventArgs) Handles TextBox2.Click
        'erase sample note in notes boxes
        If TextBox2.Text = "Report notes typed here will be saved to the report." Then
            TextBox2.Text = ""
            TextBox2.ForeColor = Color.Black
        End If

    End Sub

    Private Sub btnScoreByPol_Click(sender As Object, e As EventArgs) Handles btnScoreByPol.Click
        ' The confirmation text warns that missing proximity is treated as zero and that existing
        ' scores will be overwritten; the DAP sentence is added only when that method is checked.
        Dim frm As New PriScoreByPol, msgtext As String
        msgtext = "Please make sure receptor proximity is calculated or entered for all selected facilities " &
                  "in ""Proximity and Adjustment Factors"" window.  If no proximity is found or calculated, then " &
                  "HARP assumes it is zero and the receptor proximity factor will be 1.  "
        If chkDPA.Checked Then
            msgtext &= "When a release or release height is not associated with a process, a zero release height is assumed in the prioritization score calculation for the Dispersion Adjustment Procedure."
        End If
        msgtext &= vbCrLf & vbCrLf
        msgtext &= "This will recalculate the prioritization scores for all selected facilities and premanently overwrite previous " &
                  "scores in the database for these facilities." &
                  vbCrLf & vbCrLf & "Are you sure you want to proceed?"

        ' Nothing is recalculated unless the user confirms. The facility selection is checked only
        ' after confirmation.
        If MsgBox(msgtext, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If Not FacilitySelected() Then
                MsgBox("Please select facilities for the prioritization report.")
                Exit Sub
            End If

            ' A mismatch between the utility tables' file name and the installed version only
            ' shows a notice; the run continues.
            If Path.GetFileName(CCEIDARSUtilityTables) <> InstalledVersionCEIDARSTables Then
                MsgBox("This report is based on CEIDARS database version " & Path.GetFileName(CCEIDARSUtilityTables) & ", which is not the installed version " & InstalledVersionCEIDARSTables & ".")
            End If
            ' With this option, the facility list is first loaded from the chosen file next to the
            ' project; a True result from the loader stops the run.
            If (RadioButton15.Checked = True) Then
                If LoadFaclistTable(Path.GetDirectoryName(ProjectPath) & "\" & ComboBox1.Text) Then
                    Exit Sub
                End If
            End If
            ' The steps must run in this order: YEAR is set first, because CalculateScores puts it
            ' in every UPDATE filter; LoadTempFacTable then runs, and a True from it or from
            ' CalculateScores stops the run before the results form opens.
            YEAR = Val(ComboBox5.Text)
            If LoadTempFacTable() Then Exit Sub
            If CalculateScores() Then Exit Sub
            ' The results form opens one second after the scores are written.
            System.Threading.Thread.Sleep(1000)

            frm.ShowDialog()

        End If
    End Sub

End Class
