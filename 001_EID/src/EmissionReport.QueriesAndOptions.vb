' Builds the Jet SQL text for the emission report's four result shapes from the state of the
' form's radio buttons, check boxes, combo boxes and text boxes: per-emission process rows,
' per-facility totals, two-year comparisons and county totals. It also keeps those option controls
' consistent as the user changes them. Each builder joins facility, emission and the pollutant
' table on the shared facid/co/ab/dis/year key, adds optional joins to faclist and pollist, and
' inserts the year list from GetYears. The same options then pick the GROUP BY and ORDER BY
' columns. Values typed or picked by the user reach the SQL through SqlNumber and SqlText. Button9
' runs separate check queries and shows which facility-list rows match the database, differ by
' name, or are missing from it.
Imports System.Globalization
Partial Public Class EmissionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one row per emission record, joined to its process, device, SCC and SIC
    ''' descriptions, with no aggregation. Filters are appended in a fixed order, and each WHERE
    ''' condition ends in "and " so the unconditional join conditions after them close the chain.
    ''' </summary>
    Public Function BuildProcessSQL() As String
        Dim SQLString As String = ""

        SQLString = "select "
        SQLString = SQLString + "facility.facid, "
        SQLString = SQLString + "facility.fname, "
        SQLString = SQLString + "facility.fsic, "
        SQLString = SQLString + "fstreet, "
        SQLString = SQLString + "fcity, "
        SQLString = SQLString + "fzip, "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year, "
        SQLString = SQLString + "device.dev, "
        SQLString = SQLString + "process.proid, "
        SQLString = SQLString + "process.scc, "
        SQLString = SQLString + "scc1n,scc3n,scc6n,scc8n, "
        SQLString = SQLString + "scc.sccun, "
        SQLString = SQLString + "process.sic, "
        SQLString = SQLString + "process.conf, "
        SQLString = SQLString + "sicn, "
        ' Unless CheckBox2 is checked, prdesc and pr are blanked for rows whose process.conf is
        ' 'Y', using Jet's IIf. The aliases keep the column names prdesc and pr the same in both
        ' branches, so code reading the result by name works either way.
        If Not CheckBox2.Checked Then
            SQLString = SQLString + "IIf(process.conf = 'Y', '', process.prdesc) As prdesc, "
            SQLString = SQLString + "IIf(process.conf = 'Y', '', process.pr) As pr, "
        Else
            SQLString = SQLString + "prdesc, "
            SQLString = SQLString + "pr, "
        End If
        SQLString = SQLString + "emission.pol, "
        SQLString = SQLString + "emission.NOTE_EMS, "
        SQLString = SQLString + "pollutant.toxappen, pollutant.haps, "
        SQLString = SQLString + "pollutant.polabbrev, "
        SQLString = SQLString + "ems "
        SQLString = SQLString + "From "
        SQLString = SQLString + "facility, "
        SQLString = SQLString + "device, "
        SQLString = SQLString + "process, "
        ' The scc, sic and pollutant lookup tables are qualified with the bracketed
        ' CCEIDARSUtilityTables value in Jet's [source].table form, so they are not taken from the
        ' connection's own database.
        SQLString = SQLString + "[" + CCEIDARSUtilityTables + "].scc, "
        SQLString = SQLString + "[" + CCEIDARSUtilityTables + "].sic, "
        SQLString = SQLString + "emission, "
        SQLString = SQLString + "[" + CCEIDARSUtilityTables + "].pollutant "
        ' faclist and pollist are added to FROM only under the same options that add their join
        ' conditions below; adding a table without its conditions would multiply every row by that
        ' table's size.
        If RadioButton15.Checked Then SQLString = SQLString + ", faclist "
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + ", pollist "

        SQLString = SQLString + "Where "
        ' Rows with facid 0 are excluded. The remaining conditions join emission to facility on
        ' the five-part key facid, co, ab, dis and year, which facility, emission, device, process
        ' and faclist all carry.
        SQLString = SQLString + "facility.facid <> 0 and "
        SQLString = SQLString + "facility.facid = emission.facid and "
        SQLString = SQLString + "facility.co = emission.co and "
        SQLString = SQLString + "facility.ab = emission.ab and "
        SQLString = SQLString + "facility.dis = emission.dis and "
        SQLString = SQLString + "facility.year = emission.year and "
        ' With RadioButton15 the report is limited to facilities present in the loaded faclist
        ' table, matched on the full key including year.
        If RadioButton15.Checked Then
            SQLString = SQLString + "facility.facid = faclist.facid and "
            SQLString = SQLString + "facility.co = faclist.co and "
            SQLString = SQLString + "facility.ab = faclist.ab and "
            SQLString = SQLString + "facility.dis = faclist.dis and "
            SQLString = SQLString + "facility.year = faclist.year and "
        End If
        ' With RadioButton18 a single facility is read from TextBox3, split on '|': field 0 is
        ' facid, 2 is co, 3 is ab and 4 is dis, and field 1 is not read. For example
        ' "17|x|5|AB1|D2" yields facid = 17, co = 5, ab = 'AB1', dis = 'D2'. The text needs at
        ' least five fields for the indexing to succeed.
        If RadioButton18.Checked Then
            Dim selFac() As String = Split(TextBox3.Text, "|")
            SQLString = SQLString + "facility.facid = " + SqlNumber(selFac(0)) + " and "
            SQLString = SQLString + "facility.co = " + SqlNumber(selFac(2)) + " and "
            SQLString = SQLString + "facility.ab = '" + SqlText(selFac(3)) + "' and "
            SQLString = SQLString + "facility.dis = '" + SqlText(selFac(4)) + "' and "
        End If
        ' GetYears supplies the comma-separated list of years from whichever year mode is active.
        SQLString = SQLString + "facility.Year IN ("
        SQLString = SQLString + GetYears()
        SQLString = SQLString + ") and "

        ' RadioButton1 and RadioButton12 both restrict pollutants to those listed in pollist.
        ' RadioButton4 restricts them to the one pollutant whose number is the first '|' field of
        ' TextBox1.
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + "emission.pol = pollist.pol and "
        If RadioButton4.Checked Then
            Dim selPol() As String = Split(TextBox1.Text, "|")
            SQLString = SQLString + "emission.pol = " + SqlNumber(selPol(0)) + " and "
        End If
        ' RadioButton2 keeps pollutants whose toxappen begins with one of the three listed
        ' prefixes, and RadioButton3 keeps those beginning with CRIT. The % wildcard is the one
        ' the Jet OLE DB provider uses with LIKE.
        If RadioButton2.Checked Then SQLString = SQLString + "(pollutant.toxappen like 'A-I%' or pollutant.toxappen like 'A-II%' or pollutant.toxappen like 'A-III%') and "
        If RadioButton3.Checked Then SQLString = SQLString + "pollutant.toxappen like 'CRIT%' and "
        ' device is joined to process on the facility key plus dev, and emission is joined to
        ' process on the key plus dev and proid, so each row is one emission record of one
        ' process. scc and sic then add descriptions for the process codes.
        SQLString = SQLString + "device.facid=facility.facid and "
        SQLString = SQLString + "device.co=facility.co and "
        SQLString = SQLString + "device.ab=facility.ab and "
        SQLString = SQLString + "device.dis=facility.dis and "
        SQLString = SQLString + "device.year=facility.year and "
        SQLString = SQLString + "device.facid=process.facid and "
        SQLString = SQLString + "device.co=process.co and "
        SQLString = SQLString + "device.ab=process.ab and "
        SQLString = SQLString + "device.dis=process.dis and "
        SQLString = SQLString + "device.dev=process.dev and "
        SQLString = SQLString + "device.year=process.year and "
        SQLString = SQLString + "emission.facid=process.facid and "
        SQLString = SQLString + "emission.co=process.co and "
        SQLString = SQLString + "emission.ab=process.ab and "
        SQLString = SQLString + "emission.dis=process.dis and "
        SQLString = SQLString + "emission.dev=process.dev and "
        SQLString = SQLString + "emission.proid=process.proid and "
        SQLString = SQLString + "emission.year=process.year and "
        SQLString = SQLString + "process.scc=scc.scc and "
        SQLString = SQLString + "process.sic=sic.sic and "
        ' This is the only join condition not followed by "and ", so it has to stay last in the
        ' WHERE clause.
        SQLString = SQLString + "emission.pol = pollutant.pol "
        SQLString = SQLString + "Order By "
        ' With both a facility list (RadioButton15) and RadioButton16, rows follow faclist.ordern.
        ' Otherwise they follow the facility key, optionally preceded by pollutant number
        ' (RadioButton13) or by abbreviation then number (RadioButton14). Device and process
        ' follow in every case.
        If RadioButton15.Checked And RadioButton16.Checked Then
            SQLString = SQLString + "faclist.ordern, "
        Else
            If RadioButton13.Checked Then
                SQLString = SQLString + "emission.pol, "
            ElseIf RadioButton14.Checked Then
                SQLString = SQLString + "pollutant.polabbrev, "
                SQLString = SQLString + "emission.pol, "
            End If
            SQLString = SQLString + "facility.facid, "
            SQLString = SQLString + "facility.co, "
            SQLString = SQLString + "facility.ab, "
            SQLString = SQLString + "facility.dis, "
            SQLString = SQLString + "facility.year, "
        End If

        SQLString = SQLString + "device.dev, "
        SQLString = SQLString + "process.proid"

        ' RadioButton17 or RadioButton16 adds pollutant ordering within each process:
        ' pollist.ordern when a pollist is in use, otherwise toxappen, haps and abbreviation. For
        ' example RadioButton15, RadioButton16 and RadioButton1 give ORDER BY faclist.ordern,
        ' device.dev, process.proid, pollist.ordern.
        If RadioButton17.Checked Or RadioButton16.Checked Then
            If RadioButton1.Checked Or RadioButton12.Checked Then
                SQLString = SQLString + ", pollist.ordern"
            Else
                SQLString = SQLString + ", pollutant.toxappen, pollutant.haps, "
                SQLString = SQLString + "pollutant.polabbrev"
            End If
        End If

        Return SQLString
    End Function

    ''' <summary>
    ''' Totals emissions per facility, year and pollutant. It skips the device and process joins, so
    ''' process-level columns are not available in this result.
    ''' </summary>
    Public Function BuildFacilitySQL() As String
        Dim SQLString As String = ""

        SQLString = "Select "
        SQLString = SQLString + "facility.facid, "
        SQLString = SQLString + "facility.fname, "
        SQLString = SQLString + "facility.fsic, "
        SQLString = SQLString + "fstreet, "
        SQLString = SQLString + "fcity, "
        SQLString = SQLString + "fzip, "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year, "
        SQLString = SQLString + "pollutant.toxappen, pollutant.haps, "
        SQLString = SQLString + "emission.pol, "
        ' First is needed because NOTE_EMS is not in GROUP BY. It returns the note of one emission
        ' row in the group, not a combination of the notes.
        SQLString = SQLString + "First(emission.NOTE_EMS) AS FirstOfNOTE_EMS, "
        SQLString = SQLString + "pollutant.polabbrev, "
        ' sum adds every emission row in the group, so a pollutant reported by several processes
        ' of one facility and year appears once with their total.
        SQLString = SQLString + "sum(ems) As totalemission "
        SQLString = SQLString + "From "
        SQLString = SQLString + "facility, "
        SQLString = SQLString + "emission, "
        SQLString = SQLString + "[" + CCEIDARSUtilityTables + "].pollutant "
        If RadioButton15.Checked Then SQLString = SQLString + ", faclist "
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + ", pollist "

        SQLString = SQLString + "Where "
        SQLString = SQLString + "facility.facid <> 0 and "
        SQLString = SQLString + "facility.facid = emission.facid and "
        SQLString = SQLString + "facility.co = emission.co and "
        SQLString = SQLString + "facility.ab = emission.ab and "
        SQLString = SQLString + "facility.dis = emission.dis and "
        SQLString = SQLString + "facility.year = emission.year and "
        If RadioButton15.Checked Then
            SQLString = SQLString + "facility.facid = faclist.facid and "
            SQLString = SQLString + "facility.co = faclist.co and "
            SQLString = SQLString + "facility.ab = faclist.ab and "
            SQLString = SQLString + "facility.dis = faclist.dis and "
            SQLString = SQLString + "facility.year = faclist.year and "
        End If
        If RadioButton18.Checked Then
            Dim selFac() As String = Split(TextBox3.Text, "|")
            SQLString = SQLString + "facility.facid = " + SqlNumber(selFac(0)) + " and "
            SQLString = SQLString + "facility.co = " + SqlNumber(selFac(2)) + " and "
            SQLString = SQLString + "facility.ab = '" + SqlText(selFac(3)) + "' and "
            SQLString = SQLString + "facility.dis = '" + SqlText(selFac(4)) + "' and "
        End If
        SQLString = SQLString + "facility.Year IN ("
        SQLString = SQLString + GetYears()
        SQLString = SQLString + ") and "

        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + "emission.pol = pollist.pol and "
        If RadioButton4.Checked Then
            Dim selPol() As String = Split(TextBox1.Text, "|")
            SQLString = SQLString + "emission.pol = " + SqlNumber(selPol(0)) + " and "
        End If
        If RadioButton2.Checked Then SQLString = SQLString + "(pollutant.toxappen like 'A-I%' or pollutant.toxappen like 'A-II%' or pollutant.toxappen like 'A-III%') and "
        If RadioButton3.Checked Then SQLString = SQLString + "pollutant.toxappen like 'CRIT%' and "
        SQLString = SQLString + "emission.pol = pollutant.pol "
        ' The descriptive facility columns are grouped so they can be selected. faclist.ordern and
        ' pollist.ordern are grouped only under the options that also sort by them, because Jet
        ' requires every non-aggregated ORDER BY column to be in GROUP BY.
        SQLString = SQLString + "Group By "
        SQLString = SQLString + "facility.facid, "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.fsic, "
        SQLString = SQLString + "facility.fname, "
        SQLString = SQLString + "fcity, "
        SQLString = SQLString + "fstreet, "
        SQLString = SQLString + "fzip, "
        SQLString = SQLString + "facility.year, "
        If RadioButton15.Checked And RadioButton16.Checked Then
            SQLString = SQLString + "faclist.ordern, "
        End If
        SQLString = SQLString + "pollutant.toxappen, pollutant.haps, "
        SQLString = SQLString + "emission.pol, "
        SQLString = SQLString + "pollutant.polabbrev "
        If RadioButton1.Checked Or RadioButton12.Checked Then
            SQLString = SQLString + ", pollist.ordern "
        End If
        ' The sort choices match BuildProcessSQL without device and process. faclist.ordern and
        ' facility.year have no trailing comma here, so the optional pollutant keys below begin
        ' with ", ".
        SQLString = SQLString + "Order by "
        If RadioButton15.Checked And RadioButton16.Checked Then
            SQLString = SQLString + "faclist.ordern"
        Else
            If RadioButton13.Checked Then
                SQLString = SQLString + "emission.pol, "
            ElseIf RadioButton14.Checked Then
                SQLString = SQLString + "pollutant.polabbrev, "
                SQLString = SQLString + "emission.pol, "
            End If
            SQLString = SQLString + "facility.facid, "
            SQLString = SQLString + "facility.co, "
            SQLString = SQLString + "facility.ab, "
            SQLString = SQLString + "facility.dis, "
            SQLString = SQLString + "facility.year"
        End If

        If RadioButton17.Checked Or RadioButton16.Checked Then
            If RadioButton1.Checked Or RadioButton12.Checked Then
                SQLString = SQLString + ", pollist.ordern"
            Else
                SQLString = SQLString + ", pollutant.toxappen, pollutant.haps, "
                SQLString = SQLString + "pollutant.polabbrev"
            End If
        End If

        Return SQLString
    End Function

    ''' <summary>
    ''' Totals ems and takes the largest hrmaxems per facility, pollutant and year. Sorting by year
    ''' last places the two years chosen in ComboBox5 and ComboBox6 on adjacent rows for each
    ''' facility and pollutant.
    ''' </summary>
    Public Function BuildCompareTwoYearsSQL() As String
        Dim SQLString As String = ""

        SQLString = "Select "
        SQLString = SQLString + "facility.facid, "
        SQLString = SQLString + "facility.fname, "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year, "
        SQLString = SQLString + "emission.pol, "
        SQLString = SQLString + "First(emission.NOTE_EMS) AS FirstOfNOTE_EMS, "
        SQLString = SQLString + "pollutant.polabbrev, "
        SQLString = SQLString + "sum(ems) As totalemission, "
        ' max keeps the single largest hrmaxems among the group's emission rows; it is not summed
        ' like ems.
        SQLString = SQLString + "max(hrmaxems) as maxems "
        SQLString = SQLString + "From "
        SQLString = SQLString + "facility, "
        SQLString = SQLString + "emission, "
        SQLString = SQLString + "[" + CCEIDARSUtilityTables + "].pollutant "
        If RadioButton15.Checked Then SQLString = SQLString + ", faclist "
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + ", pollist "

        SQLString = SQLString + "Where "
        SQLString = SQLString + "facility.facid <> 0 and "
        SQLString = SQLString + "facility.facid = emission.facid and "
        SQLString = SQLString + "facility.co = emission.co and "
        SQLString = SQLString + "facility.ab = emission.ab and "
        SQLString = SQLString + "facility.dis = emission.dis and "
        SQLString = SQLString + "facility.year = emission.year and "
        If RadioButton15.Checked Then
            SQLString = SQLString + "facility.facid = faclist.facid and "
            SQLString = SQLString + "facility.co = faclist.co and "
            SQLString = SQLString + "facility.ab = faclist.ab and "
            SQLString = SQLString + "facility.dis = faclist.dis and "
            SQLString = SQLString + "facility.year = faclist.year and "
        End If
        If RadioButton18.Checked Then
            Dim selFac() As String = Split(TextBox3.Text, "|")
            SQLString = SQLString + "facility.facid = " + SqlNumber(selFac(0)) + " and "
            SQLString = SQLString + "facility.co = " + SqlNumber(selFac(2)) + " and "
            SQLString = SQLString + "facility.ab = '" + SqlText(selFac(3)) + "' and "
            SQLString = SQLString + "facility.dis = '" + SqlText(selFac(4)) + "' and "
        End If
        SQLString = SQLString + "facility.Year IN ("
        SQLString = SQLString + GetYears()
        SQLString = SQLString + ") and "

        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + "emission.pol = pollist.pol and "
        If RadioButton4.Checked Then
            Dim selPol() As String = Split(TextBox1.Text, "|")
            SQLString = SQLString + "emission.pol = " + SqlNumber(selPol(0)) + " and "
        End If
        If RadioButton2.Checked Then SQLString = SQLString + "(pollutant.toxappen like 'A-I%' or pollutant.toxappen like 'A-II%' or pollutant.toxappen like 'A-III%') and "
        If RadioButton3.Checked Then SQLString = SQLString + "pollutant.toxappen like 'CRIT%' and "
        SQLString = SQLString + "emission.pol = pollutant.pol "
        SQLString = SQLString + "Group By "
        SQLString = SQLString + "facility.facid, "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.fname, "
        ' Unlike the other builders, year is grouped last and toxappen and haps are not selected,
        ' so the pollutant sort below uses polabbrev alone.
        If RadioButton15.Checked And RadioButton16.Checked Then
            SQLString = SQLString + "faclist.ordern, "
        End If
        SQLString = SQLString + "emission.pol, "
        SQLString = SQLString + "pollutant.polabbrev, "
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + "pollist.ordern, "
        SQLString = SQLString + "facility.year "

        ' Every key here ends with ", " because facility.year is always appended as the final key
        ' after the optional ones.
        SQLString = SQLString + "Order by "
        If RadioButton15.Checked And RadioButton16.Checked Then
            SQLString = SQLString + "faclist.ordern, "
        Else
            If RadioButton13.Checked Then
                SQLString = SQLString + "emission.pol, "
            ElseIf RadioButton14.Checked Then
                SQLString = SQLString + "pollutant.polabbrev, "
                SQLString = SQLString + "emission.pol, "
            End If

            SQLString = SQLString + "facility.facid, "
            SQLString = SQLString + "facility.co, "
            SQLString = SQLString + "facility.ab, "
            SQLString = SQLString + "facility.dis, "
        End If

        If RadioButton17.Checked Or RadioButton16.Checked Then
            If RadioButton1.Checked Or RadioButton12.Checked Then
                SQLString = SQLString + "pollist.ordern, "
            Else
                SQLString = SQLString + "pollutant.polabbrev, "
            End If
        End If

        SQLString = SQLString + "facility.year"

        ' The desc applies to facility.year only. For example ComboBox5 = 2020 and ComboBox6 =
        ' 2018 gives 2020 > 2018, so each pair lists 2020 first, in the order the years were
        ' chosen. Equal or ascending choices keep ascending order.
        If Val(ComboBox5.Text) > Val(ComboBox6.Text) Then SQLString = SQLString + " desc"

        Return SQLString
    End Function

    ''' <summary>
    ''' Totals ems per county, ab, dis, year and pollutant across all facilities that pass the
    ''' filters. Facility identity is left out of SELECT and GROUP BY, so faclist and RadioButton18
    ''' only narrow which facilities contribute.
    ''' </summary>
    Public Function BuildCountySummarySQL() As String
        Dim SQLString As String = ""

        SQLString = "Select "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year, "
        SQLString = SQLString + "pollutant.toxappen, pollutant.haps,"
        SQLString = SQLString + "emission.pol, "
        SQLString = SQLString + "First(emission.NOTE_EMS) AS FirstOfNOTE_EMS, "
        SQLString = SQLString + "pollutant.polabbrev, "
        SQLString = SQLString + "sum(ems) As totalemission "
        SQLString = SQLString + "From "
        SQLString = SQLString + "facility, "
        SQLString = SQLString + "emission, "
        SQLString = SQLString + "[" + CCEIDARSUtilityTables + "].pollutant "
        If RadioButton15.Checked Then SQLString = SQLString + ", faclist "
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + ", pollist "

        SQLString = SQLString + "Where "
        SQLString = SQLString + "facility.facid <> 0 and "
        SQLString = SQLString + "facility.facid = emission.facid and "
        SQLString = SQLString + "facility.co = emission.co and "
        SQLString = SQLString + "facility.ab = emission.ab and "
        SQLString = SQLString + "facility.dis = emission.dis and "
        SQLString = SQLString + "facility.year = emission.year and "
        If RadioButton15.Checked Then
            SQLString = SQLString + "facility.facid = faclist.facid and "
            SQLString = SQLString + "facility.co = faclist.co and "
            SQLString = SQLString + "facility.ab = faclist.ab and "
            SQLString = SQLString + "facility.dis = faclist.dis and "
            SQLString = SQLString + "facility.year = faclist.year and "
        End If
        If RadioButton18.Checked Then
            Dim selFac() As String = Split(TextBox3.Text, "|")
            SQLString = SQLString + "facility.facid = " + SqlNumber(selFac(0)) + " and "
            SQLString = SQLString + "facility.co = " + SqlNumber(selFac(2)) + " and "
            SQLString = SQLString + "facility.ab = '" + SqlText(selFac(3)) + "' and "
            SQLString = SQLString + "facility.dis = '" + SqlText(selFac(4)) + "' and "
        End If
        SQLString = SQLString + "facility.Year IN ("
        SQLString = SQLString + GetYears()
        SQLString = SQLString + ") and "

        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + "emission.pol = pollist.pol and "
        If RadioButton4.Checked Then
            Dim selPol() As String = Split(TextBox1.Text, "|")
            SQLString = SQLString + "emission.pol = " + SqlNumber(selPol(0)) + " and "
        End If
        If RadioButton2.Checked Then SQLString = SQLString + "(pollutant.toxappen like 'A-I%' or pollutant.toxappen like 'A-II%' or pollutant.toxappen like 'A-III%') and "
        If RadioButton3.Checked Then SQLString = SQLString + "pollutant.toxappen like 'CRIT%' and "
        SQLString = SQLString + "emission.pol = pollutant.pol "
        SQLString = SQLString + "Group By "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year, "
        SQLString = SQLString + "pollutant.toxappen, pollutant.haps, "
        SQLString = SQLString + "emission.pol, "
        SQLString = SQLString + "pollutant.polabbrev "
        If RadioButton1.Checked Or RadioButton12.Checked Then SQLString = SQLString + ", pollist.ordern "

        ' Pollutant number or abbreviation, when chosen, sorts ahead of the county key. No branch
        ' here sorts by faclist.ordern.
        SQLString = SQLString + "Order by "
        If RadioButton13.Checked Then
            SQLString = SQLString + "emission.pol, "
        ElseIf RadioButton14.Checked Then
            SQLString = SQLString + "pollutant.polabbrev, "
            SQLString = SQLString + "emission.pol, "
        End If

        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year"

        If RadioButton17.Checked Or RadioButton16.Checked Then
            If RadioButton1.Checked Or RadioButton12.Checked Then
                SQLString = SQLString + ", pollist.ordern"
            Else
                SQLString = SQLString + ", pollutant.toxappen, pollutant.haps, "
                SQLString = SQLString + "pollutant.polabbrev"
            End If
        End If

        Return SQLString
    End Function

    ''' <summary>
    ''' Click rather than CheckedChanged is handled, so choosing this option again while it is
    ''' already selected still runs SelectPollutant.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton4.Click
        SelectPollutant()
    End Sub

    ''' <summary>
    ''' Checking CheckBox1 disables pollutant-first sorting (RadioButton13/14). If one of them was
    ''' selected, the selection moves to RadioButton17 so no disabled option stays checked.
    ''' CheckBox2, which governs the blanking in BuildProcessSQL, is usable only while CheckBox1 is
    ''' checked. Unchecking re-enables the sort options but does not restore the earlier choice.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            CheckBox2.Enabled = True
            If RadioButton13.Checked Or RadioButton14.Checked Then
                RadioButton17.Checked = True
            End If
            RadioButton13.Enabled = False
            RadioButton14.Enabled = False
        Else
            CheckBox2.Enabled = False
            RadioButton13.Enabled = True
            RadioButton14.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Choosing pollutant-first sorting forces RadioButton20 and disables RadioButton19.
    ''' RadioButton19 stays disabled until the RadioButton16, RadioButton17 or RadioButton7 handler
    ''' enables it again.
    ''' </summary>
    Private Sub RadioButton13_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton13.CheckedChanged
        If RadioButton13.Checked Then
            RadioButton20.Checked = True
            RadioButton19.Enabled = False
        End If
    End Sub

    Private Sub RadioButton14_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton14.CheckedChanged
        If RadioButton14.Checked Then
            RadioButton20.Checked = True
            RadioButton19.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' RadioButton7 enables GroupBox7 and both year combos, and makes RadioButton13/14 selectable
    ''' even if CheckBox1 had disabled them. RadioButton19 is re-enabled only when neither
    ''' pollutant-first option is selected, which keeps the rule their handlers set.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked Then
            GroupBox7.Enabled = True
            ComboBox5.Enabled = True
            ComboBox6.Enabled = True
            If (Not RadioButton13.Checked) And (Not RadioButton14.Checked) Then
                RadioButton19.Enabled = True
            End If
            RadioButton13.Enabled = True
            RadioButton14.Enabled = True
        Else
            GroupBox7.Enabled = False
            ComboBox5.Enabled = False
            ComboBox6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' RadioButton6 enables GroupBox5 and reapplies CheckBox1's restriction, which RadioButton7 may
    ''' have lifted by re-enabling RadioButton13/14.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked Then
            GroupBox5.Enabled = True
            If CheckBox1.Checked Then
                If RadioButton13.Checked Or RadioButton14.Checked Then
                    RadioButton17.Checked = True
                End If
                RadioButton13.Enabled = False
                RadioButton14.Enabled = False
            End If
        Else
            GroupBox5.Enabled = False
        End If
    End Sub

    Private Sub RadioButton17_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton17.CheckedChanged
        If RadioButton17.Checked Then
            RadioButton19.Enabled = True
        End If
    End Sub

    Private Sub RadioButton16_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton16.CheckedChanged
        If RadioButton16.Checked Then
            RadioButton19.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Choosing RadioButton5 reloads the year lists and enables CheckBox3; clearing it does nothing
    ''' here.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked Then
            PopulateAllYears()
            CheckBox3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 through PopulateYear. Only when that call returns False are its items copied
    ''' into ComboBox6 and into CheckedListBox1 as unchecked entries, with ComboBox6's first item
    ''' selected. Both targets are cleared first so repeated calls don't duplicate years; when True
    ''' is returned they keep their previous contents.
    ''' </summary>
    Sub PopulateAllYears()
        If Not PopulateYear(ComboBox5) Then
            ComboBox6.Items.Clear()
            CheckedListBox1.Items.Clear()
            For i As Integer = 0 To ComboBox5.Items.Count - 1
                ComboBox6.Items.Add(ComboBox5.Items(i))
                CheckedListBox1.Items.Add(ComboBox5.Items(i), False)
            Next
            If ComboBox6.Items.Count > 0 Then
                ComboBox6.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only while a facility list is in use. Any entry other than index 0 loads faclist from
    ''' the file of that name, and PopulateYear2 refreshes the years only when LoadFaclistTable
    ''' returns False. Index 0 clears the year list instead.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.TextChanged

        If RadioButton15.Checked Then
            If ComboBox1.SelectedIndex <> 0 Then

                ' The path joins the folder part of ProjectPath with ComboBox1's text; for example
                ' X:\dir\proj.mdb and list.xls give X:\dir\list.xls.
                If Not LoadFaclistTable(System.IO.Path.GetDirectoryName(ProjectPath) + "\" + ComboBox1.Text) Then
                    PopulateYear2()
                End If
            Else
                CheckedListBox1.Items.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks every year in CheckedListBox1; Button8 does the reverse. Both act on all items
    ''' regardless of their current state.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Returns the years for a SQL IN list. With RadioButton6, checked items are joined by
    ''' appending ", " after each and cutting the last two characters, giving "2018, 2019", or ""
    ''' when none is checked. With RadioButton7, the two combo years pass through SqlNumber, for
    ''' example "2020, 2018". Any other mode returns "".
    ''' </summary>
    Public Function GetYears() As String
        Dim value As Object
        Dim strYears As String = ""
        If RadioButton6.Checked Then
            For Each value In CheckedListBox1.CheckedItems
                strYears = strYears + value.ToString + ", "
            Next
            If strYears.Length > 0 Then strYears = strYears.Substring(0, strYears.Length - 2)
        ElseIf RadioButton7.Checked Then
            strYears = SqlNumber(ComboBox5.Text) + ", " + SqlNumber(ComboBox6.Text)
        End If
        Return strYears
    End Function

    ''' <summary>
    ''' Lists the facilities the report would cover. With a facility list, rows matching faclist on
    ''' the key and the facility name get Flag 'V'. Otherwise it lists all facilities in the chosen
    ''' years, narrowed to the one from TextBox3 under RadioButton18. Requiring the name match is
    ''' what lets Button9 report name mismatches as separate rows.
    ''' </summary>
    Public Function BuildCheckFacSQL() As String
        Dim SQLString As String

        If RadioButton15.Checked Then
            SQLString = "SELECT facility.facid AS [Facility ID], facility.fname AS [Facility Name], facility.co AS County, facility.ab AS [Air Basin], facility.dis as District, facility.Year, 'V' as Flag FROM FACILITY, FACLIST WHERE facility.FACID <> 0 and "
            SQLString = SQLString + "facility.facid = faclist.facid and "
            SQLString = SQLString + "facility.fname = faclist.fname and "
            SQLString = SQLString + "facility.co = faclist.co and "
            SQLString = SQLString + "facility.ab = faclist.ab and "
            SQLString = SQLString + "facility.dis = faclist.dis and "
            SQLString = SQLString + "facility.year = faclist.year"
            SQLString = SQLString + " AND facility.Year IN ("
            SQLString = SQLString + GetYears()
            SQLString = SQLString + ")"
        Else
            SQLString = "SELECT FACID AS [Facility ID], FNAME AS [Facility Name], CO AS County, AB AS [Air Basin], DIS as District, Year FROM FACILITY WHERE FACID <> 0"
            SQLString = SQLString + " AND Year IN ("
            SQLString = SQLString + GetYears()
            SQLString = SQLString + ")"
            If RadioButton18.Checked Then
                Dim selFac() As String = Split(TextBox3.Text, "|")
                SQLString = SQLString + " and facid = " + SqlNumber(selFac(0)) + " and "
                SQLString = SQLString + "co = " + SqlNumber(selFac(2)) + " and "
                SQLString = SQLString + "ab = '" + SqlText(selFac(3)) + "' and "
                SQLString = SQLString + "dis = '" + SqlText(selFac(4)) + "'"
            End If
        End If
        ' Columns are qualified with facility even in the single-table branch, where FACILITY is
        ' the only table. Descending years apply only in the two-year mode, as in
        ' BuildCompareTwoYearsSQL.
        SQLString = SQLString + " Order by "
        SQLString = SQLString + "facility.facid, "
        SQLString = SQLString + "facility.co, "
        SQLString = SQLString + "facility.ab, "
        SQLString = SQLString + "facility.dis, "
        SQLString = SQLString + "facility.year"
        If RadioButton7.Checked Then
            If Val(ComboBox5.Text) > Val(ComboBox6.Text) Then SQLString = SQLString + " desc"
        End If
        Return SQLString
    End Function

    ''' <summary>
    ''' First checks that facilities and years are chosen, then fills a DataTable from
    ''' BuildCheckFacSQL. With a facility list it appends rows flagged 'N' and 'M' from two further
    ''' queries, then shows the whole table in a modal DisplayForm.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        Dim myForm = New DisplayForm()
        Dim sqlString As String = ""
        Dim myTable As New DataTable
        Dim myReader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim myConnection As System.Data.OleDb.OleDbConnection

        Dim bindingsource1 As New BindingSource

        If Not FacilitySelected() Then
            MsgBox("Please select facilities for the emission report.")
            Exit Sub
        Else
            ' The year check looks at CheckedListBox1's checked items.
            If CheckedListBox1.CheckedIndices.Count = 0 Then
                MsgBox("Please select year(s) for the emission report.")
                Exit Sub
            End If
            ' CDatabase is opened with the Jet 4.0 OLE DB provider. The Finally block closes the
            ' reader and the connection even when a query throws.
            myConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + CDatabase)
            myConnection.Open()
            Try

            sqlString = BuildCheckFacSQL()
            Dim dataAdp As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(sqlString, myConnection)
            ' Fill defines myTable's columns from this query: Facility ID, Facility Name, County,
            ' Air Basin, District, Year, plus Flag when a facility list is used. The rows appended
            ' below set these by position 0 to 6, so all three queries must keep the same column
            ' order.
            dataAdp.Fill(myTable)

            If RadioButton15.Checked Then
                sqlString = ""
                ' 'N' rows are faclist entries whose key matches a facility in the chosen years
                ' but whose name differs. The values come from faclist, so the grid shows the
                ' list's name, not the database's.
                sqlString = "SELECT faclist.facid, faclist.fname, faclist.co, faclist.ab, faclist.dis, faclist.year, 'N' as Flag FROM FACILITY, FACLIST WHERE faclist.FACID <> 0 and "
                sqlString = sqlString + "facility.facid = faclist.facid and "
                sqlString = sqlString + "facility.fname <> faclist.fname and "
                sqlString = sqlString + "facility.co = faclist.co and "
                sqlString = sqlString + "facility.ab = faclist.ab and "
                sqlString = sqlString + "facility.dis = faclist.dis and "
                sqlString = sqlString + "facility.year = faclist.year"
                sqlString = sqlString + " AND facility.Year IN ("
                sqlString = sqlString + GetYears()
                sqlString = sqlString + ")"

                myCommand = New System.Data.OleDb.OleDbCommand
                myCommand.CommandText = sqlString
                myCommand.Connection = myConnection
                myReader = myCommand.ExecuteReader()
                Dim Rowcount As Integer = 0
                Dim Rowcount2 As Integer
                Dim newRow As DataRow
                While myReader.Read()
                    newRow = myTable.NewRow()
                    newRow.Item(0) = myReader("FACID").ToString
                    newRow.Item(1) = myReader("FNAME").ToString
                    newRow.Item(2) = myReader("CO").ToString
                    newRow.Item(3) = myReader("AB").ToString
                    newRow.Item(4) = myReader("DIS").ToString
                    newRow.Item(5) = myReader("YEAR").ToString
                    newRow.Item(6) = myReader("FLAG").ToString
                    myTable.Rows.Add(newRow)
                    Rowcount = Rowcount + 1
                End While
                ' Each warning appears only when at least one row of that kind was found.
                If Rowcount > 0 Then
                    MsgBox("There are " & Rowcount & " record(s) in the selected facility list with different facility name(s) other than the facility name(s) in the database. These records are marked as 'N' in the Flag column.", , "Emission Report")
                End If
                ' The reader has to be closed before myCommand runs again, because an OLE DB
                ' connection keeps one open data reader at a time.
                myReader.Close()

                'Check which record exist in the facility list but do not exist in the database

                sqlString = ""
                ' 'M' rows are faclist entries in the chosen years that have no facility with the
                ' same key. SELECT * returns faclist's own columns plus Flag, read by name below,
                ' so faclist needs FACID, FNAME, CO, AB, DIS and YEAR columns. The unqualified
                ' Year in the outer filter refers to faclist.
                sqlString = "SELECT *, 'M' as Flag FROM FACLIST WHERE (FACID <> 0) and "
                sqlString = sqlString + "(NOT EXISTS (SELECT facility.facid, facility.co, facility.ab, facility.dis, facility.year FROM FACILITY WHERE faclist.FACID <> 0 and "
                sqlString = sqlString + "facility.facid = faclist.facid and "
                sqlString = sqlString + "facility.co = faclist.co and "
                sqlString = sqlString + "facility.ab = faclist.ab and "
                sqlString = sqlString + "facility.dis = faclist.dis and "
                sqlString = sqlString + "facility.year = faclist.year))"
                sqlString = sqlString + " AND Year IN ("
                sqlString = sqlString + GetYears()
                sqlString = sqlString + ")"
                myCommand.CommandText = sqlString
                myReader = myCommand.ExecuteReader()
                Rowcount2 = 0
                While myReader.Read()
                    newRow = myTable.NewRow()
                    newRow.Item(0) = myReader("FACID").ToString
                    newRow.Item(1) = myReader("FNAME").ToString
                    newRow.Item(2) = myReader("CO").ToString
                    newRow.Item(3) = myReader("AB").ToString
                    newRow.Item(4) = myReader("DIS").ToString
                    newRow.Item(5) = myReader("YEAR").ToString
                    newRow.Item(6) = myReader("FLAG").ToString
                    myTable.Rows.Add(newRow)
                    Rowcount2 = Rowcount2 + 1
                End While
                If Rowcount2 > 0 Then
                    MsgBox("There are " & Rowcount2 & " record(s) in the selected facility list that do not exist in the project database. These records are marked as 'M' in the Flag column.", , "Emission Report")
                End If
            End If

            ' The grid binds to the in-memory table through a BindingSource, so the form still
            ' works after the connection is closed.
            bindingsource1.DataSource = myTable
            myForm.DataGridView1.DataSource = bindingsource1
            myConnection.Close()
            Finally
                If myReader IsNot Nothing Then myReader.Close()
                myConnection.Close()
            End Try
            ' ShowDialog runs after the Try block, so the form opens only when none of the queries
            ' threw.
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Turns user text into a numeric SQL literal. Val reads the leading number and ignores the
    ''' rest, so "2019" gives "2019", "12abc" gives "12" and "" gives "0". InvariantCulture keeps a
    ''' period as the decimal separator, so "3.5" stays "3.5" under any locale.
    ''' </summary>
    Private Function SqlNumber(ByVal text As String) As String
        Return Val(text).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Escapes text for a single-quoted SQL literal by doubling each apostrophe, so A'B becomes
    ''' A''B. Callers add the surrounding quotes themselves.
    ''' </summary>
    Private Function SqlText(ByVal text As String) As String
        Return Replace(text, "'", "''")
    End Function
End Class
