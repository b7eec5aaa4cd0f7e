' Module-wide helpers for the inventory screens, built around shared globals: the project file and
' its list strings (ProjectPath, CDatabase, UDDatabase, CReports and the like), the utility-tables
' database path CCEIDARSUtilityTables, and the tab list OpenedTabs. CreateListFile turns the
' project globals into HARPEIDzlist.txt. WinZipSub hands that file to the archiver,
' ChkIfFileExistsInProject searches it, and WriteProjectforZip saves the same globals into the
' project INI. Most database members open one Jet connection per call, run one parameterized query
' and return a caption, a name or a number, with fallbacks for empty or failed input. The
' Update…Records subs rebuild GEOID keys over the live tables or the Temp copies that
' ClearTempTables empties, and for facilities, receptors and stacks they also convert the user
' coordinates to WGS84. The remaining members format fixed-width report text, test points against
' polygons, and help bound forms write, delete and accept rows under Mono.
Imports System.Data.OleDb
Imports NPlot
Imports System.IO
Imports Microsoft.Win32
Imports System.Xml

''' <summary>
''' A standard module, so every member is reachable unqualified from the whole project. The globals
''' it reads must be set before its members run; for example, CreateListFile needs ProjectPath,
''' CDatabase and UDDatabase already filled in.
''' </summary>
Module GlobalFunctions


    ''' <summary>
    ''' A plain 2D vector for CrossProduct, ScalarProduct and VectorLength. Structures are value
    ''' types, so each call receives its own copy.
    ''' </summary>
    Public Structure Vector
        Dim x As Double
        Dim Y As Double
    End Structure
    ''' <summary>
    ''' Has the same two fields as Vector, but it is a separate type, so a Point cannot be passed
    ''' where a Vector is expected.
    ''' </summary>
    Public Structure Point
        Dim x As Double
        Dim Y As Double
    End Structure

    Public m_NumPoints() As Integer
    Public m_Points() As POINTAPI

    ''' <summary>
    ''' An integer-coordinate vertex for PointInPolygon. VB.NET Long is 64-bit, and the coordinates
    ''' widen to Single when PointInPolygon hands them to GetAngle.
    ''' </summary>
    Public Structure POINTAPI
        Public X As Long
        Public Y As Long
    End Structure

    ''' <summary>
    ''' Asks the system for its connection state through InternetGetConnectedState. The flags
    ''' returned in dwFlags are discarded, and the nonzero or zero result becomes True or False.
    ''' </summary>
    Public Function IsConnectedToInternet() As Boolean
        Dim dwFlags As Integer

        IsConnectedToInternet = InternetGetConnectedState(dwFlags, 0)

    End Function

    ''' <summary>
    ''' Returns an Object holding the arcsine in radians, computed as atan(x / sqrt(1 - x²)). The
    ''' two ends of the range are handled separately because the divisor is zero there. For example,
    ''' x = 0.5 gives atan(0.5 / 0.866) = atan(0.577), about 0.5236, which is PI/6.
    ''' </summary>
    Public Function arcsin(ByVal x As Double)
        ' Outside [-1, 1] the square-root argument would be negative, so the value is shown in a
        ' message box and 0 is returned.
        If x > 1 Or x < -1 Then
            MsgBox("Error: arcsin of " & x)
            arcsin = 0
        ElseIf x = 1 Then
            arcsin = System.Math.PI / 2
        ElseIf x = -1 Then


            arcsin = -System.Math.PI / 2
        Else
            arcsin = System.Math.Atan(x / System.Math.Sqrt(-x * x + 1))

        End If

    End Function
    '----------------------------------------------------------------------------
    ' These are for determining whether point is inside the specified polygon
    Public Function CrossProduct(ByVal a As Vector, ByVal B As Vector) As Double
        ' The z component of the 2D cross product. It is positive when B turns counterclockwise
        ' from a; for example, a = (1,0) and B = (0,1) give 1·1 - 0·0 = 1.
        CrossProduct = a.x * B.Y - a.Y * B.x
    End Function

    ''' <summary>
    ''' The dot product, equal to |a|·|B|·cos of the angle between them. It is zero for
    ''' perpendicular vectors, e.g. (1,0)·(0,1) = 0.
    ''' </summary>
    Public Function ScalarProduct(ByVal a As Vector, ByVal B As Vector) As Double
        ScalarProduct = a.x * B.x + a.Y * B.Y
    End Function

    ''' <summary>
    ''' The Euclidean length, returned as an Object because no type is declared; for example, (3,4)
    ''' gives 5.
    ''' </summary>
    Public Function VectorLength(ByVal a As Vector)
        VectorLength = System.Math.Sqrt(a.x * a.x + a.Y * a.Y)
    End Function

    ''' <summary>
    ''' A winding-angle test that sums the signed angles subtended at (X, Y) by each polygon edge.
    ''' For an inside point the sum is about ±2·PI; outside, the angles cancel to about 0. Any sum
    ''' larger than 0.000001 in magnitude counts as inside. The array must hold num_polygon_points +
    ''' 1 entries (indexes 0 through num_polygon_points), because the closing edge runs from
    ''' polygon_points(num_polygon_points) back to polygon_points(0).
    ''' </summary>
    Public Function PointInPolygon(ByVal X As Single, ByVal Y As Single, ByVal num_polygon_points As Integer, ByVal polygon_points() As POINTAPI) As Boolean

        ' Get the angle between the point and the
        ' first and last vertices.

        Dim i As Integer
        Dim max_point As Integer
        Dim total_angle As Single

        max_point = num_polygon_points
        ' The closing edge is added first: from the last vertex, through the test point, to vertex
        ' 0. The test point is the middle argument, so the angle is measured at it.
        total_angle = GetAngle( _
            polygon_points(max_point).X, polygon_points(max_point).Y, _
            X, Y, _
            polygon_points(0).X, polygon_points(0).Y)

        ' Add the angles from the point
        ' to each other pair of vertices.
        For i = 0 To max_point - 1
            ' Adds the angle for the edge from vertex i to vertex i+1. With num_polygon_points =
            ' 3, the loop adds edges 0-1, 1-2 and 2-3, and the closing edge above already joined 3
            ' to 0, so four vertices take part.
            total_angle = total_angle + _
                GetAngle(polygon_points(i).X, polygon_points(i).Y, _
                    X, Y, _
                    polygon_points(i + 1).X, polygon_points(i + 1).Y)
        Next i

        'The total angle should be 2 * PI or -2 * PI if
        'the point is in the polygon and close to zero
        'if the point is outside the polygon.
        PointInPolygon = (Math.Abs(total_angle) > 0.000001)
    End Function

    ' Return the angle ABC.
    ' Return a value between PI and -PI.
    ' Note that the value may be using
    ' the opposite convention from your
    ' alculations.

    Public Function ATan2(ByVal opp As Single, ByVal adj As Single) As Single
        ' Builds a four-quadrant angle from a one-quadrant Atan. It first takes the reference
        ' angle in [0, PI/2], then reflects it by the signs of adj and opp. Example: opp = 1, adj
        ' = -1 gives |atan(-1)| = PI/4; adj < 0 turns that into PI - PI/4 = 3·PI/4, and it stays
        ' positive because opp is not negative.
        Dim theta As Single

        ' A near-zero adj would make opp/adj explode, so anything within 0.0001 of zero is treated
        ' as a right angle. The sign steps below still apply to it, giving -PI/2 for a negative
        ' opp.
        If Math.Abs(adj) < 0.0001 Then
            theta = Math.PI / 2
        Else
            theta = Math.Abs(Math.Atan(opp / adj))
        End If

        ' Applied in this order, the two reflections cover all quadrants; for example, opp = -1,
        ' adj = -1 gives PI/4, then 3·PI/4, then -3·PI/4.
        If adj < 0 Then theta = Math.PI - theta
        If opp < 0 Then theta = -theta
        ATan2 = theta
    End Function

    ''' <summary>
    ''' Works on the vectors from B to A and from B to C, so the result is twice the signed area of
    ''' triangle ABC, and its sign gives the turn direction at B. Example: A = (1,0), B = (0,0), C =
    ''' (0,1) gives 1·1 - 0·0 = 1.
    ''' </summary>
    Public Function CrossProductLength(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal Cx As Single, ByVal Cy As Single) As Single
        ' Get the vectors B-A and C-A.
        Dim BAx As Single = Ax - Bx
        Dim BAy As Single = Ay - By
        Dim CAx As Single = Cx - Bx
        Dim CAy As Single = Cy - By

        ' Calculate the Z coordinate of the cross product.
        CrossProductLength = BAx * CAy - BAy * CAx
    End Function

    ''' <summary>
    ''' The dot product of the same two vectors from B, i.e. |BA|·|BC|·cos of the angle at B.
    ''' GetAngle pairs it with CrossProductLength to get the cosine and sine parts of one angle; the
    ''' same example points give 0.
    ''' </summary>
    Private Function DotProduct(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal Cx As Single, ByVal Cy As Single) As Single
        ' Get the vectors B-A and C-A.
        Dim BAx As Single = Ax - Bx
        Dim BAy As Single = Ay - By
        Dim CAx As Single = Cx - Bx
        Dim CAy As Single = Cy - By

        ' Calculate the dot product.
        DotProduct = BAx * CAx + BAy * CAy
    End Function
    ''' <summary>
    ''' Returns the signed angle ABC at vertex B, in (-PI, PI]. With A = (1,0), B = (0,0), C =
    ''' (0,1), the cross product is 1 and the dot product 0, so the result is PI/2; swapping A and C
    ''' gives -PI/2. PointInPolygon passes the test point as B.
    ''' </summary>
    Public Function GetAngle(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal Cx As Single, ByVal Cy As Single) As Single
        ' Get the dot product.
        Dim dot_product As Single
        dot_product = DotProduct(Ax, Ay, Bx, By, Cx, Cy)

        ' Get the cross product.
        Dim cross_product As Single
        cross_product = CrossProductLength(Ax, Ay, Bx, By, Cx, Cy)

        ' Calculate the angle.
        GetAngle = ATan2(cross_product, dot_product)
    End Function
    '----------------------------------------------------------------------------

    'This module has a small module that creates a file and every time HARP is accessed
    'The date and time is written to this file for users to monitor the data.  This 
    'allows more than one person to access HARPEID and keep tabs on the database

    Public Sub UserLogFile(ByVal opt As Integer)
        ' Each call appends one line to UserAccessLog.txt in AppFiles and creates the file if
        ' needed. opt 1 records an access and opt 2 a change of UserID; any other value opens and
        ' closes the file without writing.
        Dim Current As Date = Date.Now
        ' True opens the file in append mode, so earlier entries stay until ClearUserLogFile
        ' truncates it.
        Dim swFile As New StreamWriter(AppFilesPath() & "\UserAccessLog.txt", True)
        Select Case opt
            Case 1
                swFile.WriteLine("Last accessed on " & Current)
            Case 2
                swFile.WriteLine("User ID set to " & UserID & " on " & Current)
        End Select
        ' The file is closed within the same call, so the next call can reopen it.
        swFile.Close()
    End Sub

    Public Sub ClearUserLogFile()
        ' Opening with append False truncates the file to zero length, and nothing is written.
        Dim swFile As New StreamWriter(AppFilesPath() & "\UserAccessLog.txt", False)
        swFile.Close()
    End Sub


    ''' <summary>
    ''' Reports whether any path in HARPEIDzlist.txt has the same file name as Filename, ignoring
    ''' directories; for example, D:\a\rep.txt matches a listed E:\b\rep.txt. The list is whatever
    ''' CreateListFile last wrote, so the answer reflects that moment. A missing list file raises an
    ''' exception from the StreamReader constructor.
    ''' </summary>
    Public Function ChkIfFileExistsInProject(ByVal Filename As String) As Boolean

        Dim ofdOpenDialog As New OpenFileDialog

        Dim srReadLine As New StreamReader(AppFilesPath() & "\HARPEIDzlist.txt")
        Dim str As String


        Do
            ' At end of file ReadLine returns Nothing, GetFileName passes it through, and the Loop
            ' Until test ends the scan.
            str = Path.GetFileName(srReadLine.ReadLine)
            If str = Path.GetFileName(Filename) Then
                ChkIfFileExistsInProject = True
                ' The reader is closed before the early exit, so the list file is not left open
                ' for CreateListFile's next rewrite.
                srReadLine.Close()
                Exit Function
            End If

        Loop Until str Is Nothing
        srReadLine.Close()
        ChkIfFileExistsInProject = False
    End Function
    ''' <summary>
    ''' True when Filename sits directly in the project file's folder. The path is rebuilt from that
    ''' folder and Filename's own name, and the two strings are compared. Example: with ProjectPath
    ''' D:\p\x.ini, D:\p\r.txt gives True and D:\p\sub\r.txt gives False.
    ''' </summary>
    Public Function ChckIfFileSavedtoProjectDirectory(ByVal Filename As String) As Boolean
        If Path.Combine(Path.GetDirectoryName(ProjectPath), Path.GetFileName(Filename)) = Filename Then
            ChckIfFileSavedtoProjectDirectory = True
        Else
            ChckIfFileSavedtoProjectDirectory = False
        End If
    End Function
    Public Function AppFilesPath() As String
        ' Goes two folders above the startup folder and appends AppFiles; for example, a startup
        ' folder of C:\App\bin\Release yields C:\App\AppFiles. GetFullPath collapses the two ".."
        ' steps.
        Return Path.GetFullPath(Application.StartupPath & "\..\..") & "\" & "AppFiles"
    End Function

    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        ' FileInfo.Exists is False for a missing file or a directory, and for a path it cannot
        ' check, instead of throwing.
        Return New FileInfo(FileFullPath).Exists
    End Function
    '--------------------------------------------------------------------------------------------------------------------------------
    'This SUb is for the key chcek event for the Save Project As dialog box.  You can't type invalid characters when saving a project.

    Public Sub chkAsciiKeys(ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Meant to be called from a KeyPress handler. It sets e.Handled for the double quote, ?,
        ' *, \, /, :, <, >, | and the space key, which keeps that character out of the box, and
        ' then explains the rule in a message box. Every other key, Backspace included, passes
        ' untouched.
        Dim Invalid As Boolean = False

        Select Case e.KeyChar
            Case """"
                e.Handled = True
                Invalid = True
            Case "?"
                e.Handled = True
                Invalid = True
            Case "*"
                e.Handled = True
                Invalid = True
            Case "\"
                e.Handled = True
                Invalid = True
            Case "/"
                e.Handled = True
                Invalid = True
            Case ":"
                e.Handled = True
                Invalid = True
            Case "<"
                e.Handled = True
                Invalid = True
            Case ">"
                e.Handled = True
                Invalid = True
            Case "|"
                e.Handled = True
                Invalid = True
            Case " "
                e.Handled = True
                Invalid = True
        End Select

        ' The warning appears once for each blocked key press, after the key has been suppressed.
        If Invalid Then
            MessageBox.Show("A file name cannot contain any of the following characters:" _
                            & vbCr & vbCr & "\ / : * + < > | # ?" & vbCr & vbCr & _
                            "Spaces in a file name are also not allowed.", "Invalid Character", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the list file and the project INI. Then, if the archiver executable at ZipFilePath
    ''' exists and zip_it is True, it runs the archiver to add every listed file to the zip archive
    ''' named by target. Both writes happen before the archiver starts, since it reads the list file
    ''' and packs the project file as they are on disk.
    ''' </summary>
    Public Sub WinZipSub(ByVal source As String, ByVal target As String, ByVal zip_it As Boolean)
        Dim zipFileName As String

        CreateListFile()
        WriteProjectforZip()

        ' Shell gets ZipFilePath without its extension, e.g. C:\Tools\7z.exe becomes C:\Tools\7z,
        ' while the existence check below tests the full name.
        zipFileName = Path.GetDirectoryName(ZipFilePath) & "\" & Path.GetFileNameWithoutExtension(ZipFilePath)

        ' When the archiver is missing nothing is zipped, but the list file and the project INI
        ' have already been rewritten above.
        If FileExists(ZipFilePath) Then

            ' With zip_it False, only the side effects of the two writes above remain.
            If zip_it Then
                ' Zip the files.
                Cursor.Current = Cursors.WaitCursor
                ' The archiver gets the add command, zip format, target and the quoted list file.
                ' Shell with Wait False returns as soon as the process starts.
                ' 7-Zip is a native program: under Mono the list file's own path must reach it with "/".
                Shell(zipFileName & " a -tzip " & target & " @" & """" & (AppFilesPath() & "\HARPEIDzlist.txt").Replace("\", Path.DirectorySeparatorChar) & """", _
                    vbHide, False)
                Cursor.Current = Cursors.Default
                MsgBox("Finished.  Your project has been zipped to " & target & ".", MsgBoxStyle.Information, "HARP")

            End If
        Else
            MsgBox("7-zip does not appear to be installed.  You will need to install 7-zip in order to use this feature.  If 7-zip is installed on your system, you will need to adjust the program file path under Tools\Settings.", MsgBoxStyle.Information, "7-Zip not detected")
        End If
    End Sub

    ''' <summary>
    ''' Writes the current project settings into the INI file at ProjectPath, one INIWrite call per
    ''' key, grouped by section. The sections cover the inventory database and its lists, the
    ''' user-defined database, the facility, areawide and receptor filters, the scheme file, and the
    ''' three default-value sets. The values come from module-wide globals, so this must run after
    ''' those are loaded or edited.
    ''' </summary>
    Public Sub WriteProjectforZip()

        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "INIVersion", ProjectINIVersion)

        ' Only the database's file name is stored, so the saved project names it relative to its
        ' own folder. CreateListFile resolves such bare names against the project directory when
        ' it builds the list for the archive.
        Dim CubePath As String = Path.GetFileName(CDatabase)
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Database", CubePath)
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Queries", CQueries)
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Reports", CReports)
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Lists", CLists)
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "Outputs", COutputs)
        INIWrite(ProjectPath, "EMISSION INVENTORY DATABASE", "LastUserID", UserID)

        ' The user-defined database is reduced to a bare file name in the same way, for the same
        ' reason.
        Dim udppath As String = Path.GetFileName(UDDatabase)
        INIWrite(ProjectPath, "USER DEFINED DATABASE", "Database", udppath)

        ' The facility filter: on/off flags paired with their values for year, the CEIDARS option,
        ' and county, air basin and district.
        INIWrite(ProjectPath, "FACILITY", "FilterON", fFilterON)
        INIWrite(ProjectPath, "FACILITY", "YearON", fYearON)
        INIWrite(ProjectPath, "FACILITY", "Year", fYear)
        INIWrite(ProjectPath, "FACILITY", "CEIDARSON", fCEIDARSON)
        INIWrite(ProjectPath, "FACILITY", "CEIDARSOPT", fCEIDARSOPT)
        INIWrite(ProjectPath, "FACILITY", "COABDISON", fCOABDISON)
        INIWrite(ProjectPath, "FACILITY", "CO", fCO)
        INIWrite(ProjectPath, "FACILITY", "COON", fCOON)
        INIWrite(ProjectPath, "FACILITY", "AB", fAB)
        INIWrite(ProjectPath, "FACILITY", "ABON", fABON)
        INIWrite(ProjectPath, "FACILITY", "DIS", fDIS)
        INIWrite(ProjectPath, "FACILITY", "DISON", fDISON)

        ' The areawide filter uses the same key names as the facility filter, apart from the
        ' CEIDARS keys it does not write.
        INIWrite(ProjectPath, "AREAWIDE", "FilterON", aFilterON)
        INIWrite(ProjectPath, "AREAWIDE", "YearON", aYearON)
        INIWrite(ProjectPath, "AREAWIDE", "Year", aYear)
        INIWrite(ProjectPath, "AREAWIDE", "COABDISON", aCOABDISON)
        INIWrite(ProjectPath, "AREAWIDE", "CO", aCO)
        INIWrite(ProjectPath, "AREAWIDE", "COON", aCOON)
        INIWrite(ProjectPath, "AREAWIDE", "AB", aAB)
        INIWrite(ProjectPath, "AREAWIDE", "ABON", aABON)
        INIWrite(ProjectPath, "AREAWIDE", "DIS", aDIS)
        INIWrite(ProjectPath, "AREAWIDE", "DISON", aDISON)


        ' The receptor filter has no year keys; only the county, air basin and district pairs
        ' follow FilterON.
        INIWrite(ProjectPath, "RECEPTOR", "FilterON", rFilterON)

        INIWrite(ProjectPath, "RECEPTOR", "COABDISON", rCOABDISON)
        INIWrite(ProjectPath, "RECEPTOR", "CO", rCO)
        INIWrite(ProjectPath, "RECEPTOR", "COON", rCOON)
        INIWrite(ProjectPath, "RECEPTOR", "AB", rAB)
        INIWrite(ProjectPath, "RECEPTOR", "ABON", rABON)
        INIWrite(ProjectPath, "RECEPTOR", "DIS", rDIS)
        INIWrite(ProjectPath, "RECEPTOR", "DISON", rDISON)

        ' The scheme key is cleared on every save, so any earlier value in the file is dropped.
        INIWrite(ProjectPath, "SCHEME", "File", "")

        ' The default-value sets follow: facility in FACDV, areawide in AREADV, receptor in RECDV.
        INIWrite(ProjectPath, "FACDV", "DVENABLED", fdeEnabledDV)
        INIWrite(ProjectPath, "FACDV", "DVCEIDARSOPT", fdeDVCEIDARS)
        INIWrite(ProjectPath, "FACDV", "DVYear", fdeDVYEAR)

        INIWrite(ProjectPath, "FACDV", "DVCO", fdeDVCO)
        INIWrite(ProjectPath, "FACDV", "DVAB", fdeDVAB)
        INIWrite(ProjectPath, "FACDV", "DVDIS", fdeDVDIS)

        INIWrite(ProjectPath, "AREADV", "DVENABLED", fdeEnabledDV)
        INIWrite(ProjectPath, "AREADV", "DVYEAR", adeDVYEAR)
        INIWrite(ProjectPath, "AREADV", "DVCO", adeDVCO)
        INIWrite(ProjectPath, "AREADV", "DVAB", adeDVAB)
        INIWrite(ProjectPath, "AREADV", "DVDIS", adeDVDIS)

        INIWrite(ProjectPath, "RECDV", "DVENABLED", rdeEnabledDV)
        INIWrite(ProjectPath, "RECDV", "DVGROUP", rdeDVGroup)
        INIWrite(ProjectPath, "RECDV", "DVCO", rdeDVCO)
        INIWrite(ProjectPath, "RECDV", "DVAB", rdeDVAB)
        INIWrite(ProjectPath, "RECDV", "DVDIS", rdeDVDIS)
    End Sub
    ''' <summary>
    ''' Starts the validator executable found in CEIDARSVTool one folder above the startup folder,
    ''' without waiting for it to exit. If the file is missing, a message box says so instead.
    ''' </summary>
    Public Sub OpenCEIDARSTransValidator()

        Dim ttool As String = Path.GetFullPath(Application.StartupPath & "\..\CEIDARSVTool\CEIDARSVTool.exe")

        If FileExists(ttool) Then
            ' NormalFocus opens the tool's window normally and gives it the focus.
            Shell(ttool, AppWinStyle.NormalFocus, False)

        Else
            MsgBox("CEIDARSVTool.exe appears to be missing from the program directory.", MsgBoxStyle.Information, "CEIDARSVTool not detected")
        End If


    End Sub

    ''' <summary>
    ''' Rewrites HARPEIDzlist.txt first, then starts GeoTranslator.exe from the folder one level
    ''' above the startup folder, without waiting for it to exit.
    ''' </summary>
    Public Sub OpenGeoTrans()

        CreateListFile()

        Dim geot As String = Path.GetFullPath(Application.StartupPath & "\..\GeoTranslator\GeoTranslator.exe")

        ' When the executable is missing, the list file has still been rewritten.
        If FileExists(geot) Then
            Shell(geot, AppWinStyle.NormalFocus, False)
        Else
            MsgBox("GeoTranslator.exe appears to be missing from the program directory.", MsgBoxStyle.Information, "GeoTranslator not detected")
        End If


    End Sub

    ''' <summary>
    ''' Overwrites HARPEIDzlist.txt in AppFiles with one full path per line: the project file, the
    ''' inventory database, the user-defined database, then every comma-separated entry of CReports,
    ''' CLists, COutputs and CQueries. The archiver packs this list and ChkIfFileExistsInProject
    ''' searches it, so any file that must travel with the project has to be reached from here.
    ''' </summary>
    Public Sub CreateListFile()

        ' The StreamWriter constructor without an append flag truncates the old list.
        Dim swList As New IO.StreamWriter(AppFilesPath() & "\HARPEIDzlist.txt")
        Dim delim() As String
        Dim numtabs As Integer = 0

        ' The project file is always the first line, ahead of the databases and lists.
        swList.WriteLine(ProjectPath)
        ' A database stored as a bare file name (no directory part) is taken to sit beside the
        ' project file, so the project folder is prefixed; a full path is written as given.
        ' Example: ProjectPath D:\p\x.ini with CDatabase inv.mdb gives D:\p\inv.mdb.
        If Path.GetDirectoryName(CDatabase) = "" Then
            Dim lastChar = Right(ProjectPath, CInt("1"))
            Dim pathonly As String = Path.GetDirectoryName(ProjectPath)
            ' If ProjectPath itself ends in a separator, one character is cut from the directory
            ' before the name is appended.
            If lastChar = "\" Or lastChar = "/" Then
                pathonly = Left(pathonly, Len(pathonly) - 1)
            End If

            swList.WriteLine(pathonly & "\" & CDatabase)
        Else
            swList.WriteLine(CDatabase)
        End If
        ' The same bare-name rule applies to the user-defined database.
        If Path.GetDirectoryName(UDDatabase) = "" Then
            Dim lastChar = Right(ProjectPath, CInt("1"))
            Dim pathonly As String = Path.GetDirectoryName(ProjectPath)
            If lastChar = "\" Or lastChar = "/" Then
                pathonly = Left(pathonly, Len(pathonly) - 1)
            End If

            swList.WriteLine(pathonly & "\" & UDDatabase)
        Else
            swList.WriteLine(UDDatabase)
        End If
        numtabs = 0
        ReDim delim(0)
        ' Split of an empty list string returns one empty element, so delim(0) = "" marks an empty
        ' list and nothing is written for it.
        delim = Split(CReports, ",")
        If delim(0) <> "" Then
            ' numtabs walks the same positions as the For Each, so delim(numtabs) is the current
            ' entry, joined to the project folder. For example, "a.rpt,b.rpt" writes D:\p\a.rpt
            ' and D:\p\b.rpt.
            For Each var In delim
                swList.WriteLine(Path.GetDirectoryName(ProjectPath) & "\" & delim(numtabs))

                numtabs += 1
            Next
        End If
        numtabs = 0
        ReDim delim(0)
        ' The list files use the same empty check and the same project-folder prefix.
        delim = Split(CLists, ",")
        If delim(0) <> "" Then
            For Each var In delim
                swList.WriteLine(Path.GetDirectoryName(ProjectPath) & "\" & delim(numtabs))

                numtabs += 1
            Next
        End If
        numtabs = 0
        ReDim delim(0)
        ' The output files use the same pattern.
        delim = Split(COutputs, ",")
        If delim(0) <> "" Then
            For Each var In delim
                swList.WriteLine(Path.GetDirectoryName(ProjectPath) & "\" & delim(numtabs))

                numtabs += 1
            Next
        End If
        numtabs = 0
        ReDim delim(0)
        ' The query files use the same pattern and come last in the list.
        delim = Split(CQueries, ",")
        If delim(0) <> "" Then
            For Each var In delim
                swList.WriteLine(Path.GetDirectoryName(ProjectPath) & "\" & delim(numtabs))

                numtabs += 1
            Next
        End If
        ' The writer is closed before the separator pass re-reads the file, so that pass sees
        ' every line that was written.
        swList.Close()
        ' The paths are listed with this system's separator, as the file dialogs give the paths the
        ' duplicate checks compare with them, and as 7-Zip (a native program under Mono) reads them.
        File.WriteAllText(AppFilesPath() & "\HARPEIDzlist.txt", File.ReadAllText(AppFilesPath() & "\HARPEIDzlist.txt").Replace("\", Path.DirectorySeparatorChar))
    End Sub

    ''' <summary>
    ''' OpenedTabs is a "/"-separated list of tab names kept in tab order for printing; no file
    ''' name or fixed title contains "/". Split of an empty string gives one empty element, which is
    ''' why delim(0) = "" marks an empty list.
    ''' </summary>
    Public Sub UpdateTabList(ByVal Type As String, ByVal TabName As String)

        ' count indexes delim in step with the For Each loops of CHANGE and DELETE.
        Dim count As Integer = 0
        Dim delim() As String
        'below is for the summary reports to make sure that the order is kept when printing reports.
        delim = Split(OpenedTabs, "/")

        ' ADD appends, CHANGE renames by the selected tab's index, DELETE removes by name, and
        ' DELETEALL empties the list. Any other Type leaves OpenedTabs unchanged.
        Select Case Type

            Case "ADD"
                ' An empty list starts with the name alone, so no leading "/" is written: from "",
                ' ADD "A" gives "A", and a following ADD "B" gives "A/B".
                If delim(0) = "" Then
                    OpenedTabs = TabName
                Else
                    OpenedTabs = OpenedTabs & "/" & TabName
                End If

            Case "CHANGE"
                ' The selected tab index must equal the entry's position in OpenedTabs, so entries
                ' have to be kept in tab order. An index past the last entry raises an exception.
                ' Example: "A/B/C" with tab 1 selected and TabName "X" becomes "A/X/C".
                delim(GlobalForms.FMain.TabControl1.SelectedIndex) = TabName
                ' The list is rebuilt from delim, with "/" added only after the first entry.
                OpenedTabs = ""

                For Each var In delim
                    If OpenedTabs = "" Then
                        OpenedTabs = delim(count)
                    Else
                        OpenedTabs = OpenedTabs & "/" & delim(count)
                    End If

                    count += 1
                Next
            Case "DELETE"
                OpenedTabs = ""
                For Each var In delim
                    ' Every entry equal to TabName is dropped, not only the first: "A/B/A" minus
                    ' "A" gives "B".
                    If delim(count) = TabName Then
                    Else
                        If OpenedTabs = "" Then
                            OpenedTabs = delim(count)
                        Else
                            OpenedTabs = OpenedTabs & "/" & delim(count)
                        End If
                    End If
                    count += 1
                Next
            Case "DELETEALL"
                OpenedTabs = ""
        End Select
    End Sub

    ''' <summary>
    ''' Sends a synchronous HTTP GET to the geocoding service and returns the latitude text from its
    ''' XML reply. The base URL is read from the GEOCODE section of STARTUP.INI, with a built-in
    ''' default, and the application ID, street, city and state are added as query parameters.
    ''' </summary>
    Public Function gCodeLat(ByVal Street As String, ByVal City As String, ByVal State As String, ByVal Zip As String) As String
        Dim sURL As String
        Dim AppID As String = YahooAppID

        ' The base comes from STARTUP.INI when the key exists, otherwise from the default. The
        ' appid query part is then appended and ends with "&" so the address fields can follow.
        sURL = INIRead(AppFilesPath() & "\STARTUP.INI", "GEOCODE", "URL", "http://api.local.yahoo.com/MapsService/V1/geocode") & "?appid=" & AppID & "&"
        ' Spaces become "+", the form encoding for a space; for example, "Main St" becomes
        ' "Main+St".
        Street = Replace(Street, " ", "+")
        State = Replace(State, " ", "+")
        City = Replace(City, " ", "+")
        sURL = sURL & "street=" & Street & "&city=" & City & "&state=" & State & ""

        Dim RequestURL
        ' These are late-bound COM objects. Passing False to Open makes send block until the reply
        ' arrives.
        Dim xmlhttp As Object = CreateObject("Microsoft.XMLHTTP")
        RequestURL = sURL
        xmlhttp.Open("GET", RequestURL, False)
        xmlhttp.send()

        Dim xmlDoc As Object = CreateObject("Microsoft.XMLDOM")
        ' Only a 200 reply is loaded into the document; on any other status the document stays
        ' empty.
        If xmlhttp.Status = 200 Then
            xmlDoc.loadXML(xmlhttp.responseXML.XML)
        End If

        ' Takes the second top-level node, then its first child, then that child's first child as
        ' the latitude. gCodeLong reads the second child of the same node, so getting a coordinate
        ' pair costs two identical requests.
        gCodeLat = xmlDoc.childNodes(1).childNodes(0).childNodes(0).nodeTypedValue
    End Function

    ''' <summary>
    ''' Sends the same request as gCodeLat; only the node read at the end differs.
    ''' </summary>
    Public Function gCodeLong(ByVal Street As String, ByVal City As String, ByVal State As String, ByVal Zip As String) As String
        Dim sURL As String
        Dim AppID As String = YahooAppID

        sURL = INIRead(AppFilesPath() & "\STARTUP.INI", "GEOCODE", "URL", "http://api.local.yahoo.com/MapsService/V1/geocode") & "?appid=" & AppID & "&"
        Street = Replace(Street, " ", "+")
        State = Replace(State, " ", "+")
        City = Replace(City, " ", "+")
        sURL = sURL & "street=" & Street & "&city=" & City & "&state=" & State & ""

        Dim RequestURL
        Dim xmlhttp As Object = CreateObject("Microsoft.XMLHTTP")
        RequestURL = sURL
        xmlhttp.Open("GET", RequestURL, False)
        xmlhttp.send()

        Dim xmlDoc As Object = CreateObject("Microsoft.XMLDOM")
        If xmlhttp.Status = 200 Then
            xmlDoc.loadXML(xmlhttp.responseXML.XML)
        End If

        ' The second child of the same node holds the longitude text.
        gCodeLong = xmlDoc.childNodes(1).childNodes(0).childNodes(1).nodeTypedValue
    End Function


    ''' <summary>
    ''' Loads a version document from the UPDATE URL in STARTUP.INI, or the built-in default, and
    ''' compares its first HARP, HealthTable and CEIDARS elements with the installed values. A
    ''' different application version only raises a message. Different health or utility-table
    ''' versions open an UpdateWindow listing each one with its URL, file size and description. The
    ''' check is string inequality, so any difference counts, not only a higher number.
    ''' </summary>
    Public Sub GetCurrentVersionFromXMLonURL()
        Dim HealthTable As Boolean = False
        Dim CEIDARSTable As Boolean = False
        Dim HARPVersion As Boolean = False

        Dim xdoversion As New XmlDocument

        ' XmlDocument.Load fetches and parses the document in one blocking call; network or parse
        ' failures propagate to the caller as exceptions.
        xdoversion.Load(INIRead(AppFilesPath() & "\STARTUP.INI", "UPDATE", "URL", "https://harp-updates.example/toxics/harp/harpcversion.xml"))

        ' Each list holds every element with that tag name; only index 0 is read, so the first
        ' occurrence decides.
        Dim versionnode As XmlNodeList = xdoversion.GetElementsByTagName("HARP")
        Dim UpInstr As XmlNodeList = xdoversion.GetElementsByTagName("HARPUpgradeInstructions")

        Dim HealthTableNode As XmlNodeList = xdoversion.GetElementsByTagName("HealthTable")
        Dim HealthTableURL As XmlNodeList = xdoversion.GetElementsByTagName("HealthURL")
        Dim HealthTableFS As XmlNodeList = xdoversion.GetElementsByTagName("HealthFileSize")
        Dim HealthTableDesc As XmlNodeList = xdoversion.GetElementsByTagName("HealthDesc")

        Dim CEIDARSNode As XmlNodeList = xdoversion.GetElementsByTagName("CEIDARS")
        Dim CEIDARSURL As XmlNodeList = xdoversion.GetElementsByTagName("CEIDARSURL")
        Dim CEIDARSFS As XmlNodeList = xdoversion.GetElementsByTagName("CEIDARSFileSize")
        Dim CEIDARSDesc As XmlNodeList = xdoversion.GetElementsByTagName("CEIDARSDesc")

        Dim UDDBNum As XmlNodeList = xdoversion.GetElementsByTagName("UserDatabase")
        Dim UDDBURL As XmlNodeList = xdoversion.GetElementsByTagName("UserDatabaseURL")
        Dim UDDBFS As XmlNodeList = xdoversion.GetElementsByTagName("UserDatabaseFileSize")
        Dim UDDBdesc As XmlNodeList = xdoversion.GetElementsByTagName("UserDatabaseDesc")

        'Check HARP

        If versionnode(0).InnerText <> HARPEIDVersion Then
            ' The message only informs the user; nothing is downloaded for the application itself.
            MsgBox("HARP version " & versionnode(0).InnerText & " is now available. Please go to SELSANOR's HARP Emission Inventory Module web page to download the new version.", MsgBoxStyle.OkOnly, "Version Update")


            HARPVersion = True
        End If

        'Check Health Tables
        If HealthTableNode(0).InnerText <> InstalledHealthTableVersion Then
            HealthTable = True
        End If

        If CEIDARSNode(0).InnerText <> InstalledVersionCEIDARSTables Then
            CEIDARSTable = True
        End If

        'If updates are available, show the new updates.  If only HARP is out of date,
        'just the alert is enough
        If HealthTable Or CEIDARSTable Then
            Dim UpdateWindow As New UpdateWindow

            UpdateWindow.LoadListViewColumns()

            If HealthTable Then
                ' AddItem receives the new version, the description, a HEALTH or CEIDARS type tag,
                ' the download URL, the file size and a status text, which is always "Not
                ' Installed" here.
                UpdateWindow.AddItem(HealthTableNode(0).InnerText, HealthTableDesc(0).InnerText, "HEALTH", HealthTableURL(0).InnerText, HealthTableFS(0).InnerText, "Not Installed")

            End If

            If CEIDARSTable Then
                UpdateWindow.AddItem(CEIDARSNode(0).InnerText, CEIDARSDesc(0).InnerText, "CEIDARS", CEIDARSURL(0).InnerText, CEIDARSFS(0).InnerText, "Not Installed")

            End If

            ' Show opens the window modelessly, so this method returns while the window stays
            ' open.
            UpdateWindow.Show()


        End If

        ' Reached with all three flags False only when every comparison matched.
        If HARPVersion = False And HealthTable = False And CEIDARSTable = False Then
            MsgBox("There are no updates available.", MsgBoxStyle.Information, "No Updates Found")
        End If


    End Sub
    ''' <summary>
    ''' Builds a caption such as "Building Data (3)" from the number of BLDG rows for one facility
    ''' key (FACID, CO, AB, DIS, YEAR). An empty FACID returns a zero count without opening the
    ''' database.
    ''' </summary>
    Function GetNumberBLDGDIM(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String
        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        If FACID <> "" Then
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            ' OleDb matches ? placeholders by position, not by the @ names, so the AddWithValue
            ' calls must stay in the same order as the ? marks in the WHERE clause.
            SQLstring = "SELECT * FROM BLDG WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            ' Rows are counted one by one as they are read, since the query returns whole rows
            ' rather than COUNT(*).
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()

            GetNumberBLDGDIM = "Building Data (" & RowCount & ")"
        Else
            GetNumberBLDGDIM = "Building Data (0)"
        End If
    End Function

    ''' <summary>
    ''' The same count as GetNumberBLDGDIM, against the PROP table, captioned "Property Data (n)".
    ''' </summary>
    Function GetNumberPROPDIM(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String
        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        If FACID <> "" Then
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            SQLstring = "SELECT * FROM PROP WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()

            GetNumberPROPDIM = "Property Data (" & RowCount & ")"
        Else
            GetNumberPROPDIM = "Property Data (0)"
        End If
    End Function


    ''' <summary>
    ''' The same count against STACK, captioned "Release Data (n)".
    ''' </summary>
    Function GetNumberReleasesFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String

        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        If FACID <> "" Then
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            SQLstring = "SELECT * FROM STACK WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()

            GetNumberReleasesFromDatabase = "Release Data (" & RowCount & ")"
        Else
            GetNumberReleasesFromDatabase = "Release Data (0)"
        End If


    End Function


    ''' <summary>
    ''' The same count against DEVICE, captioned "Device Data (n)".
    ''' </summary>
    Function GetNumberDeviceFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String


        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        If FACID <> "" Then
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            SQLstring = "SELECT * FROM DEVICE WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()

            GetNumberDeviceFromDatabase = "Device Data (" & RowCount & ")"
        Else
            GetNumberDeviceFromDatabase = "Device Data (0)"
        End If

    End Function

    ''' <summary>
    ''' The same count against PROCESS, captioned "Process Data (n)".
    ''' </summary>
    Function GetNumberProcessFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String


        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        If FACID <> "" Then
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            SQLstring = "SELECT * FROM PROCESS WHERE FACID=? AND CO=? AND AB=? AND DIS=? AND YEAR=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()

            GetNumberProcessFromDatabase = "Process Data (" & RowCount & ")"
        Else
            GetNumberProcessFromDatabase = "Process Data (0)"
        End If

    End Function


    ''' <summary>
    ''' Counts the EMISSION rows for one facility key whose pollutant, looked up in POLLUTANT of the
    ''' utility-tables database, has a type other than T and C, and returns "Other (n)". Rows whose
    ''' code has no POLLUTANT entry fall out of the join and are not counted.
    ''' </summary>
    Function GetNumberEmsUserDFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String

        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        Dim myConnection_Pollutant As OleDbConnection

        ' Both databases are opened before the FACID check, so they must be reachable even when
        ' FACID is empty; a failure to open either one raises to the caller.
        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        myConnection_Pollutant = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

        myConnection.Open()
        myConnection_Pollutant.Open()

        If FACID <> "" Then
            myConnection.Close()
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand

            ' Jet lets one query read a table in another .mdb when its path is given in brackets,
            ' so the POLLUTANT join runs through the inventory connection alone. A NULL pol_type
            ' fails both <> tests and is excluded, while type U passes and is also counted by
            ' GetNumberSupFromDatabase.
            SQLstring = "SELECT a.pol as Poll_ID, b.polabbrev as Pol_Name, dev as DEV_ID, proid as PRO_ID, a.emsup_d as Last_Updated " & _
                        " FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b" & _
                        " WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=?" & _
                         " AND a.POL=b.POL AND (b.pol_type<>'T' AND b.pol_type<>'C')" & _
                         " ORDER BY a.pol"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)

            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()
            myConnection_Pollutant.Close()

            GetNumberEmsUserDFromDatabase = "Other (" & RowCount & ")"
        Else
            myConnection.Close()
            myConnection_Pollutant.Close()
            GetNumberEmsUserDFromDatabase = "Other (0)"
        End If

    End Function

    ''' <summary>
    ''' Works like GetNumberEmsUserDFromDatabase, restricted to pollutants of type T, and returns
    ''' "Toxics (n)".
    ''' </summary>
    Function GetNumberEmsToxicsFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String

        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        Dim myConnection_Pollutant As OleDbConnection

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        myConnection_Pollutant = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

        myConnection.Open()
        myConnection_Pollutant.Open()

        If FACID <> "" Then
            myConnection.Close()
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand

            ' Only the pol_type condition differs from the query in GetNumberEmsUserDFromDatabase;
            ' the five parameters are bound in the same order.
            SQLstring = "SELECT a.pol as Poll_ID, b.polabbrev as Pol_Name, dev as DEV_ID, proid as PRO_ID, a.emsup_d as Last_Updated " & _
                        " FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b" & _
                        " WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=?" & _
                         " AND a.POL=b.POL AND b.pol_type='T'" & _
                         " ORDER BY a.pol"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)

            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()
            myConnection_Pollutant.Close()

            GetNumberEmsToxicsFromDatabase = "Toxics (" & RowCount & ")"
        Else
            myConnection.Close()
            myConnection_Pollutant.Close()
            GetNumberEmsToxicsFromDatabase = "Toxics (0)"
        End If

    End Function

    ''' <summary>
    ''' Works like GetNumberEmsUserDFromDatabase, restricted to pollutants of type C, and returns
    ''' "Criteria (n)".
    ''' </summary>
    Function GetNumberEmsCriteriaFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String

        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        Dim myConnection_Pollutant As OleDbConnection

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        myConnection_Pollutant = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

        myConnection.Open()
        myConnection_Pollutant.Open()

        If FACID <> "" Then
            myConnection.Close()
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT a.pol as Poll_ID, b.polabbrev as Pol_Name, dev as DEV_ID, proid as PRO_ID, a.emsup_d as Last_Updated " & _
                        " FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b" & _
                        " WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=?" & _
                         " AND a.POL=b.POL AND b.pol_type='C'" & _
                         " ORDER BY a.pol"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)

            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()
            myConnection_Pollutant.Close()

            GetNumberEmsCriteriaFromDatabase = "Criteria (" & RowCount & ")"
        Else
            myConnection.Close()
            myConnection_Pollutant.Close()
            GetNumberEmsCriteriaFromDatabase = "Criteria (0)"
        End If

    End Function

    ''' <summary>
    ''' Works like GetNumberEmsUserDFromDatabase, restricted to pollutants of type U, and returns
    ''' "Supplemental Data (n)".
    ''' </summary>
    Function GetNumberSupFromDatabase(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String) As String

        Dim myAdapter As OleDbDataReader
        Dim MyCommand As OleDbCommand
        Dim myConnection As OleDbConnection
        Dim SQLstring As String
        Dim RowCount As Integer
        RowCount = 0

        Dim myConnection_Pollutant As OleDbConnection

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        myConnection_Pollutant = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")

        myConnection.Open()
        myConnection_Pollutant.Open()

        If FACID <> "" Then
            myConnection.Close()
            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT a.pol as Poll_ID, b.polabbrev as Pol_Name, dev as DEV_ID, proid as PRO_ID, a.emsup_d as Last_Updated " & _
                        " FROM EMISSION as a, [" & CCEIDARSUtilityTables & "].POLLUTANT as b" & _
                        " WHERE a.FACID=? AND a.CO=? AND a.AB=? AND a.DIS=? AND a.YEAR=?" & _
                         " AND a.POL=b.POL AND b.pol_type='U'" & _
                         " ORDER BY a.pol"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)

            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection


            MyCommand.Connection.Open()
            myAdapter = MyCommand.ExecuteReader
            Do While myAdapter.Read
                RowCount = RowCount + 1
            Loop
            MyCommand.Connection.Close()
            myConnection.Close()
            myConnection_Pollutant.Close()

            GetNumberSupFromDatabase = "Supplemental Data (" & RowCount & ")"
        Else
            myConnection.Close()
            myConnection_Pollutant.Close()
            GetNumberSupFromDatabase = "Supplemental Data (0)"
        End If

    End Function


    ''' <summary>
    ''' Returns, as an Object, a string of Needed - 1 zeros; for example, Needed = 3 gives "00". A
    ''' Needed of 1 or less gives an empty string, because the loop starts at i = 1 and stops at
    ''' Needed.
    ''' </summary>
    Function ADDZERO(ByVal Needed As Integer)

        'This function calls in the subroutine "GetSRDfromDatabase.  The purpose of this 
        'function is to defined and assign the correct amount of zeros to put in front
        'of the SRD ID.

        Dim MyZeros
        Dim i As Integer

        MyZeros = ""
        i = 1
        Do Until i >= Needed
            MyZeros = MyZeros + "0"
            i += 1
        Loop
        ADDZERO = MyZeros
    End Function

    ''' <summary>
    ''' Returns the DEV of the first PROCESS row for the facility key and stack STK. It returns
    ''' "***" when there is no row, when the value is empty or NULL (a NULL raises a cast error that
    ''' the Catch turns into "***"), or when the query fails.
    ''' </summary>
    Public Function GetDEVID(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String, ByVal STK As String) As String

        Dim SQLstring, QRETVAL As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand

        Try

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDbCommand

            ' The six ? marks are filled in the order the parameters are added: FACID, CO, AB,
            ' DIS, YEAR, STK.
            SQLstring = "SELECT DEV FROM PROCESS WHERE facid=? AND CO=? AND AB=? AND DIS=? AND year=? AND STK=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.Parameters.AddWithValue("@STK", STK)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()

            QRETVAL = MyCommand.ExecuteScalar

            MyConnection.Close()

            ' With no row, ExecuteScalar returns Nothing, and VB compares Nothing as equal to "",
            ' so that case also ends in "***".
            If QRETVAL <> "" Then
                GetDEVID = QRETVAL
            Else
                GetDEVID = "***"
            End If

        Catch ex As Exception
            GetDEVID = "***"
        End Try

    End Function

    ''' <summary>
    ''' The same lookup as GetDEVID, returning PROID instead of DEV, with the same "***" fallbacks.
    ''' </summary>
    Public Function GetPROID(ByVal FACID As String, ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal YEAR As String, ByVal STK As String) As String

        Dim SQLstring, QRETVAL As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand

        Try

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDbCommand

            SQLstring = "SELECT PROID FROM PROCESS WHERE facid=? AND CO=? AND AB=? AND DIS=? AND year=? AND STK=?"
            MyCommand.Parameters.AddWithValue("@FACID", FACID)
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.Parameters.AddWithValue("@YEAR", YEAR)
            MyCommand.Parameters.AddWithValue("@STK", STK)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection


            MyCommand.Connection.Open()

            QRETVAL = MyCommand.ExecuteScalar

            MyConnection.Close()

            If QRETVAL <> "" Then
                GetPROID = QRETVAL
            Else
                GetPROID = "***"
            End If

        Catch ex As Exception
            GetPROID = "***"
        End Try

    End Function

    ''' <summary>
    ''' Returns MAXUE from UTMEast for the county, zone, air basin and district. It returns 0 when
    ''' no row matches, because Nothing converts to 0, and also when the query or the conversion
    ''' fails, e.g. on a NULL value.
    ''' </summary>
    Public Function GetUTMEMax(ByVal CO As Integer, ByVal AB As String, ByVal DIS As String, ByVal Zone As String) As Single

        Dim SQLstring As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand

        Dim retData As Single = 0

        Try

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDbCommand

            ' The placeholders run CO, UZ, AB, DIS, and the parameters are added in that order, so
            ' Zone goes second even though it is the last argument.
            SQLstring = "SELECT MAXUE FROM UTMEast WHERE CO=? AND UZ=? AND AB=? AND DIS=?"
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@UZ", Zone)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()

            retData = MyCommand.ExecuteScalar

            MyConnection.Close()
            GetUTMEMax = retData

        Catch ex As Exception
            GetUTMEMax = retData
        End Try

    End Function

    ''' <summary>
    ''' Works like GetUTMEMax but reads MINUE; here CO arrives as a String instead of an Integer.
    ''' </summary>
    Public Function GetUTMEMin(ByVal CO As String, ByVal AB As String, ByVal DIS As String, ByVal Zone As String) As Single

        Dim SQLstring As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand

        Dim retData As Single = 0

        Try

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDbCommand

            SQLstring = "SELECT MINUE FROM UTMEast WHERE CO=? AND UZ=? AND AB=? AND DIS=?"
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@UZ", Zone)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()

            retData = MyCommand.ExecuteScalar

            MyConnection.Close()
            GetUTMEMin = retData

        Catch ex As Exception
            GetUTMEMin = retData
        End Try

    End Function

    ''' <summary>
    ''' Works like GetUTMEMax against UTMNorth, reading MAXUN, with the same 0 fallbacks.
    ''' </summary>
    Public Function GetUTMNMax(ByVal CO As Integer, ByVal AB As String, ByVal DIS As String, ByVal Zone As String) As Single

        Dim SQLstring As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand

        Dim retData As Single = 0

        Try

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDbCommand

            SQLstring = "SELECT MAXUN FROM UTMNorth WHERE CO=? AND UZ=? AND AB=? AND DIS=?"
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@UZ", Zone)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()

            retData = MyCommand.ExecuteScalar

            MyConnection.Close()
            GetUTMNMax = retData

        Catch ex As Exception
            GetUTMNMax = retData
        End Try

    End Function

    ''' <summary>
    ''' Works like GetUTMEMax against UTMNorth, reading MINUN, with the same 0 fallbacks.
    ''' </summary>
    Public Function GetUTMNMin(ByVal CO As Integer, ByVal AB As String, ByVal DIS As String, ByVal Zone As String) As Single

        Dim SQLstring As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand

        Dim retData As Single = 0

        Try

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDbCommand

            SQLstring = "SELECT MINUN FROM UTMNorth WHERE CO=? AND UZ=? AND AB=? AND DIS=?"
            MyCommand.Parameters.AddWithValue("@CO", CO)
            MyCommand.Parameters.AddWithValue("@UZ", Zone)
            MyCommand.Parameters.AddWithValue("@AB", AB)
            MyCommand.Parameters.AddWithValue("@DIS", DIS)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()

            retData = MyCommand.ExecuteScalar

            MyConnection.Close()
            GetUTMNMin = retData

        Catch ex As Exception
            GetUTMNMin = retData
        End Try

    End Function


    ''' <summary>
    ''' Returns the CON text for a county from the first matching COABDIS row. There is no Try: open
    ''' or query errors reach the caller, a missing row returns Nothing, and a NULL value raises a
    ''' cast error.
    ''' </summary>
    Public Function GetCON(ByVal County As Integer) As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String

        Dim QRETVAL As String

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        MyCommand = New OleDb.OleDbCommand

        SQLstring = "SELECT CON FROM COABDIS WHERE CO=?"
        MyCommand.Parameters.AddWithValue("@CO", County)
        MyCommand.CommandText = SQLstring
        MyCommand.Connection = myConnection


        MyCommand.Connection.Open()
        QRETVAL = MyCommand.ExecuteScalar
        myConnection.Close()

        Return QRETVAL

    End Function

    ''' <summary>
    ''' The same pattern for ABN, matched on AB alone; the first matching COABDIS row supplies the
    ''' value.
    ''' </summary>
    Public Function GetABN(ByVal AirBasin As String) As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String

        Dim QRETVAL As String

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        MyCommand = New OleDb.OleDbCommand

        SQLstring = "SELECT ABN FROM COABDIS WHERE AB=?"
        MyCommand.Parameters.AddWithValue("@AB", AirBasin)
        MyCommand.CommandText = SQLstring
        MyCommand.Connection = myConnection


        MyCommand.Connection.Open()
        QRETVAL = MyCommand.ExecuteScalar
        myConnection.Close()

        Return QRETVAL

    End Function

    ''' <summary>
    ''' The same pattern for DISN, matched on DIS alone, with the same Nothing and error behaviour.
    ''' </summary>
    Public Function GetDISN(ByVal District As String) As String

        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String

        Dim QRETVAL As String

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        MyCommand = New OleDb.OleDbCommand

        SQLstring = "SELECT DISN FROM COABDIS WHERE DIS=?"
        MyCommand.Parameters.AddWithValue("@DIS", District)
        MyCommand.CommandText = SQLstring
        MyCommand.Connection = myConnection


        MyCommand.Connection.Open()
        QRETVAL = MyCommand.ExecuteScalar
        myConnection.Close()

        GetDISN = QRETVAL

    End Function


    ''' <summary>
    ''' Returns MaxEFF from CNTLEFF for a control code and a pollutant. The value is read as a
    ''' String and converted to Single on return, e.g. "0.95" becomes 0.95. An empty argument, a
    ''' missing row, or any error such as a NULL or non-numeric value gives 0.
    ''' </summary>
    Public Function GetCNTLEFFMax(ByVal CNTL As String, ByVal POL As String) As Single

        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            ' Both codes must be non-empty for the query to run; otherwise the result is 0.
            If CNTL <> "" And POL <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT MaxEFF FROM CNTLEFF WHERE CNTL=? AND POL=?"
                MyCommand.Parameters.AddWithValue("@CNTL", CNTL)
                MyCommand.Parameters.AddWithValue("@POL", POL)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                ' A missing row gives Nothing, which compares equal to "", so it lands on 0.
                If QRETVAL <> "" Then
                    GetCNTLEFFMax = QRETVAL
                Else
                    GetCNTLEFFMax = 0
                End If

            Else
                GetCNTLEFFMax = 0
            End If

        Catch ex As Exception
            GetCNTLEFFMax = 0
        End Try

    End Function

    ''' <summary>
    ''' Works like GetCNTLEFFMax for MINEFF, with the same 0 fallbacks.
    ''' </summary>
    Public Function GetCNTLEFFMin(ByVal CNTL As String, ByVal POL As String) As Single

        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            If CNTL <> "" And POL <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT MINEFF FROM CNTLEFF WHERE CNTL=? AND POL=?"
                MyCommand.Parameters.AddWithValue("@CNTL", CNTL)
                MyCommand.Parameters.AddWithValue("@POL", POL)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                If QRETVAL <> "" Then
                    GetCNTLEFFMin = QRETVAL
                Else
                    GetCNTLEFFMin = 0
                End If

            Else
                GetCNTLEFFMin = 0
            End If

        Catch ex As Exception
            GetCNTLEFFMin = 0
        End Try

    End Function

    ''' <summary>
    ''' Returns PRUNDESC from DEFPRUN for the code passed as SCC, matched against PRUNITS. An empty
    ''' argument gives "N/A", and so does an error, including the cast error from a NULL value. A
    ''' code with no row returns Nothing rather than "N/A", since no check follows the query.
    ''' </summary>
    Public Function GetPRUNITSDESC(ByVal SCC As String) As String


        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            If SCC <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT PRUNDESC FROM DEFPRUN WHERE PRUNITS=?"
                MyCommand.Parameters.AddWithValue("@PRUNITS", SCC)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                GetPRUNITSDESC = QRETVAL

            Else
                GetPRUNITSDESC = "N/A"
            End If

        Catch ex As Exception
            GetPRUNITSDESC = "N/A"
        End Try

    End Function

    ''' <summary>
    ''' The same DEFPRUN lookup as GetPRUNITSDESC, returning PRPUN, with the same fallbacks.
    ''' </summary>
    Public Function GetProcessRateUnitDescription(ByVal prCode As String) As String


        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            If prCode <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT PRPUN FROM DEFPRUN WHERE PRUNITS=?"
                MyCommand.Parameters.AddWithValue("@PRUNITS", prCode)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                GetProcessRateUnitDescription = QRETVAL

            Else
                GetProcessRateUnitDescription = "N/A"
            End If

        Catch ex As Exception
            GetProcessRateUnitDescription = "N/A"
        End Try

    End Function


    ''' <summary>
    ''' Returns SCC1N from the SCC table. An empty code or an error gives "N/A"; a code with no row
    ''' gives Nothing.
    ''' </summary>
    Public Function GetSCCN(ByVal SCC As String) As String


        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            If SCC <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT SCC1N FROM SCC WHERE SCC=?"
                MyCommand.Parameters.AddWithValue("@SCC", SCC)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                GetSCCN = QRETVAL

            Else
                GetSCCN = "N/A"
            End If

        Catch ex As Exception
            GetSCCN = "N/A"
        End Try


    End Function

    ''' <summary>
    ''' The same lookup pattern for SICN in the SIC table.
    ''' </summary>
    Public Function GetSICN(ByVal SIC As String) As String


        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            If SIC <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT SICN FROM SIC WHERE SIC=?"
                MyCommand.Parameters.AddWithValue("@SIC", SIC)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                GetSICN = QRETVAL

            Else
                GetSICN = "N/A"
            End If

        Catch ex As Exception
            GetSICN = "N/A"
        End Try


    End Function

    ''' <summary>
    ''' The same lookup pattern for NAICSN in the NAICS table.
    ''' </summary>
    Public Function GetNAICSN(ByVal NAICS As String) As String


        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            If NAICS <> "" Then

                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT NAICSN FROM NAICS WHERE NAICS=?"
                MyCommand.Parameters.AddWithValue("@NAICS", NAICS)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = myConnection

                MyCommand.Connection.Open()
                QRETVAL = MyCommand.ExecuteScalar
                myConnection.Close()

                GetNAICSN = QRETVAL

            Else
                GetNAICSN = "N/A"
            End If

        Catch ex As Exception
            GetNAICSN = "N/A"
        End Try


    End Function


    'Added 5/5/2018

    Public Function CheckIfValidUDDatabase(ByVal File As String) As Boolean

        ' Opens the given file as a Jet database and reads VALUE from INFOTABLE where PARAM is
        ' 'TYPE'; only the exact text USERDEFINED passes. Any failure to open the file or find the
        ' table is caught and becomes False, so a non-database file is rejected instead of
        ' raising.
        Dim SQLstring As String
        Dim myConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim QRETVAL As String

        Try

            myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT VALUE FROM INFOTABLE WHERE PARAM='TYPE'"
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = myConnection

            MyCommand.Connection.Open()
            QRETVAL = MyCommand.ExecuteScalar
            myConnection.Close()

            ' A missing TYPE row gives Nothing, which does not equal USERDEFINED, so the result is
            ' False.
            If QRETVAL = "USERDEFINED" Then
                CheckIfValidUDDatabase = True
            Else
                CheckIfValidUDDatabase = False
            End If

        Catch ex As Exception
            CheckIfValidUDDatabase = False
        End Try


    End Function

    ''' <summary>
    ''' Fills the combo box with each distinct YEAR of the FACILITY rows whose FACID is not 0, in
    ''' ascending order, and selects the first one. Returns False on success and True after showing
    ''' an error.
    ''' </summary>
    Function PopulateYear(ByRef combobox1 As System.Windows.Forms.ComboBox) As Boolean

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim DR As OleDbDataReader

        Try

            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            ' GROUP BY YEAR yields one row per year, and ORDER BY sorts them upward.
            MyCommand.CommandText = "SELECT YEAR FROM FACILITY WHERE FACID <> 0 GROUP BY YEAR ORDER BY YEAR"

            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()

            ' The box is cleared before reading, so after a failure partway it holds only the
            ' years read so far.
            combobox1.Items.Clear()
            DR = MyCommand.ExecuteReader

            Do While DR.Read
                combobox1.Items.Add(DR("YEAR").ToString)
            Loop

            ' Selecting index 0 raises the box's selection-change event, so its handlers run with
            ' the earliest year.
            If combobox1.Items.Count > 0 Then combobox1.SelectedIndex = 0

            DR.Close()
            PopulateYear = False

        Catch ex As Exception

            MsgBox("Failed retrieving years: " + ex.ToString)
            PopulateYear = True

        End Try

    End Function

    ''' <summary>
    ''' Returns EICSUMN from the EIC table for an EIC value. An empty value, or a value with no row,
    ''' gives "N/A", since Nothing compares equal to "". There is no Try, so connection errors and
    ''' the cast error from a NULL value reach the caller.
    ''' </summary>
    Public Function GetEICSUMN(ByVal EIC As String) As String

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String
        Dim result As String = ""


        If EIC <> "" Then
            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT EIC.EICSUMN FROM EIC WHERE EIC=?"
            MyCommand.Parameters.AddWithValue("@EIC", EIC)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()
            result = MyCommand.ExecuteScalar()
            MyConnection.Close()

            If result <> "" Then
                GetEICSUMN = result
            Else
                GetEICSUMN = "N/A"
            End If

        Else
            GetEICSUMN = "N/A"
        End If

    End Function

    ''' <summary>
    ''' The same EIC lookup for EICMATN, with the same fallbacks.
    ''' </summary>
    Public Function GetEICMATN(ByVal EIC As String) As String

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String
        Dim result As String = ""


        If EIC <> "" Then
            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT EIC.EICMATN FROM EIC WHERE EIC=?"
            MyCommand.Parameters.AddWithValue("@EIC", EIC)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()
            result = MyCommand.ExecuteScalar()
            MyConnection.Close()

            If result <> "" Then
                GetEICMATN = result
            Else
                GetEICMATN = "N/A"
            End If

        Else
            GetEICMATN = "N/A"
        End If

    End Function

    ''' <summary>
    ''' The same EIC lookup for EICSUBN, with the same fallbacks.
    ''' </summary>
    Public Function GetEICSUBN(ByVal EIC As String) As String

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String
        Dim result As String = ""


        If EIC <> "" Then
            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT EIC.EICSUBN FROM EIC WHERE EIC=?"
            MyCommand.Parameters.AddWithValue("@EIC", EIC)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()
            result = MyCommand.ExecuteScalar()
            MyConnection.Close()

            If result <> "" Then
                GetEICSUBN = result
            Else
                GetEICSUBN = "N/A"
            End If

        Else
            GetEICSUBN = "N/A"
        End If

    End Function

    ''' <summary>
    ''' The same EIC lookup for EICSOUN, with the same fallbacks.
    ''' </summary>
    Public Function GetEICSOUN(ByVal EIC As String) As String

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String
        Dim result As String = ""


        If EIC <> "" Then
            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
            MyCommand = New OleDb.OleDbCommand

            SQLstring = "SELECT EIC.EICSOUN FROM EIC WHERE EIC=?"
            MyCommand.Parameters.AddWithValue("@EIC", EIC)
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyCommand.Connection.Open()
            result = MyCommand.ExecuteScalar()
            MyConnection.Close()

            If result <> "" Then
                GetEICSOUN = result
            Else
                GetEICSOUN = "N/A"
            End If

        Else
            GetEICSOUN = "N/A"
        End If

    End Function


    ''' <summary>
    ''' Returns REIC from CATEGORY for an EIC as text. The scalar is stored in a Long, so no row
    ''' (Nothing) becomes 0, and 0 is shown as "N/A". A NULL or non-numeric value raises a cast
    ''' error that the Try turns into "N/A".
    ''' </summary>
    Public Function GetREIC2(ByVal EIC As String) As String

        Try
            Dim MyConnection As OleDbConnection
            Dim MyCommand As OleDbCommand
            Dim SQLstring As String
            Dim REICInt As Long = 0

            If EIC <> "" Then
                MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
                MyCommand = New OleDb.OleDbCommand

                SQLstring = "SELECT REIC FROM CATEGORY WHERE EIC=?"
                MyCommand.Parameters.AddWithValue("@EIC", EIC)
                MyCommand.CommandText = SQLstring
                MyCommand.Connection = MyConnection

                MyCommand.Connection.Open()
                REICInt = MyCommand.ExecuteScalar()
                MyConnection.Close()

                If REICInt = 0 Then
                    GetREIC2 = "N/A"
                Else
                    GetREIC2 = REICInt.ToString
                End If

            Else
                GetREIC2 = "N/A"
            End If

        Catch ex As Exception
            GetREIC2 = "N/A"
        End Try

    End Function


    ''' <summary>
    ''' A fixed-width, left-aligned field: pads with trailing spaces up to n, or cuts to the first n
    ''' characters. For example, ("AB", 5) gives "AB   " and ("ABCDEF", 4) gives "ABCD".
    ''' </summary>
    Function FormatTextLeft(ByVal s As String, ByVal n As Integer) As String

        'This function does what VB6's Left pad function does (PadL).  The prettyprint achieved by using 
        'string's pad function is annoying.
        'This function returns a string of a certain length.  If it overflows then it takes the left most 
        ' characters.
        ' s is the string
        'n is the length of the string

        If Len(s) > n Then
            FormatTextLeft = Left(s, n)
        Else
            FormatTextLeft = s & Space(n - Len(s))
        End If

    End Function

    ''' <summary>
    ''' The right-aligned counterpart: ("42", 5) gives "   42", and ("123456", 4) gives "1234".
    ''' </summary>
    Function FormatTextRight(ByVal s As String, ByVal n As Integer) As String

        'This function does what VB6's Right pad function does (PadR).  The prettyprint achieved by using 
        'string's pad function is annoying.
        'This function returns a string of a certain length.  If it overflows then it takes the left most 
        ' characters.
        ' s is the string
        'n is the length of the string


        If Len(s) > n Then
            FormatTextRight = Left(s, n)
        Else
            FormatTextRight = Space(n - Len(s)) & s
        End If
    End Function

    ''' <summary>
    ''' Formats an emission value right-aligned in n columns, choosing the format by magnitude. 0
    ''' gives "0.0"; values above 9999, and values at or below 0.1, use the scientific "0.000E+00";
    ''' everything in between uses "0.000". Results longer than n keep their full length.
    ''' </summary>
    Function FormatEMSRight(ByVal X As Double, ByVal n As Integer) As String

        Dim retstring As String

        If X = 0 Then
            retstring = FormatTextRight("0.0", n)
            FormatEMSRight = retstring

        ElseIf X > 0 Then

            If X > 1 Then

                ' Examples: 12345 gives "1.235E+04" and 2.5 gives "2.500".
                If X > 9999 Then
                    retstring = Format(X, "0.000E+00")
                Else
                    retstring = Format(X, "0.000")
                End If

                If Len(retstring) < n Then

                    retstring = Space(n - Len(retstring)) & retstring

                End If

            Else

                ' 1 itself falls here and prints "1.000". 0.5 gives "0.500", while 0.05 gives
                ' "5.000E-02", because 0.1 and below go scientific.
                If X > 0.1 Then
                    retstring = Format(X, "0.000")
                Else 'it is 0.1 or less
                    retstring = Format(X, "0.000E+00")
                End If

                If Len(retstring) < n Then
                    retstring = Space(n - Len(retstring)) & retstring
                End If
            End If

        Else
            ' A negative value interrupts with a critical message box and returns "NEGATIVE!"
            ' without padding.
            MsgBox("Emission is negative!", MsgBoxStyle.Critical, "Warning")
            retstring = "NEGATIVE!"

            Return retstring

        End If

        FormatEMSRight = retstring

    End Function

    ''' <summary>
    ''' Formats X with the format string f and left-pads with spaces to n; for example, (3.14159, 8,
    ''' "0.00") gives "    3.14". A result longer than n comes back whole.
    ''' </summary>
    Function FormatDoubleRight(ByVal X As Double, ByVal n As Integer, ByVal f As String) As String

        'This function returns a string of a certain length.  If it overflows then it takes the right most 
        ' characters.
        ' s is the string
        'n is the length of the string


        Dim retstring As String

        retstring = Format(X, f)

        If Len(retstring) <= n Then

            retstring = Space(n - Len(retstring)) & retstring

        End If

        FormatDoubleRight = retstring

    End Function

    ''' <summary>
    ''' Reads a numeric column from an open reader and right-aligns it in n columns. NULL becomes n
    ''' spaces. Values above 9999 or below 0.1, which includes 0 and negatives, switch to
    ''' "0.00E+00", e.g. 0.05 gives "5.00E-02"; all other values use the format f.
    ''' </summary>
    Function FormatNumberField(ByVal ss As OleDbDataReader, ByVal fieldname As String, ByVal f As String, ByVal n As Integer) As String

        Dim retstring As String

        If IsDBNull(ss(fieldname)) Then
            retstring = ""
        Else
            Dim N8 As Double
            N8 = ss(fieldname)

            If N8 > 9999 Or N8 < 0.1 Then
                retstring = Format(N8, "0.00E+00")
            Else
                retstring = Format(N8, f)
            End If
        End If


        If Len(retstring) <= n Then
            retstring = Space(n - Len(retstring)) & retstring
        End If

        FormatNumberField = retstring
    End Function

    ''' <summary>
    ''' A left-aligned scientific field from a reader column: 1234 gives "1.23E+03" followed by
    ''' spaces up to n. NULL gives "N/A", padded the same way.
    ''' </summary>
    Function FormatScientificlLeft(ByVal ss As OleDbDataReader, ByVal fieldname As String, ByVal n As Integer) As String

        Dim retstring As String

        If IsDBNull(ss(fieldname)) Then
            retstring = "N/A"
        Else
            retstring = Format(CDbl(ss(fieldname)), "0.00E+00")
        End If


        If Len(retstring) <= n Then
            retstring = retstring & Space(n - Len(retstring))

        End If

        FormatScientificlLeft = retstring

    End Function

    ''' <summary>
    ''' Returns the largest of any number of arguments as a Double, comparing them late-bound as
    ''' Objects; for example, Maximum(3, 7.5, 2) gives 7.5. Called with no arguments, it fails on
    ''' the first index.
    ''' </summary>
    Function Maximum(ByVal ParamArray X()) As Double

        Dim i As Integer, m As Double

        m = X(LBound(X))
        For i = LBound(X) + 1 To UBound(X)
            If X(i) > m Then m = X(i)
        Next
        Maximum = m

    End Function

    ''' <summary>
    ''' Empties the twelve Temp tables of the inventory database with one DELETE each over a single
    ''' open connection. There is no Try, so an error on one table stops the run with the tables
    ''' before it already emptied.
    ''' </summary>
    Sub ClearTempTables()

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String

        MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        MyCommand = New OleDb.OleDbCommand
        MyCommand.Connection = MyConnection

        MyCommand.Connection.Open()

        SQLstring = ""

        SQLstring = "DELETE * FROM TempRECEP"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempFACILITY"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempSTACK"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempDEVICE"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempPROCESS"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempEMISSION"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempEXCESS"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempS_UP"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempBLDG"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempBLDGPNTS"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempPROP"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        SQLstring = "DELETE * FROM TempPROPPNTS"
        MyCommand.CommandText = SQLstring

        MyCommand.ExecuteNonQuery()


        MyConnection.Close()

    End Sub

    ''' <summary>
    ''' Counts the emission rows, from TempEMISSION when TempRec is True and from EMISSION
    ''' otherwise, whose pollutant code appears in CONVERSIONS of the utility-tables database, i.e.
    ''' codes that have a listed replacement. Fill opens and closes the inventory connection itself;
    ''' the utility database is reached through the bracketed path in the query.
    ''' </summary>
    Function CheckforOldPollutants(ByVal TempRec As Boolean) As Integer

        Dim myConnection As OleDbConnection

        Dim CEIDARSPOL As New DataTable
        Dim Command As String = ""

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
        Dim myConnection_Pollutant As OleDbConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        myConnection_Pollutant.Open()

        If TempRec = True Then

            Command = "SELECT TempEMISSION.YEAR, TempEMISSION.FACID, TempEMISSION.CO, TempEMISSION.AB, TempEMISSION.DIS, TempEMISSION.DEV, TempEMISSION.PROID, TempEMISSION.POL, CONVERSIONS.REPLACEMENTPOLABBREV, CONVERSIONS.REPLACEMENTID" & _
                            " FROM TempEMISSION, [" & CCEIDARSUtilityTables & "].CONVERSIONS" & _
                            " WHERE CONVERSIONS.POL = TempEMISSION.POL"
        Else
            Command = "SELECT EMISSION.YEAR, EMISSION.FACID, EMISSION.CO, EMISSION.AB, EMISSION.DIS, EMISSION.DEV, EMISSION.PROID, EMISSION.POL, CONVERSIONS.REPLACEMENTPOLABBREV, CONVERSIONS.REPLACEMENTID" & _
                            " FROM EMISSION, [" & CCEIDARSUtilityTables & "].CONVERSIONS" & _
                            " WHERE CONVERSIONS.POL = EMISSION.POL"
        End If

        Dim adp As OleDbDataAdapter = New OleDb.OleDbDataAdapter(Command, myConnection)

        adp.Fill(CEIDARSPOL)

        myConnection_Pollutant.Close()
        myConnection.Close()

        CheckforOldPollutants = CEIDARSPOL.Rows.Count


    End Function

    ''' <summary>
    ''' Counts the emission rows (Temp or live, chosen by TempRec) whose POL has no row in
    ''' POLLUTANT; a result of 0 means every code is known. The query runs on the inventory database
    ''' connection and reads POLLUTANT through the bracketed utility-tables path.
    ''' </summary>
    Function CompareEmissionPollutantTables(ByVal TempRec As Boolean) As Integer

        Dim myConnection As OleDbConnection
        Dim myConnection_Pollutant As OleDbConnection
        Dim myConnection_Inventory As OleDbConnection

        Dim CEIDARSPOL As New DataTable
        Dim Command As String = ""

        myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UDDatabase & "")
        myConnection_Pollutant = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables & "")
        myConnection_Inventory = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")

        myConnection_Pollutant.Open()

        If TempRec = True Then

            Command = "SELECT * FROM TEMPEMISSION WHERE NOT EXISTS (SELECT * FROM [" & CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = TempEMISSION.POL)"
        Else
            Command = "SELECT * FROM EMISSION WHERE NOT EXISTS (SELECT * FROM [" & CCEIDARSUtilityTables & "].POLLUTANT WHERE POLLUTANT.POL = EMISSION.POL)"
        End If

        Dim adp As OleDbDataAdapter = New OleDb.OleDbDataAdapter(Command, myConnection_Inventory)

        adp.Fill(CEIDARSPOL)

        myConnection.Close()
        myConnection_Pollutant.Close()
        myConnection_Inventory.Close()

        CompareEmissionPollutantTables = CEIDARSPOL.Rows.Count

    End Function



    ''' <summary>
    ''' Rebuilds GEOID on every row of BLDG, or TempBLDG when temp is True, in the database at
    ''' dbpath, as YEAR_CO_AB_DIS_FACID. FORMAT with "0000;-000" pads positive years to four digits;
    ''' for example, YEAR 2015, CO 19, AB SC, DIS SC, FACID 800 gives 2015_19_SC_SC_800.
    ''' </summary>
    Sub UpdateBLDGRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempBLDG "
        Else
            SQlstring = SQlstring & "BLDG "
        End If
        ' Jet concatenates with & inside the SQL, and the doubled quotes are VB's escape for a
        ' single quote character. There is no WHERE clause, so all rows are rewritten.
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for BLDGPNTS or TempBLDGPNTS.
    ''' </summary>
    Sub UpdateBLDGPNTSRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempBLDGPNTS "
        Else
            SQlstring = SQlstring & "BLDGPNTS "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for DEVICE or TempDEVICE.
    ''' </summary>
    Sub UpdateDEVICERecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempDEVICE "
        Else
            SQlstring = SQlstring & "DEVICE "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds GEOID on EMISSION or TempEMISSION, then fills TempName and TempCategory from
    ''' POLLUTANT in the utility-tables database.
    ''' </summary>
    Sub UpdateEMSRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim mycon_Pollutant As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CCEIDARSUtilityTables)
        mycon_Pollutant.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        Dim Temptable As String = ""
        If temp = True Then
            Temptable = Temptable & "TempEMISSION"
        Else
            Temptable = Temptable & "EMISSION"
        End If
        SQlstring = "UPDATE " & Temptable & " SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        SQlstring = ""
        ' Jet's multi-table UPDATE joins on POL through the WHERE clause. TempName takes
        ' POLABBREV, or UNKNOWN POLLUTANT when it is an empty string; a NULL POLABBREV fails the
        ' test and stays NULL. TempCategory maps TOXAPPEN CRIT to Criteria, G to GHG, and anything
        ' else, NULL included, to Toxics. Rows without a matching POL keep their old values.
        SQlstring = "UPDATE " & Temptable & ", [" & CCEIDARSUtilityTables & "].POLLUTANT " & _
                    "SET " & _
                    "TempName = IIf(POLLUTANT.POLABBREV = '', 'UNKNOWN POLLUTANT', POLLUTANT.POLABBREV), " & _
                    "TempCategory = IIf(POLLUTANT.TOXAPPEN = 'CRIT', 'Criteria', IIf(POLLUTANT.TOXAPPEN = 'G', 'GHG', 'Toxics')) " & _
                    "WHERE " & Temptable & ".POL = POLLUTANT.POL"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()
        mycon_Pollutant.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for EXCESS or TempEXCESS.
    ''' </summary>
    Sub UpdateEXCESSRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempEXCESS "
        Else
            SQlstring = SQlstring & "EXCESS "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' For every FACILITY (or TempFACILITY) row that has X_USERCOORD, Y_USERCOORD, UTMZONE,
    ''' COORD_SYS and DATUM, converts the user coordinates through GeoTrans according to COORD_SYS
    ''' (DD, TA, U10 or U11). It writes the WGS84 longitude, latitude, UTM easting and UTM northing
    ''' back into the row, saves the table through a command builder, and then rebuilds GEOID.
    ''' </summary>
    Sub UpdateFACILITYRecords(ByVal dbpath As String, ByVal temp As Boolean)

        Dim lngMapProj1 As Integer

        Dim booConstrainXYToUTMZone As Boolean
        ' This flag stays False here, so DD input is sent with zone 0, U10 and U11 keep their own
        ' zone, and input already in a target datum is copied.
        booConstrainXYToUTMZone = False
        'This allows you to force the app to leave the northing and easting as they are.  Setting this 
        'to True is comparable to just setting the utm zone.

        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()
        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        Dim MyTable As String = ""
        If temp = True Then
            MyTable = MyTable & "TempFACILITY"
        Else
            MyTable = MyTable & "FACILITY"
        End If

        Dim myDT As New DataTable
        ' The column list must include the table's primary key, because the command builder
        ' derives the UPDATE's WHERE clause from it. A column that is not listed here is neither
        ' read nor saved.
        SQlstring = "SELECT CO,FACID,AB,DIS,YEAR,FRS_ID,GEOID,FSIC,FNAICS,FZIP,FZIPEXT,FCC,AREAC,PHONE,NEMP,COORD_SYS,DATUM,SPHEROID,X_USERCOORD,Y_USERCOORD,LOC_METH,UTMZONE,UE_NAD27,UN_NAD27,UE_NAD83,UN_NAD83,LAT_NAD83,LON_NAD83,X_TA83,Y_TA83,Xwork,Ywork,ARB_LOC_METH,FACD1,FACD2,CODESIG,NO2DESIG,OZDESIG,PMDESIG,SO2DESIG,PCONTACT,FNAME,FSTREET,FCITY,MNAME,MSTREET,MCITY,MSTATE,MZIP,MZIPEXT,MCONTACT,AQCR,FACSUBCO,FAC_PHASE,FEE_CAT,FAC_FORECAST,PRIORITY,INDUSTRYWIDE,SMALL_COMM,FAC_LOC_ONLY,CERR_CODE,FAC_UPDATE,MAINTAINED,CHAPIS,VINTAGE_EMS,SIC_FEEREG,EXEMPT,SMALL_BUS,VINTAGE_RISK,VINTAGE_PS,NUM_SCC,PROXIMITY,CANCEREPP,NONCANCEREPP,ACUTEEPP,CHRONICEPP,CANCERDAP,NONCANCERDAP,ACUTEDAP,CHRONICDAP,TS,PriorityMultiplier,HRA_CAN,CHRONIC_HI,ACUTE_HI,FACU_D,Note_fac,ProximityMethod,FSTATE,LON_WGS84,LAT_WGS84,UE_WGS84,UN_WGS84,USERID FROM " & MyTable

        Dim MyDTAdapt As New OleDb.OleDbDataAdapter(SQlstring, mycon)

        myDT.Clear()
        ' Fill leaves an already open connection open, so the GEOID update at the end can reuse
        ' it.
        MyDTAdapt.Fill(myDT)

        'Update the Lat and Long

        Dim i As Integer
        Dim NAD27NorthingVar As Double = 0
        Dim NAD27EastingVar As Double = 0

        Dim NAD83NorthingVar As Double = 0
        Dim NAD83EastingVar As Double = 0

        Dim WGS84NorthingVar As Double = 0
        Dim WGS84EastingVar As Double = 0

        Dim WGS84LatVar As Double = 0
        Dim WGS84LongVar As Double = 0
        Dim NAD83LatVar As Double = 0
        Dim NAD83LongVar As Double = 0
        Dim NAD27LatVar As Double = 0
        Dim NAD27LongVar As Double = 0
        Dim AlbersNorthingVar As Double = 0
        Dim AlbersEastingVar As Double = 0
        Dim NAD27AlbersNorthing As Double = 0
        Dim NAD27AlbersEasting As Double = 0
        Dim WGS84AlbersNorthing As Double = 0
        Dim WGS84AlbersEasting As Double = 0

        Dim Eastingvariable As Double
        Dim Northingvariable As Double
        Dim UTMZONEFUE As Integer
        Dim UTMZONEWEICH As Integer
        Dim WestCoast_Zone As Integer

        Dim CoordSysVar As String
        Dim DatumVar As String

        For i = 0 To myDT.Rows.Count - 1 Step 1
            ' A row missing any of the five inputs is skipped and keeps its stored WGS84 values.
            If Not IsDBNull(myDT.Rows(i)("X_USERCOORD")) And Not IsDBNull(myDT.Rows(i)("Y_USERCOORD")) And Not IsDBNull(myDT.Rows(i)("UTMZONE")) And Not IsDBNull(myDT.Rows(i)("COORD_SYS")) And Not IsDBNull(myDT.Rows(i)("DATUM")) Then


                ' GeoInitialize runs once per row, before that row's conversions.
                Call GeoInitialize()
                ' COORD_SYS decides how X and Y are read. DD takes Y as latitude and X as
                ' longitude, TA passes them unscaled to the Albers routines, and U10 or U11 scales
                ' them by 1000 for UTM zone 10 or 11.
                CoordSysVar = myDT.Rows(i)("COORD_SYS")
                DatumVar = myDT.Rows(i)("DATUM")
                UTMZONEFUE = myDT.Rows(i)("UTMZONE")
                Eastingvariable = myDT.Rows(i)("X_USERCOORD")
                Northingvariable = myDT.Rows(i)("Y_USERCOORD")

                Select Case CoordSysVar

                    Case "DD"

                        'get the UTM zone
                        If booConstrainXYToUTMZone Then
                            ' Reached only when the constraint flag is True: longitudes east of
                            ' -120 go to zone 10, the rest to zone 11.
                            If Eastingvariable > -120 Then
                                UTMZONEWEICH = 10
                            Else
                                UTMZONEWEICH = 11
                            End If
                        Else
                            UTMZONEWEICH = 0 'UTMZONEWEICH is not applicable, use the utmzone of this facility
                        End If

                        'Find the UTM northing and easting for NAD 83 Datum
                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' Each GeoTrans call comes right after a SetDatumInputOutput that names
                        ' the row's datum and one target, so the three UTM results are the same
                        ' point in NAD83, NAD27 and WGS84. Each result is divided by 1000 to match
                        ' the kilometre scale of U10 and U11 input, e.g. 589123 becomes 589.123.
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                        NAD83EastingVar = NAD83EastingVar / 1000
                        NAD83NorthingVar = NAD83NorthingVar / 1000


                        'Find the UTM northing and easting for NAD 27 Datum

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                        NAD27EastingVar = NAD27EastingVar / 1000
                        NAD27NorthingVar = NAD27NorthingVar / 1000

                        'Find the UTM northing and easting for WGS84 Datum
                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                        WGS84EastingVar = WGS84EastingVar / 1000
                        WGS84NorthingVar = WGS84NorthingVar / 1000

                        'Find the Albers northing and easting for NAD 83 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The Albers results are kept unscaled, unlike the UTM ones above.
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, AlbersEastingVar, AlbersNorthingVar)

                        'Find the Albers northing and easting for NAD 27 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, NAD27AlbersEasting, NAD27AlbersNorthing)

                        'Find the Albers northing and easting for WGS84 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, WGS84AlbersEasting, WGS84AlbersNorthing)

                        'Find the lat long for the corresponding northing and easting for NAD 83 Datum
                        '------------------------------------

                        If DatumVar = "NAD83" Then
                            ' Input already in the target datum is copied, so no same-datum
                            ' conversion runs.
                            NAD83LatVar = Northingvariable
                            NAD83LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "NAD83")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, NAD83LatVar, NAD83LongVar)
                        End If

                        'Find the lat long for the corresponding northing and easting for NAD 27 Datum
                        '------------------------------------

                        If DatumVar = "NAD27" Then
                            NAD27LatVar = Northingvariable
                            NAD27LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "NAD27")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, NAD27LatVar, NAD27LongVar)
                        End If

                        'Find the lat long for the corresponding northing and easting for WGS84 Datum
                        '------------------------------------

                        If DatumVar = "WGS84" Then
                            WGS84LatVar = Northingvariable
                            WGS84LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "WGS84")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, WGS84LatVar, WGS84LongVar)
                        End If


                    Case "TA"


                        UTMZONEFUE = 0 'UTMZONEFUE is not applicable because TA is an Albers system


                        'Find the UTM Northing and Easting for NAD 83 Datum ONLY.
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' TA input goes unscaled to the Albers routines, while the UTM outputs are
                        ' still divided by 1000.
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                        NAD83EastingVar = NAD83EastingVar / 1000
                        NAD83NorthingVar = NAD83NorthingVar / 1000

                        'Find the UTM Northing and Easting for NAD 27 Datum.
                        '----------------------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                        NAD27EastingVar = NAD27EastingVar / 1000
                        NAD27NorthingVar = NAD27NorthingVar / 1000

                        'Find the UTM Northing and Easting for WGS84 Datum
                        '----------------------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                        WGS84EastingVar = WGS84EastingVar / 1000
                        WGS84NorthingVar = WGS84NorthingVar / 1000

                        'Find the Albers northing and easting for NAD 83 Datum
                        '------------------------------------
                        Call SetDatumInputOutput(DatumVar, "NAD83")

                        ' As in the DD branch, a matching datum copies the input; otherwise
                        ' ConvertAlbersToAlbers moves it into the datum set just above.
                        If DatumVar = "NAD83" Then
                            AlbersEastingVar = Eastingvariable
                            AlbersNorthingVar = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, AlbersEastingVar, AlbersNorthingVar)

                        End If

                        'Find the Albers northing and easting for NAD 27 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")

                        If DatumVar = "NAD27" Then
                            NAD27AlbersEasting = Eastingvariable
                            NAD27AlbersNorthing = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, NAD27AlbersEasting, NAD27AlbersNorthing)
                        End If


                        'Find the Albers northing and easting for WGS84 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")

                        If DatumVar = "WGS84" Then
                            WGS84AlbersEasting = Eastingvariable
                            WGS84AlbersNorthing = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, WGS84AlbersEasting, WGS84AlbersNorthing)

                        End If

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The geographic results come from Albers input under each datum pair in
                        ' turn, with no copy shortcut.
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, NAD83LatVar, NAD83LongVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, NAD27LatVar, NAD27LongVar)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, WGS84LatVar, WGS84LongVar)


                    ' U10 or U11 fixes the source zone. With the flag False the target zone equals
                    ' the source zone, so the UTM results differ from the input only by datum.
                    Case "U10", "U11"

                        If CoordSysVar = "U10" Then
                            WestCoast_Zone = 10
                        Else
                            WestCoast_Zone = 11
                        End If

                        If booConstrainXYToUTMZone Then
                            If WestCoast_Zone = 10 Then
                                UTMZONEWEICH = 11
                            Else
                                UTMZONEWEICH = 10
                            End If

                        Else
                            UTMZONEWEICH = WestCoast_Zone
                        End If

                        ' Input already in NAD83 is copied as it is. Otherwise it goes to GeoTrans
                        ' multiplied by 1000, e.g. 412.5 goes in as 412500, and the result is
                        ' divided back.
                        If DatumVar = "NAD83" And booConstrainXYToUTMZone = False Then
                            NAD83EastingVar = Eastingvariable
                            NAD83NorthingVar = Northingvariable
                            lngMapProj1 = WestCoast_Zone 'lngMapProj1 here is the utm zone
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "NAD83")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                            NAD83EastingVar = NAD83EastingVar / 1000
                            NAD83NorthingVar = NAD83NorthingVar / 1000
                        End If

                        If DatumVar = "NAD27" And booConstrainXYToUTMZone = False Then
                            NAD27EastingVar = Eastingvariable
                            NAD27NorthingVar = Northingvariable
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "NAD27")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                            NAD27EastingVar = NAD27EastingVar / 1000
                            NAD27NorthingVar = NAD27NorthingVar / 1000
                        End If

                        If DatumVar = "WGS84" And booConstrainXYToUTMZone = False Then
                            WGS84EastingVar = Eastingvariable
                            WGS84NorthingVar = Northingvariable
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "WGS84")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                            WGS84EastingVar = WGS84EastingVar / 1000
                            WGS84NorthingVar = WGS84NorthingVar / 1000
                        End If


                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The Albers and geographic conversions always run from the scaled UTM
                        ' input, whatever the datum.
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, AlbersEastingVar, AlbersNorthingVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27AlbersEasting, NAD27AlbersNorthing)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84AlbersEasting, WGS84AlbersNorthing)

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD83LatVar, NAD83LongVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27LatVar, NAD27LongVar)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84LatVar, WGS84LongVar)
                    ' Any other COORD_SYS skips straight to the next row, before the WGS84 columns
                    ' are touched.
                    Case Else
                        Continue For
                End Select

                ' Only these four WGS84 values are written into the row.
                myDT.Rows(i)("LON_WGS84") = WGS84LongVar
                myDT.Rows(i)("LAT_WGS84") = WGS84LatVar
                myDT.Rows(i)("UE_WGS84") = WGS84EastingVar
                myDT.Rows(i)("UN_WGS84") = WGS84NorthingVar

            End If

        Next

        'Apply changes to database
        'Update the Datatable to Database
        Dim myDBChange As OleDb.OleDbCommandBuilder
        ' The command builder generates UPDATE, DELETE and INSERT from the adapter's SELECT. The
        ' brackets quote column names, so names that clash with SQL words are accepted.
        myDBChange = New OleDb.OleDbCommandBuilder(MyDTAdapt)
        myDBChange.QuotePrefix = "["
        myDBChange.QuoteSuffix = "]"
        MyDTAdapt.UpdateCommand = myDBChange.GetUpdateCommand
        MyDTAdapt.DeleteCommand = myDBChange.GetDeleteCommand
        MyDTAdapt.InsertCommand = myDBChange.GetInsertCommand
        ' Update writes back only the rows whose state changed, i.e. the rows whose WGS84 columns
        ' were set in the loop.
        MyDTAdapt.Update(myDT)

        myDT.AcceptChanges()


        SQlstring = ""
        SQlstring = "UPDATE "

        ' GEOID is rebuilt after the coordinate save, on the same connection, which is still open.
        SQlstring = SQlstring & MyTable & " SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for PROCESS or TempPROCESS.
    ''' </summary>
    Sub UpdatePROCESSRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempPROCESS "
        Else
            SQlstring = SQlstring & "PROCESS "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for PROP or TempPROP.
    ''' </summary>
    Sub UpdatePROPRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempPROP "
        Else
            SQlstring = SQlstring & "PROP "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for PROPPNTS or TempPROPPNTS.
    ''' </summary>
    Sub UpdatePROPPNTSRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempPROPPNTS "
        Else
            SQlstring = SQlstring & "PROPPNTS "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' Runs the same coordinate pass as UpdateFACILITYRecords over RECEP or TempRECEP. It uses
    ''' SELECT *, so every column is read and saved, and it does not rebuild GEOID.
    ''' </summary>
    Sub UpdateRECEPRecords(ByVal dbpath As String, ByVal temp As Boolean)

        Dim myDT As DataTable

        Dim lngMapProj1 As Integer
        Dim booConstrainXYToUTMZone As Boolean
        booConstrainXYToUTMZone = False
        'This allows you to force the app to leave the northing and easting as they are.  Setting this 
        'to True is comparable to just setting the utm zone.

        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()


        myDT = New DataTable

        SQlstring = "SELECT * FROM "
        If temp = True Then
            SQlstring = SQlstring & "TempRECEP"
        Else
            SQlstring = SQlstring & "RECEP"
        End If

        ' SELECT * hands the command builder the table's key column, which the UPDATE it builds
        ' needs.
        Dim MyDTAdapt As New OleDb.OleDbDataAdapter(SQlstring, mycon)

        myDT.Clear()
        MyDTAdapt.Fill(myDT)

        'Update the Lat and Long

        Dim i As Integer
        Dim NAD27NorthingVar As Double = 0
        Dim NAD27EastingVar As Double = 0

        Dim NAD83NorthingVar As Double = 0
        Dim NAD83EastingVar As Double = 0

        Dim WGS84NorthingVar As Double = 0
        Dim WGS84EastingVar As Double = 0

        Dim WGS84LatVar As Double = 0
        Dim WGS84LongVar As Double = 0
        Dim NAD83LatVar As Double = 0
        Dim NAD83LongVar As Double = 0
        Dim NAD27LatVar As Double = 0
        Dim NAD27LongVar As Double = 0
        Dim AlbersNorthingVar As Double = 0
        Dim AlbersEastingVar As Double = 0
        Dim NAD27AlbersNorthing As Double = 0
        Dim NAD27AlbersEasting As Double = 0
        Dim WGS84AlbersNorthing As Double = 0
        Dim WGS84AlbersEasting As Double = 0

        Dim Eastingvariable As Double
        Dim Northingvariable As Double
        Dim UTMZONEFUE As Integer
        Dim UTMZONEWEICH As Integer
        Dim WestCoast_Zone As Integer

        Dim CoordSysVar As String
        Dim DatumVar As String


        For i = 0 To myDT.Rows.Count - 1 Step 1
            ' Rows missing any of the five inputs are skipped and left unchanged.
            If Not IsDBNull(myDT.Rows(i)("X_USERCOORD")) And Not IsDBNull(myDT.Rows(i)("Y_USERCOORD")) And Not IsDBNull(myDT.Rows(i)("UTMZONE")) And Not IsDBNull(myDT.Rows(i)("COORD_SYS")) And Not IsDBNull(myDT.Rows(i)("DATUM")) Then


                Call GeoInitialize()
                CoordSysVar = myDT.Rows(i)("COORD_SYS")
                DatumVar = myDT.Rows(i)("DATUM")
                UTMZONEFUE = myDT.Rows(i)("UTMZONE")
                Eastingvariable = myDT.Rows(i)("X_USERCOORD")
                Northingvariable = myDT.Rows(i)("Y_USERCOORD")

                Select Case CoordSysVar

                    Case "DD"

                        'get the UTM zone
                        If booConstrainXYToUTMZone Then
                            If Eastingvariable > -120 Then
                                UTMZONEWEICH = 10
                            Else
                                UTMZONEWEICH = 11
                            End If
                        Else
                            UTMZONEWEICH = 0 'UTMZONEWEICH is not applicable, use the utmzone of this facility
                        End If

                        'Find the UTM northing and easting for NAD 83 Datum
                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The DD branch matches the facility version: latitude from Y, longitude
                        ' from X, and the UTM output divided by 1000.
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                        NAD83EastingVar = NAD83EastingVar / 1000
                        NAD83NorthingVar = NAD83NorthingVar / 1000


                        'Find the UTM northing and easting for NAD 27 Datum

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                        NAD27EastingVar = NAD27EastingVar / 1000
                        NAD27NorthingVar = NAD27NorthingVar / 1000

                        'Find the UTM northing and easting for WGS84 Datum
                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                        WGS84EastingVar = WGS84EastingVar / 1000
                        WGS84NorthingVar = WGS84NorthingVar / 1000

                        'Find the Albers northing and easting for NAD 83 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, AlbersEastingVar, AlbersNorthingVar)

                        'Find the Albers northing and easting for NAD 27 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, NAD27AlbersEasting, NAD27AlbersNorthing)

                        'Find the Albers northing and easting for WGS84 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, WGS84AlbersEasting, WGS84AlbersNorthing)

                        'Find the lat long for the corresponding northing and easting for NAD 83 Datum
                        '------------------------------------

                        If DatumVar = "NAD83" Then
                            NAD83LatVar = Northingvariable
                            NAD83LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "NAD83")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, NAD83LatVar, NAD83LongVar)
                        End If

                        'Find the lat long for the corresponding northing and easting for NAD 27 Datum
                        '------------------------------------

                        If DatumVar = "NAD27" Then
                            NAD27LatVar = Northingvariable
                            NAD27LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "NAD27")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, NAD27LatVar, NAD27LongVar)
                        End If

                        'Find the lat long for the corresponding northing and easting for WGS84 Datum
                        '------------------------------------

                        If DatumVar = "WGS84" Then
                            WGS84LatVar = Northingvariable
                            WGS84LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "WGS84")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, WGS84LatVar, WGS84LongVar)
                        End If


                    Case "TA"


                        UTMZONEFUE = 0 'UTMZONEFUE is not applicable because TA is an Albers system


                        'Find the UTM Northing and Easting for NAD 83 Datum ONLY.
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The TA branch feeds the Albers input unscaled, as in the facility
                        ' version.
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                        NAD83EastingVar = NAD83EastingVar / 1000
                        NAD83NorthingVar = NAD83NorthingVar / 1000

                        'Find the UTM Northing and Easting for NAD 27 Datum.
                        '----------------------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                        NAD27EastingVar = NAD27EastingVar / 1000
                        NAD27NorthingVar = NAD27NorthingVar / 1000

                        'Find the UTM Northing and Easting for WGS84 Datum
                        '----------------------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                        WGS84EastingVar = WGS84EastingVar / 1000
                        WGS84NorthingVar = WGS84NorthingVar / 1000

                        'Find the Albers northing and easting for NAD 83 Datum
                        '------------------------------------
                        Call SetDatumInputOutput(DatumVar, "NAD83")

                        If DatumVar = "NAD83" Then
                            AlbersEastingVar = Eastingvariable
                            AlbersNorthingVar = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, AlbersEastingVar, AlbersNorthingVar)

                        End If

                        'Find the Albers northing and easting for NAD 27 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")

                        If DatumVar = "NAD27" Then
                            NAD27AlbersEasting = Eastingvariable
                            NAD27AlbersNorthing = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, NAD27AlbersEasting, NAD27AlbersNorthing)
                        End If


                        'Find the Albers northing and easting for WGS84 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")

                        If DatumVar = "WGS84" Then
                            WGS84AlbersEasting = Eastingvariable
                            WGS84AlbersNorthing = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, WGS84AlbersEasting, WGS84AlbersNorthing)

                        End If

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, NAD83LatVar, NAD83LongVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, NAD27LatVar, NAD27LongVar)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, WGS84LatVar, WGS84LongVar)


                    Case "U10", "U11"

                        If CoordSysVar = "U10" Then
                            WestCoast_Zone = 10
                        Else
                            WestCoast_Zone = 11
                        End If

                        If booConstrainXYToUTMZone Then
                            If WestCoast_Zone = 10 Then
                                UTMZONEWEICH = 11
                            Else
                                UTMZONEWEICH = 10
                            End If

                        Else
                            UTMZONEWEICH = WestCoast_Zone
                        End If

                        ' The U10/U11 branch copies matching-datum input and otherwise scales it
                        ' by 1000 in and out.
                        If DatumVar = "NAD83" And booConstrainXYToUTMZone = False Then
                            NAD83EastingVar = Eastingvariable
                            NAD83NorthingVar = Northingvariable
                            lngMapProj1 = WestCoast_Zone 'lngMapProj1 here is the utm zone
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "NAD83")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                            NAD83EastingVar = NAD83EastingVar / 1000
                            NAD83NorthingVar = NAD83NorthingVar / 1000
                        End If

                        If DatumVar = "NAD27" And booConstrainXYToUTMZone = False Then
                            NAD27EastingVar = Eastingvariable
                            NAD27NorthingVar = Northingvariable
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "NAD27")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                            NAD27EastingVar = NAD27EastingVar / 1000
                            NAD27NorthingVar = NAD27NorthingVar / 1000
                        End If

                        If DatumVar = "WGS84" And booConstrainXYToUTMZone = False Then
                            WGS84EastingVar = Eastingvariable
                            WGS84NorthingVar = Northingvariable
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "WGS84")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                            WGS84EastingVar = WGS84EastingVar / 1000
                            WGS84NorthingVar = WGS84NorthingVar / 1000
                        End If


                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, AlbersEastingVar, AlbersNorthingVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27AlbersEasting, NAD27AlbersNorthing)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84AlbersEasting, WGS84AlbersNorthing)

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD83LatVar, NAD83LongVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27LatVar, NAD27LongVar)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84LatVar, WGS84LongVar)
                    ' Unknown COORD_SYS values skip the row without writing anything.
                    Case Else
                        Continue For
                End Select

                ' The four WGS84 columns are the only values this pass changes in a row.
                myDT.Rows(i)("LON_WGS84") = WGS84LongVar
                myDT.Rows(i)("LAT_WGS84") = WGS84LatVar
                myDT.Rows(i)("UE_WGS84") = WGS84EastingVar
                myDT.Rows(i)("UN_WGS84") = WGS84NorthingVar

            End If

        Next

        'Apply changes to database
        'Update the Datatable to Database
        Dim myDBChange As OleDb.OleDbCommandBuilder
        myDBChange = New OleDb.OleDbCommandBuilder(MyDTAdapt)
        myDBChange.QuotePrefix = "["
        myDBChange.QuoteSuffix = "]"
        MyDTAdapt.UpdateCommand = myDBChange.GetUpdateCommand
        MyDTAdapt.DeleteCommand = myDBChange.GetDeleteCommand
        MyDTAdapt.InsertCommand = myDBChange.GetInsertCommand
        ' Saves every row the loop modified; rows that were skipped stay Unchanged and are not
        ' sent.
        MyDTAdapt.Update(myDT)

        myDT.AcceptChanges()


        mycon.Close()

    End Sub

    ''' <summary>
    ''' Runs the same coordinate pass over STACK or TempSTACK, followed by two key rebuilds: GEOID,
    ''' as in the other tables, and GEOID_STK, which appends the stack id, e.g. 2015_19_SC_SC_800_3
    ''' for STK 3.
    ''' </summary>
    Sub UpdateRELEASERecords(ByVal dbpath As String, ByVal temp As Boolean)

        Dim lngMapProj1 As Integer
        Dim booConstrainXYToUTMZone As Boolean
        booConstrainXYToUTMZone = False
        'This allows you to force the app to leave the northing and easting as they are.  Setting this 
        'to True is comparable to just setting the utm zone.

        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()
        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        Dim MyTable As String = ""
        If temp = True Then
            MyTable = MyTable & "TempSTACK"
        Else
            MyTable = MyTable & "STACK"


        End If

        Dim myDT As New DataTable
        ' SELECT * keeps the key column available to the command builder below.
        SQlstring = "SELECT * FROM " & MyTable

        Dim MyDTAdapt As New OleDb.OleDbDataAdapter(SQlstring, mycon)

        myDT.Clear()
        MyDTAdapt.Fill(myDT)

        'Update the Lat and Long

        Dim i As Integer
        Dim NAD27NorthingVar As Double = 0
        Dim NAD27EastingVar As Double = 0

        Dim NAD83NorthingVar As Double = 0
        Dim NAD83EastingVar As Double = 0

        Dim WGS84NorthingVar As Double = 0
        Dim WGS84EastingVar As Double = 0

        Dim WGS84LatVar As Double = 0
        Dim WGS84LongVar As Double = 0
        Dim NAD83LatVar As Double = 0
        Dim NAD83LongVar As Double = 0
        Dim NAD27LatVar As Double = 0
        Dim NAD27LongVar As Double = 0
        Dim AlbersNorthingVar As Double = 0
        Dim AlbersEastingVar As Double = 0
        Dim NAD27AlbersNorthing As Double = 0
        Dim NAD27AlbersEasting As Double = 0
        Dim WGS84AlbersNorthing As Double = 0
        Dim WGS84AlbersEasting As Double = 0

        Dim Eastingvariable As Double
        Dim Northingvariable As Double
        Dim UTMZONEFUE As Integer
        Dim UTMZONEWEICH As Integer
        Dim WestCoast_Zone As Integer

        Dim CoordSysVar As String
        Dim DatumVar As String


        For i = 0 To myDT.Rows.Count - 1 Step 1
            ' Rows missing any of the five inputs are skipped and keep their stored values.
            If Not IsDBNull(myDT.Rows(i)("X_USERCOORD")) And Not IsDBNull(myDT.Rows(i)("Y_USERCOORD")) And Not IsDBNull(myDT.Rows(i)("UTMZONE")) And Not IsDBNull(myDT.Rows(i)("COORD_SYS")) And Not IsDBNull(myDT.Rows(i)("DATUM")) Then


                Call GeoInitialize()
                CoordSysVar = myDT.Rows(i)("COORD_SYS")
                DatumVar = myDT.Rows(i)("DATUM")
                UTMZONEFUE = myDT.Rows(i)("UTMZONE")
                Eastingvariable = myDT.Rows(i)("X_USERCOORD")
                Northingvariable = myDT.Rows(i)("Y_USERCOORD")

                Select Case CoordSysVar

                    Case "DD"

                        'get the UTM zone
                        If booConstrainXYToUTMZone Then
                            If Eastingvariable > -120 Then
                                UTMZONEWEICH = 10
                            Else
                                UTMZONEWEICH = 11
                            End If
                        Else
                            UTMZONEWEICH = 0 'UTMZONEWEICH is not applicable, use the utmzone of this facility
                        End If

                        'Find the UTM northing and easting for NAD 83 Datum
                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The DD branch: the UTM output for each datum is divided by 1000, as in
                        ' the facility pass.
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                        NAD83EastingVar = NAD83EastingVar / 1000
                        NAD83NorthingVar = NAD83NorthingVar / 1000


                        'Find the UTM northing and easting for NAD 27 Datum

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                        NAD27EastingVar = NAD27EastingVar / 1000
                        NAD27NorthingVar = NAD27NorthingVar / 1000

                        'Find the UTM northing and easting for WGS84 Datum
                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertGeodeticToUTM(Northingvariable, Eastingvariable, UTMZONEWEICH, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                        WGS84EastingVar = WGS84EastingVar / 1000
                        WGS84NorthingVar = WGS84NorthingVar / 1000

                        'Find the Albers northing and easting for NAD 83 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, AlbersEastingVar, AlbersNorthingVar)

                        'Find the Albers northing and easting for NAD 27 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, NAD27AlbersEasting, NAD27AlbersNorthing)

                        'Find the Albers northing and easting for WGS84 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertGeodeticToAlbers(Northingvariable, Eastingvariable, WGS84AlbersEasting, WGS84AlbersNorthing)

                        'Find the lat long for the corresponding northing and easting for NAD 83 Datum
                        '------------------------------------

                        If DatumVar = "NAD83" Then
                            NAD83LatVar = Northingvariable
                            NAD83LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "NAD83")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, NAD83LatVar, NAD83LongVar)
                        End If

                        'Find the lat long for the corresponding northing and easting for NAD 27 Datum
                        '------------------------------------

                        If DatumVar = "NAD27" Then
                            NAD27LatVar = Northingvariable
                            NAD27LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "NAD27")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, NAD27LatVar, NAD27LongVar)
                        End If

                        'Find the lat long for the corresponding northing and easting for WGS84 Datum
                        '------------------------------------

                        If DatumVar = "WGS84" Then
                            WGS84LatVar = Northingvariable
                            WGS84LongVar = Eastingvariable
                        Else
                            Call SetDatumInputOutput(DatumVar, "WGS84")
                            GeoTrans.ConvertGeodeticToGeodetic(Northingvariable, Eastingvariable, WGS84LatVar, WGS84LongVar)
                        End If


                    Case "TA"


                        UTMZONEFUE = 0 'UTMZONEFUE is not applicable because TA is an Albers system


                        'Find the UTM Northing and Easting for NAD 83 Datum ONLY.
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        ' The TA branch: Albers input is passed unscaled, and the UTM outputs are
                        ' divided by 1000.
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                        NAD83EastingVar = NAD83EastingVar / 1000
                        NAD83NorthingVar = NAD83NorthingVar / 1000

                        'Find the UTM Northing and Easting for NAD 27 Datum.
                        '----------------------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                        NAD27EastingVar = NAD27EastingVar / 1000
                        NAD27NorthingVar = NAD27NorthingVar / 1000

                        'Find the UTM Northing and Easting for WGS84 Datum
                        '----------------------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        GeoTrans.ConvertAlbersToUTM(Eastingvariable, Northingvariable, UTMZONEFUE, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                        WGS84EastingVar = WGS84EastingVar / 1000
                        WGS84NorthingVar = WGS84NorthingVar / 1000

                        'Find the Albers northing and easting for NAD 83 Datum
                        '------------------------------------
                        Call SetDatumInputOutput(DatumVar, "NAD83")

                        If DatumVar = "NAD83" Then
                            AlbersEastingVar = Eastingvariable
                            AlbersNorthingVar = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, AlbersEastingVar, AlbersNorthingVar)

                        End If

                        'Find the Albers northing and easting for NAD 27 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "NAD27")

                        If DatumVar = "NAD27" Then
                            NAD27AlbersEasting = Eastingvariable
                            NAD27AlbersNorthing = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, NAD27AlbersEasting, NAD27AlbersNorthing)
                        End If


                        'Find the Albers northing and easting for WGS84 Datum
                        '------------------------------------

                        Call SetDatumInputOutput(DatumVar, "WGS84")

                        If DatumVar = "WGS84" Then
                            WGS84AlbersEasting = Eastingvariable
                            WGS84AlbersNorthing = Northingvariable
                        Else
                            Call GeoTrans.ConvertAlbersToAlbers(Eastingvariable, Northingvariable, WGS84AlbersEasting, WGS84AlbersNorthing)

                        End If

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, NAD83LatVar, NAD83LongVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, NAD27LatVar, NAD27LongVar)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertAlbersToGeodetic(Eastingvariable, Northingvariable, WGS84LatVar, WGS84LongVar)


                    Case "U10", "U11"

                        If CoordSysVar = "U10" Then
                            WestCoast_Zone = 10
                        Else
                            WestCoast_Zone = 11
                        End If

                        If booConstrainXYToUTMZone Then
                            If WestCoast_Zone = 10 Then
                                UTMZONEWEICH = 11
                            Else
                                UTMZONEWEICH = 10
                            End If

                        Else
                            UTMZONEWEICH = WestCoast_Zone
                        End If

                        ' The U10/U11 branch copies matching-datum input; other datums go through
                        ' ConvertUTMToUTM scaled by 1000.
                        If DatumVar = "NAD83" And booConstrainXYToUTMZone = False Then
                            NAD83EastingVar = Eastingvariable
                            NAD83NorthingVar = Northingvariable
                            lngMapProj1 = WestCoast_Zone 'lngMapProj1 here is the utm zone
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "NAD83")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD83EastingVar, NAD83NorthingVar, lngMapProj1)
                            NAD83EastingVar = NAD83EastingVar / 1000
                            NAD83NorthingVar = NAD83NorthingVar / 1000
                        End If

                        If DatumVar = "NAD27" And booConstrainXYToUTMZone = False Then
                            NAD27EastingVar = Eastingvariable
                            NAD27NorthingVar = Northingvariable
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "NAD27")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27EastingVar, NAD27NorthingVar, lngMapProj1)
                            NAD27EastingVar = NAD27EastingVar / 1000
                            NAD27NorthingVar = NAD27NorthingVar / 1000
                        End If

                        If DatumVar = "WGS84" And booConstrainXYToUTMZone = False Then
                            WGS84EastingVar = Eastingvariable
                            WGS84NorthingVar = Northingvariable
                        Else
                            lngMapProj1 = UTMZONEWEICH
                            Call SetDatumInputOutput(DatumVar, "WGS84")
                            GeoTrans.ConvertUTMToUTM(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84EastingVar, WGS84NorthingVar, lngMapProj1)
                            WGS84EastingVar = WGS84EastingVar / 1000
                            WGS84NorthingVar = WGS84NorthingVar / 1000
                        End If


                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, AlbersEastingVar, AlbersNorthingVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27AlbersEasting, NAD27AlbersNorthing)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertUTMToAlbers(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84AlbersEasting, WGS84AlbersNorthing)

                        Call SetDatumInputOutput(DatumVar, "NAD83")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD83LatVar, NAD83LongVar)

                        Call SetDatumInputOutput(DatumVar, "NAD27")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, NAD27LatVar, NAD27LongVar)

                        Call SetDatumInputOutput(DatumVar, "WGS84")
                        Call GeoTrans.ConvertUTMToGeodetic(Eastingvariable * 1000, Northingvariable * 1000, WestCoast_Zone, WGS84LatVar, WGS84LongVar)
                    ' Unknown COORD_SYS values skip the row.
                    Case Else
                        Continue For
                End Select

                myDT.Rows(i)("LON_WGS84") = WGS84LongVar
                myDT.Rows(i)("LAT_WGS84") = WGS84LatVar
                myDT.Rows(i)("UE_WGS84") = WGS84EastingVar
                myDT.Rows(i)("UN_WGS84") = WGS84NorthingVar

            End If

        Next

        'Apply changes to database
        'Update the Datatable to Database
        Dim myDBChange As OleDb.OleDbCommandBuilder
        myDBChange = New OleDb.OleDbCommandBuilder(MyDTAdapt)
        myDBChange.QuotePrefix = "["
        myDBChange.QuoteSuffix = "]"
        MyDTAdapt.UpdateCommand = myDBChange.GetUpdateCommand
        MyDTAdapt.DeleteCommand = myDBChange.GetDeleteCommand
        MyDTAdapt.InsertCommand = myDBChange.GetInsertCommand
        ' Writes back the changed rows before the key updates, which run over every row
        ' regardless.
        MyDTAdapt.Update(myDT)

        myDT.AcceptChanges()

        SQlstring = ""
        SQlstring = "UPDATE " & MyTable & " SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"
        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()


        SQlstring = ""
        ' GEOID_STK extends GEOID with _STK, so each stack row gets its own key.
        SQlstring = "UPDATE " & MyTable & " SET GEOID_STK = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID & ""_"" & STK"
        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()


        mycon.Close()

    End Sub

    ''' <summary>
    ''' The same GEOID rebuild for S_UP or TempS_UP.
    ''' </summary>
    Sub UpdateS_UPRecords(ByVal dbpath As String, ByVal temp As Boolean)
        Dim mycon As New OleDb.OleDbConnection
        Dim SQlstring As String = ""

        mycon = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbpath)
        mycon.Open()

        Dim MyCommand As New OleDb.OleDbCommand
        MyCommand.Connection = mycon

        SQlstring = "UPDATE "
        If temp = True Then
            SQlstring = SQlstring & "TempS_UP "
        Else
            SQlstring = SQlstring & "S_UP "
        End If
        SQlstring = SQlstring & "SET GEOID = FORMAT(YEAR, ""0000;-000"") & ""_"" & CO & ""_"" & AB & ""_"" & DIS & ""_"" & FACID"

        MyCommand.CommandText = SQlstring
        MyCommand.ExecuteNonQuery()

        mycon.Close()

    End Sub

    ''' <summary>
    ''' Moves the shared progress form's bar to inc and shows str. CInt rounds to the nearest
    ''' integer, with halves going to the even one, so 42.5 shows 42 and 43.5 shows 44. A value
    ''' outside the bar's Minimum..Maximum range throws.
    ''' </summary>
    Sub ProgressUpdate(ByVal inc As Single, ByVal str As String)
        GlobalForms.GProgress.ProgressBar1.Value = CInt(inc)
        GlobalForms.GProgress.Label1.Text = str
        ' Refresh repaints the form immediately instead of waiting for the message loop.
        GlobalForms.GProgress.Refresh()
    End Sub

    ''' <summary>
    ''' Replaces the contents of FACLIST with the facilities in a list file. Returns False on
    ''' success and True after an error message. The file starts with the line FACILITY, then two
    ''' lines that are skipped, then one FACID|FNAME|CO|AB|DIS|YEAR line per facility; ORDERN
    ''' numbers the facilities from 1 in file order.
    ''' </summary>
    Function LoadFaclistTable(ByVal filename As String) As Boolean

        Dim swList As IO.StreamReader
        Dim TypeLn As String
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim SQLstring As String
        Dim valarray As String()
        Dim dr As DataRow
        Dim fdt As DataTable
        fdt = New DataTable
        Dim da As OleDbDataAdapter
        Dim orderN As Integer


        Try

            swList = New IO.StreamReader(filename)

            TypeLn = swList.ReadLine

            ' A file whose first line is not FACILITY is rejected before the database is touched.
            ' This includes an empty file, whose first read gives Nothing.
            If TypeLn <> "FACILITY" Then

                MsgBox("The facility list file " & filename & " you chose does not have a valid list type.", MsgBoxStyle.Exclamation)

                swList.Close()
                LoadFaclistTable = True
                Exit Function
            Else
                TypeLn = swList.ReadLine
                TypeLn = swList.ReadLine
            End If

            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CDatabase & "")
            MyCommand = New OleDb.OleDbCommand
            SQLstring = "DELETE * FROM FACLIST"
            MyCommand.CommandText = SQLstring
            MyCommand.Connection = MyConnection

            MyConnection.Open()
            ' The existing rows are deleted before the file is parsed, so a later failure leaves
            ' FACLIST empty.
            MyCommand.ExecuteNonQuery()

            SQLstring = "SELECT * FROM FACLIST"


            da = New OleDbDataAdapter(SQLstring, MyConnection)

            fdt = New DataTable

            ' Fill on the now-empty table loads only the schema, which gives NewRow the FACLIST
            ' columns.
            da.Fill(fdt)


            TypeLn = swList.ReadLine
            orderN = 1
            Do While TypeLn IsNot Nothing

                ' Fields are read by position. A line with fewer than six fields, a blank line
                ' included, raises an index error that the Catch reports, and no row from this run
                ' is saved.
                valarray = Split(TypeLn, "|")
                dr = fdt.NewRow

                dr("ORDERN") = orderN
                dr("FACID") = valarray(0)
                dr("FNAME") = valarray(1)
                dr("CO") = valarray(2)
                dr("AB") = valarray(3)
                dr("DIS") = valarray(4)
                dr("YEAR") = valarray(5)

                fdt.Rows.Add(dr)

                TypeLn = swList.ReadLine
                orderN += 1
            Loop

            'Apply changes to database
            'Update the Datatable to Database
            Dim dbChangeBuild As OleDb.OleDbCommandBuilder
            ' Creating the builder is enough: it attaches to the adapter and supplies the INSERT
            ' that Update uses for the added rows.
            dbChangeBuild = New OleDb.OleDbCommandBuilder(da)
            dbChangeBuild.QuotePrefix = "["
            dbChangeBuild.QuoteSuffix = "]"
            da.Update(fdt)

            swList.Close()
            MyConnection.Close()
            LoadFaclistTable = False

        Catch ex As Exception

            MsgBox("Populating faclist table failed: " + ex.ToString)
            LoadFaclistTable = True

        End Try

    End Function

    ''' <summary>
    ''' Writes every box bound to Source into its record. Mono pushes a binding only when its box
    ''' validates, so values written to the boxes from code (pickers, calculations) need this
    ''' before EndEdit.
    ''' </summary>
    Public Sub PushBoundValues(ByVal Source As BindingSource)
        ' WriteValue errors are swallowed per binding, so a value that does not fit its column
        ' still leaves the other bindings written.
        For Each b As Binding In Source.CurrencyManager.Bindings : Try : b.WriteValue() : Catch : End Try : Next
        ' Only a DataRowView as the current item is cleaned; any other bound object is left as it
        ' is.
        If TypeOf Source.Current Is DataRowView Then BlankEmptyDates(CType(Source.Current, DataRowView).Row)
    End Sub

    ''' <summary>
    ''' Deletes the records of a bound grid's selected rows, which the grid follows: under Mono,
    ''' Rows.Remove on a bound grid drops its last row and leaves the records as they are. The
    ''' rows are taken into a list first, because each delete changes the selection.
    ''' </summary>
    Public Sub DeleteSelectedRows(ByVal Grid As DataGridView)
        For Each Row As DataGridViewRow In Grid.SelectedRows.Cast(Of DataGridViewRow).ToList()
            ' Delete on the row view marks the record Deleted, or removes it outright if it was
            ' only added. The database changes only when its adapter is updated.
            CType(Row.DataBoundItem, DataRowView).Delete()
        Next
    End Sub

    ''' <summary>
    ''' Mono parses an empty box bound to a date as DateTime.MinValue; an empty box is a blank date.
    ''' </summary>
    Private Sub BlankEmptyDates(ByVal Row As DataRow)
        ' A deleted row's current values cannot be read, so the row is skipped.
        If Row.RowState = DataRowState.Deleted Then Exit Sub
        For Each c As DataColumn In Row.Table.Columns
            ' Equals is False for DBNull and for non-date values, so only columns holding exactly
            ' DateTime.MinValue are blanked.
            If Row(c).Equals(Date.MinValue) Then Row(c) = DBNull.Value
        Next
    End Sub

    ''' <summary>
    ''' Takes back the modified rows of Table whose values read as their original ones: the bound
    ''' boxes only wrote their own values back into them (a date without its milliseconds), so
    ''' they have not changed, and the stored values stay for the next update.
    ''' </summary>
    Public Sub AcceptUnchangedRows(ByVal Table As DataTable)
        For Each r As DataRow In Table.Rows
            ' Dates are blanked first, so a MinValue written by an empty box compares equal to an
            ' original DBNull.
            BlankEmptyDates(r)
            ' Values are compared by their ToString text, so a time that differs only in
            ' milliseconds counts as unchanged. RejectChanges restores the original values and the
            ' Unchanged state, so the adapter skips the row.
            If r.RowState = DataRowState.Modified AndAlso Table.Columns.Cast(Of DataColumn).All(Function(c) r(c, DataRowVersion.Original).ToString = r(c).ToString) Then r.RejectChanges()
        Next
    End Sub

End Module
