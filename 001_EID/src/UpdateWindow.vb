Imports System.Threading
Imports System.Net
Imports System.ComponentModel
Imports System.IO

Public Class UpdateWindow

    Private Array(,) As String

    ' Subroutine: PopArray
    ' Function:Pop Global Array
    ' From ListView1 Items
    Public Sub PopArray()

        Dim Length As Integer = ListView1.Items.Count - 1
        Dim Count As Integer = 0
        ReDim Array(Length, 2)

        For Count = 0 To Length
            Array(Count, 0) = ListView1.Items.Item(Count).Text
            Array(Count, 1) = ListView1.Items.Item(Count).SubItems(5).Text
            Array(Count, 2) = ListView1.Items.Item(Count).SubItems(4).Text
        Next

    End Sub

    'Subroutine: ListViewStatusUpdate
    'Function: Update The status 
    'Of what is going on
    Public Sub ListViewStatusUpdate(ByVal Indx As Integer, ByVal Status As String)
        ListView1.Items(Indx).SubItems(3).Text = Status
    End Sub

    Private Sub UpdateWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        StatusLabel1.Text = "Ready"
        ProgressBar1.Visible = False
        StatusLabel3.Visible = False
        Button3.Visible = False

    End Sub

    'Subroutine: LoadListViewColumns
    'Function: 
    'Resets ListView1, Tab1
    'Colums and properties
    Public Sub LoadListViewColumns()

        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.LabelEdit = False
        ListView1.GridLines = True
        ListView1.Columns.Add("Item", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Description", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("FileSize", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", 125, HorizontalAlignment.Left)
        ListView1.Columns.Add("Type", 0, HorizontalAlignment.Left)
        ListView1.Columns.Add("URL", 0, HorizontalAlignment.Left)

    End Sub

    'Subroutine: AddItem
    'Function: 
    'Add item to listview1, tab1
    Public Sub AddItem(ByVal Item As String, ByVal Description As String, ByVal Type As String, ByVal URL As String, ByVal FileSize As String, ByVal Status As String)

        Dim ListItem As New ListViewItem(Item)
        ListItem.SubItems.Add(Description)
        ListItem.SubItems.Add(FileSize)
        ListItem.SubItems.Add(Status)
        ListItem.SubItems.Add(Type)
        ListItem.SubItems.Add(URL)

        ListView1.Items.Add(ListItem)

    End Sub

    'This does not actually change the database stuff
    ' it just makes a pass
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        'Browse through each url

        Dim iX As Integer
        For iX = 0 To UBound(Array)
            'Get the url we want to download stuff from
            Dim DownloadURL As String = Array(iX, 1)
            Dim UpdateLocation As String = ""
            Dim webResponse As Net.HttpWebResponse

            Try
                'Grab the Http response
                webResponse = DirectCast(DirectCast(Net.WebRequest.Create(DownloadURL), Net.HttpWebRequest).GetResponse(), Net.HttpWebResponse)
            Catch ex As Exception
                MessageBox.Show("An error occurred while downloading file.  Please try again later.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim Safe As New DownloadCompleteSafe(AddressOf DownloadComplete)
                Me.Invoke(Safe, True)
                Return
            End Try

            ' Grab File size of update
            Dim fileSize As Long = webResponse.ContentLength

            'Tells the window that a new item has begun downloading
            Dim ChangeTextsSafe As New ChangeTextsSafe(AddressOf ChangeTexts)
            Me.Invoke(ChangeTextsSafe, Array(iX, 0), fileSize, 0, 0)

            'Grab Update Location
            Select Case Array(iX, 2)
                Case "CEIDARS"
                    UpdateLocation = GlobalFunctions.AppFilesPath() + "\Tables\" + System.IO.Path.GetFileName(Array(iX, 1))
                Case "HEALTH"
                    UpdateLocation = GlobalFunctions.AppFilesPath() + "\Tables\" + System.IO.Path.GetFileName(Array(iX, 1))
                Case "UDATABASE"
                    UpdateLocation = GlobalFunctions.AppFilesPath() + "\Templates\" + System.IO.Path.GetFileName(Array(iX, 1))
                Case Else
                    'Do Nothing
            End Select

            'Create a file stream and delete any existing files that you made
            Dim fileStream As New FileStream(UpdateLocation, FileMode.Create)


            Dim dwStopWatch As New System.Diagnostics.Stopwatch

            'Used for calculating the download speed
            Dim stopSpot As Integer = 0
            Dim bytesSoFar As Integer = 0

            'Int Total
            Dim read As Integer

            Try
            Do
                If BackgroundWorker1.CancellationPending = True Then
                    Exit Do
                End If

                'Start timing this read
                dwStopWatch.Start()

                'Byte Array to hold the data coming in 
                Dim bytBuffer(4095) As Byte

                read = webResponse.GetResponseStream().Read(bytBuffer, 0, 4096)

                'increment the byte total
                bytesSoFar += read

                'Call Change Texts every iteration through
                'Actual Percentage of how much has been downloaded
                Dim Percent As Short = If(fileSize > 0, CShort(bytesSoFar / fileSize * 100), 0S)
                Me.Invoke(ChangeTextsSafe, Array(iX, 0), CLng(fileSize), bytesSoFar, Percent)

                If read = 0 Then
                    Exit Do
                End If

                'Write the file stream to the disk
                fileStream.Write(bytBuffer, 0, read)

                dwStopWatch.[Stop]()

                'Fiqure out Average B Per Sec
                stopSpot += 1

                'Every 5 iternations
                If stopSpot >= 5 Then

                    'Call a Value 
                    Dim val As Double = 0

                    'Vales Downloaded in 5 iterations over the elasped milliseconds
                    val = ((4096 * 5) / (dwStopWatch.ElapsedMilliseconds / 1000))
                    dwStopWatch.Reset()
                    stopSpot = 0
                End If

            Loop
            Finally
            'Disable and close everything
            webResponse.GetResponseStream().Close()
            fileStream.Close()
            webResponse.Close()
            End Try

            If BackgroundWorker1.CancellationPending = True Then

                System.IO.File.Delete(UpdateLocation)

                'Download Update has been cancelled
                'Safely pass that throught to the Update Thread
                Dim Safe As New DownloadCompleteSafe(AddressOf DownloadComplete)
                Me.Invoke(Safe, True)

                Return
            End If

            'Change the name of the item status to indicate that the Download and update are complete
            Dim StatusSafe As New StatusListView(AddressOf ListViewStatusUpdate)
            Me.Invoke(StatusSafe, iX, "Successfully Installed")

            Dim UpdateVersion As New UpdateVersion(AddressOf UpdateProgram)
            Me.Invoke(UpdateVersion, Array(iX, 0), Array(iX, 2))

        Next

        Dim Safe2 As New DownloadCompleteSafe(AddressOf DownloadComplete)
        Me.Invoke(Safe2, False)

    End Sub

    Public Delegate Sub UpdateVersion(ByVal Param As String, ByVal FileType As String)
    Public Sub UpdateProgram(ByVal Param As String, ByVal FileType As String)
        ProgressBar1.Visible = False
        StatusLabel3.Visible = False
        StatusLabel1.Text = "Updating version information..."
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'INCREMENT THE UPDATE AMOUNT in the EID for better naming purposes
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Select Case FileType
            Case "CEIDARS"
                StatusLabel1.Text = "Updating version information..."
                GlobalVariables.InstalledVersionCEIDARSTables = CStr(Param)
            Case "HEALTH"
                StatusLabel1.Text = "Updating version information..."
                GlobalVariables.InstalledHealthTableVersion = CStr(Param)
            Case "UDATABASE"
                StatusLabel1.Text = "Updating version information..."
                GlobalVariables.InstalledVersionUserDatabase = CSng(Param)
            Case Else
                'Do nothing
        End Select

        'Update the recent projects file so we can pick up latest changes in settings
        Project.WriteRecentProjects()

    End Sub

    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)

    'Subroutine DownloadComplete
    'Function: Resets the status display when downloading ends
    Public Sub DownloadComplete(ByVal cancelled As Boolean)
        btnDownload.Enabled = False
        btnCancel.Enabled = False
        Button3.Visible = True

        If cancelled Then
            StatusLabel1.Text = "Download Cancelled"
        Else
            StatusLabel1.Text = "Ready"
        End If

        ProgressBar1.Visible = False
        StatusLabel3.Visible = False
    End Sub

    Public Delegate Sub ChangeTextsSafe(ByVal Filename As String, ByVal length As Long, ByVal position As Integer, ByVal percent As Integer)

    'Subroutine: ChangeTexts
    'Function: Updates text on screen
    Public Sub ChangeTexts(ByVal Filename As String, ByVal length As Long, ByVal position As Integer, ByVal percent As Integer)
        StatusLabel1.Visible = True
        StatusLabel3.Visible = True
        ProgressBar1.Visible = True
        StatusLabel1.Text = "Downloading: " & Filename
        StatusLabel3.Text = "Status " & Math.Round(position / 1024, 2) & " KB of " & Math.Round(length / 1024, 2) & "KB (" & percent & "%)"
        ProgressBar1.Value = percent
    End Sub

    'CANCEL BUTTON
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        If BackgroundWorker1.IsBusy = True Then
            BackgroundWorker1.CancelAsync()
        Else
            Me.Close()
        End If
    End Sub

    Public Delegate Sub StatusListView(ByVal Indx As Integer, ByVal Status As String)

    ' THIS BUTTON STARTS THE DOWNLOADS AND UPDATING OF THE UDATABASE
    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click

        StatusLabel1.Visible = True
        ProgressBar1.Visible = True
        StatusLabel3.Visible = True

        btnDownload.Enabled = False

        'Collect the listed updates
        PopArray()

        BackgroundWorker1.RunWorkerAsync()

    End Sub
End Class
