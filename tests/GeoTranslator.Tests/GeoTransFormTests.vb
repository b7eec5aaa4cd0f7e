Imports System.Reflection
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

''' <summary>
''' GeoTransForm converts through its own controls and handlers; the expected values come from
''' ProjNET called directly on the published (EPSG) definitions of the systems.
''' </summary>
Public Class GeoTransFormTests

    ''' <summary>
    ''' NAD27 carries a TOWGS84 shift, so ProjNET can apply a datum change between it and NAD83.
    ''' </summary>
    Const NAD83 = "GEOGCS[""NAD83"",DATUM[""North_American_Datum_1983"",SPHEROID[""GRS 1980"",6378137,298.257222101],TOWGS84[0,0,0,0,0,0,0]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]"
    Const NAD27 = "GEOGCS[""NAD27"",DATUM[""North_American_Datum_1927"",SPHEROID[""Clarke 1866"",6378206.4,294.9786982139006],TOWGS84[-8,160,176,0,0,0,0]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]"
    ''' <summary>
    ''' UTM11 and ALBERS are templates: String.Format puts a geographic system into {0}. UTM11's
    ''' central meridian of -117 is zone 11's.
    ''' </summary>
    Const UTM11 = "PROJCS[""UTM 11N"",{0},PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0],PARAMETER[""central_meridian"",-117],PARAMETER[""scale_factor"",0.9996],PARAMETER[""false_easting"",500000],PARAMETER[""false_northing"",0],UNIT[""metre"",1]]"
    Const ALBERS = "PROJCS[""California Albers"",{0},PROJECTION[""Albers_Conic_Equal_Area""],PARAMETER[""standard_parallel_1"",34],PARAMETER[""standard_parallel_2"",40.5],PARAMETER[""latitude_of_center"",0],PARAMETER[""longitude_of_center"",-120],PARAMETER[""false_easting"",0],PARAMETER[""false_northing"",-4000000],UNIT[""metre"",1]]"

    ''' <summary>
    ''' x is longitude or easting and y is latitude or northing, in degrees or metres. Kilometre
    ''' values must be scaled by the caller.
    ''' </summary>
    Private Shared Function Expected(srcWkt As String, dstWkt As String, x As Double, y As Double) As Double()
        Dim f As New CoordinateSystemFactory()
        Return New CoordinateTransformationFactory().CreateFromCoordinateSystems(f.CreateFromWkt(srcWkt), f.CreateFromWkt(dstWkt)).MathTransform.Transform(New Double() {x, y})
    End Function

    ''' <summary>
    ''' The search includes nested controls, so controls inside containers are found. Index 0 throws
    ''' when no control has the name.
    ''' </summary>
    Private Shared Function Ctl(form As Form, name As String) As Object
        Return form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' Each row gives the input item text, x, y, the output item text and the zone text the form
    ''' must show. The zone is empty for outputs that are not UTM.
    ''' </summary>
    <Theory>
    <InlineData("Lat and Lon/NAD83/decimal degrees", -118.25, 34.05, "UTM/NAD83/meters", "11")>
    <InlineData("Lat and Lon/NAD83/decimal degrees", -118.25, 34.05, "Teale Albers/NAD83/meters", "")>
    <InlineData("Lat and Lon/NAD83/decimal degrees", -118.25, 34.05, "Lat and Lon/NAD27/decimal degrees", "")>
    <InlineData("UTM11/NAD83/kilometers", 384.629445, 3768.404621, "UTM/NAD27/kilometers", "11")>
    <InlineData("Teale Albers/NAD27/meters", 161648.27, -439301.39, "Lat and Lon/NAD83/decimal degrees", "")>
    Public Sub SinglePointMatchesProjNet(input As String, x As Double, y As Double, output As String, zone As String)
        ' Keys are item texts without the unit part. "UTM11/NAD83" and "UTM/NAD83" map to the same
        ' zone-11 definition.
        Dim wkt As New Dictionary(Of String, String) From {
            {"Lat and Lon/NAD83", NAD83}, {"Lat and Lon/NAD27", NAD27}, {"UTM11/NAD83", String.Format(UTM11, NAD83)},
            {"UTM/NAD83", String.Format(UTM11, NAD83)}, {"UTM/NAD27", String.Format(UTM11, NAD27)},
            {"Teale Albers/NAD83", String.Format(ALBERS, NAD83)}, {"Teale Albers/NAD27", String.Format(ALBERS, NAD27)}}
        ' For example, "UTM/NAD27/kilometers" gives "UTM/NAD27".
        Dim key = Function(item As String) item.Substring(0, item.LastIndexOf("/"c))
        ' ProjNET works in metres. For example, 384.629445 km becomes 384629.445 m before the
        ' transform, and results are divided by this factor afterwards.
        Dim km = Function(item As String) If(item.EndsWith("kilometers"), 1000.0, 1.0)
        Dim want = Expected(wkt(key(input)), wkt(key(output)), x * km(input), y * km(input))
        Using frm As New GeoTransForm()
            frm.Show()
            Ctl(frm, "ListBox1").SelectedItem = input
            Ctl(frm, "ListBox2").SelectedItem = output
            ' No button is pressed. The assertions rely on the form's handlers converting when the
            ' text changes.
            Ctl(frm, "TextBox13").Text = x.ToString()
            Ctl(frm, "TextBox14").Text = y.ToString()
            ' Lat and Lon outputs must match within 1e-7 degree. Other outputs must match within 1
            ' cm in the output unit: 0.01 m or 0.00001 km.
            Dim tol = If(output.StartsWith("Lat"), 0.0000001, 0.01 / km(output))
            Assert.Equal(want(0) / km(output), CDbl(Ctl(frm, "TextBox15").Text), tol)
            Assert.Equal(want(1) / km(output), CDbl(Ctl(frm, "TextBox16").Text), tol)
            Assert.Equal(zone, Ctl(frm, "TextBox1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CsvBatchConvertsEveryLine()
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Dim inFile = Path.Combine(dir, "in.csv"), outFile = Path.Combine(dir, "out.csv")
        ' The three data rows describe the same point in decimal degrees, Teale Albers metres and
        ' UTM kilometres. Each row must come out near 384629.445 m, 3768404.621 m.
        File.WriteAllLines(inFile, {"X,Y,COORD_SYS,DATUM,UNITS", "-118.25,34.05,DD,NAD83,DD",
                                    "161561.8266,-439129.5848,ta,NAD83,M", "384.6294454,3768.404621,U11,NAD83,KM"})
        Dim badFile = Path.Combine(dir, "bad.csv")
        ' The second data row has "west" as X, so the run over this file stops partway.
        File.WriteAllLines(badFile, {"X,Y,COORD_SYS,DATUM,UNITS", "-118.25,34.05,DD,NAD83,DD", "west,34.05,DD,NAD83,DD"})
        Using frm As New GeoTransForm()
            frm.Show()
            ' These single-point selections are made before the batch runs, so the check near the
            ' end shows they survive it.
            Ctl(frm, "ListBox1").SelectedItem = "UTM11/NAD83/meters"
            Ctl(frm, "ListBox2").SelectedItem = "UTM/NAD83/kilometers"
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            ' InputFile and OutputFile are private fields. Reflection sets them in place of a file
            ' dialog.
            GetType(GeoTransForm).GetField("InputFile", flags).SetValue(frm, inFile)
            GetType(GeoTransForm).GetField("OutputFile", flags).SetValue(frm, outFile)
            Ctl(frm, "ComboBox1").SelectedItem = "UTM/NAD83/meters"
            ' The run ends with a "Finished" or error message box; close it when it shows.
            Dim t As New Timer With {.Interval = 200}
            ' The timer ticks on the UI thread inside the message box's modal loop. It closes
            ' every open form except frm.
            AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot frm).ToList().ForEach(Sub(f) f.Close())
            t.Start()
            ' A run stopped by a line that is not a number leaves the output free for the next run.
            GetType(GeoTransForm).GetField("InputFile", flags).SetValue(frm, badFile)
            ' The bad file runs first, then the good file writes to the same output path. The
            ' output must then hold only the good run.
            GetType(GeoTransForm).GetMethod("Button3_Click", flags).Invoke(frm, {Nothing, EventArgs.Empty})
            GetType(GeoTransForm).GetField("InputFile", flags).SetValue(frm, inFile)
            GetType(GeoTransForm).GetMethod("Button3_Click", flags).Invoke(frm, {Nothing, EventArgs.Empty})
            t.Stop()
            ' The single-point tab keeps its own input units and output after the run.
            Ctl(frm, "TextBox13").Text = "384629"
            ' 384629 m in UTM 11 NAD83 becomes 384.629 km. Only the unit changes.
            Assert.Equal("384.629", Ctl(frm, "TextBox15").Text)
        End Using
        Dim lines = File.ReadAllLines(outFile)
        Directory.Delete(dir, True)
        ' Three lines for the header plus three rows. Nothing from the stopped run remains.
        Assert.Equal(4, lines.Length)
        Assert.Equal("X,Y,ZONE,COORD_SYS,DATUM,UNITS", lines(0))
        For Each l In lines.Skip(1)
            Dim f = l.Split(","c)
            Assert.Equal(384629.445, CDbl(f(0)), 0.01)
            Assert.Equal(3768404.621, CDbl(f(1)), 0.01)
            ' Fields 2 to 5 are zone "11", "UTM", "NAD83" and " meters", with a leading space.
            Assert.Equal({"11", "UTM", "NAD83", " meters"}, f.Skip(2))
        Next
    End Sub

End Class
