''' <summary>
''' Opens each kind of page as a tab in FMain.TabControl1. The "/"-separated OpenedTabs list is
''' the only record used to find or close a tab. Its position i is taken as tab index i, so both
''' must be added to and removed from in the same order.
''' </summary>
Module TabPages
    ''' <summary>
    ''' Opens a report in a tab, or selects the tab already showing it. The value "New" makes an
    ''' untitled report; any other value is a path, and its file name becomes both the tab title and
    ''' the list entry.
    ''' </summary>
    Public Sub AddReportTab(FileName As String)
        Dim tmpPanel As New Panel
        Dim tmpReport As New ReportPage
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0

        ' The literal "New" asks for a blank report rather than naming a file, so this branch
        ' makes no file check.
        If FileName = "New" Then
            FileName = "*New Report " & NewReportCount
            ' The counter is read before it is bumped. With NewReportCount = 3 the title is "*New
            ' Report 3" and the next new report gets 4. The bump happens even if the duplicate
            ' check below then exits.
            NewReportCount = NewReportCount + 1

            ' Titles are matched by position after splitting on "/", which no file name or fixed
            ' title contains, so a title containing a comma stays one entry.
            tmpArr = Split(OpenedTabs, "/")
            Dim tmpsize As Object = UBound(tmpArr)
            For Each tmpx As String In tmpArr
                ' Entries are read by index cnt, which rises once per entry, so a match on the
                ' third entry selects tab 2. When OpenedTabs is empty, Split yields one empty
                ' entry, which a generated title never equals.
                If tmpArr(cnt) = FileName Then
                    ' tab already open
                    FMain.TabControl1.SelectedIndex = cnt
                    Exit Sub
                End If
                cnt = cnt + 1
            Next

            ' ReportFile is set only after the duplicate check, so selecting an already open tab
            ' leaves it unchanged.
            ReportFile = FileName

            tmpPanel.Dock = DockStyle.Fill

            tmpReport.SetNewReport(True)

            tmpReport.Dock = DockStyle.Fill
            ' A form must have TopLevel set to False before it can be added to another control's
            ' Controls collection; otherwise WinForms raises an exception.
            tmpReport.TopLevel = False
            tmpPanel.Controls.Add(tmpReport)
            tmpReport.Show()
            tp.Controls.Add(tmpPanel)
            tp.Text = FileName
            ' The tab is appended at the end of TabControl1. The entry that UpdateTabList adds
            ' below must land at the same position, or later lookups would select or close the
            ' wrong tab.
            FMain.TabControl1.Controls.Add(tp)
            FMain.TabControl1.SelectedTab = tp
            FMain.TabControl1.Show()

            'Add tab to list
            UpdateTabList("ADD", FileName)
            ' The prompt comes after the tab is shown and listed, so answering No still leaves the
            ' new report open. Answering Yes calls the page's own SaveReport.
            If MsgBox("Do you want to save the report now?", vbYesNo) = vbYes Then
                tmpReport.SaveReport()
            End If

        Else
            ' See if file exists
            If FileExists(FileName) Then
                ' Existing files are matched on file name alone. Two paths in different folders
                ' with the same file name therefore share one tab, and opening the second just
                ' selects the first.
                tmpArr = Split(OpenedTabs, "/")
                Dim tmpsize As Object = UBound(tmpArr)
                For Each tmpx As String In tmpArr
                    If tmpArr(cnt) = System.IO.Path.GetFileName(FileName) Then
                        ' tab already open
                        FMain.TabControl1.SelectedIndex = cnt
                        Exit Sub
                    End If
                    cnt = cnt + 1
                Next

                ' ReportFile holds the full path, while the tab title and the list entry use only
                ' the file name.
                ReportFile = FileName

                tmpPanel.Dock = DockStyle.Fill


                tmpReport.Dock = DockStyle.Fill
                tmpReport.TopLevel = False
                tmpReport.SetNewReport(False)
                tmpPanel.Controls.Add(tmpReport)
                tmpReport.Show()
                tp.Controls.Add(tmpPanel)
                tp.Text = System.IO.Path.GetFileName(FileName)
                FMain.TabControl1.Controls.Add(tp)
                FMain.TabControl1.SelectedTab = tp


                'Add tab to list
                UpdateTabList("ADD", System.IO.Path.GetFileName(FileName))
            Else
                ' A missing file adds no tab and no list entry.
                MsgBox("The file " & FileName & " does not appear to exist in your project folder.", MsgBoxStyle.Exclamation, Title:="File Not Found")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Follows the same flow as AddReportTab but for list pages, passing SubType to the page as its
    ''' list type. New lists take their title from NewListCount and get no save prompt.
    ''' </summary>
    Public Sub AddListTab(FileName As String, SubType As String)
        Dim tmpPanel As New Panel
        Dim tmpList As New ListPage
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0

        If FileName = "New" Then
            FileName = "*New List " & NewListCount
            NewListCount = NewListCount + 1

            tmpArr = Split(OpenedTabs, "/")
            Dim tmpsize As Object = UBound(tmpArr)
            For Each tmpx As String In tmpArr
                If tmpArr(cnt) = FileName Then
                    ' tab already open
                    FMain.TabControl1.SelectedIndex = cnt
                    Exit Sub
                End If
                cnt = cnt + 1
            Next
            tmpPanel.Dock = DockStyle.Fill
            ' The generated title, such as "*New List 0", also becomes the list's name.
            tmpList.SetListName(FileName)
            tmpList.SetNewList(True)
            tmpList.SetListType(SubType)
            tmpList.Dock = DockStyle.Fill
            tmpList.TopLevel = False
            ' A new list has no file yet, so saving and restoring are disabled here and enabled in
            ' the file branch below.
            tmpList.SaveToolStripMenuItem.Enabled = False
            tmpList.RestoreListToolStripMenuItem.Enabled = False
            tmpPanel.Controls.Add(tmpList)
            tmpList.Show()
            tp.Controls.Add(tmpPanel)
            tp.Text = FileName
            FMain.TabControl1.Controls.Add(tp)
            FMain.TabControl1.SelectedTab = tp

            'Add tab to list
            UpdateTabList("ADD", FileName)
        Else
            ' See if file exists
            If FileExists(FileName) Then
                tmpArr = Split(OpenedTabs, "/")
                Dim tmpsize As Object = UBound(tmpArr)
                For Each tmpx As String In tmpArr
                    If tmpArr(cnt) = System.IO.Path.GetFileName(FileName) Then
                        ' tab already open
                        FMain.TabControl1.SelectedIndex = cnt
                        Exit Sub
                    End If
                    cnt = cnt + 1
                Next
                tmpPanel.Dock = DockStyle.Fill


                tmpList.Dock = DockStyle.Fill
                tmpList.TopLevel = False
                ' Unlike the tab title, the page receives the full path as its list name.
                tmpList.SetListName(FileName)
                tmpList.SetNewList(False)
                tmpList.SetListType(SubType)
                tmpList.SaveToolStripMenuItem.Enabled = True
                tmpList.RestoreListToolStripMenuItem.Enabled = True
                tmpPanel.Controls.Add(tmpList)
                tmpList.Show()
                tp.Controls.Add(tmpPanel)
                tp.Text = System.IO.Path.GetFileName(FileName)
                FMain.TabControl1.Controls.Add(tp)
                FMain.TabControl1.SelectedTab = tp

                'Add tab to list
                UpdateTabList("ADD", System.IO.Path.GetFileName(FileName))
            Else
                MsgBox("The file " & FileName & " does not appear to exist in your project folder.", MsgBoxStyle.Exclamation, Title:="File Not Found")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Opens the start page under the caller's title with no file check; a second call with the
    ''' same title selects the existing tab.
    ''' </summary>
    Public Sub AddStartTab(FileName As String)
        Dim tmpPanel As New Panel
        Dim tmpPG As New StartPage
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0

        tmpArr = Split(OpenedTabs, "/")
        Dim tmpsize As Object = UBound(tmpArr)
        For Each tmpx As String In tmpArr
            If tmpArr(cnt) = FileName Then
                ' tab already open
                FMain.TabControl1.SelectedIndex = cnt
                Exit Sub
            End If
            cnt = cnt + 1
        Next

        tmpPanel.Dock = DockStyle.Fill


        tmpPG.Dock = DockStyle.Fill
        tmpPG.TopLevel = False
        tmpPanel.Controls.Add(tmpPG)
        tmpPG.Show()
        tp.Controls.Add(tmpPanel)
        ' The title is stored in OpenedTabs as given. It must not contain "/", or it would split
        ' into two entries and shift every later position.
        tp.Text = FileName
        FMain.TabControl1.Controls.Add(tp)
        FMain.TabControl1.SelectedTab = tp

        'Add tab to list
        UpdateTabList("ADD", FileName)
    End Sub
    ''' <summary>
    ''' Closes the first tab whose list entry matches the file-name part of Filename, so either a
    ''' full path or a plain title works. Nothing happens when no entry matches.
    ''' </summary>
    Public Sub CloseOpenTab(Filename As String)
        Dim tmpArr() As String
        Dim cnt As Integer = 0
        tmpArr = Split(OpenedTabs, "/")
        Dim tmpsize As Object = UBound(tmpArr)
        For Each tmpx As String In tmpArr
            If tmpArr(cnt) = System.IO.Path.GetFileName(Filename) Then
                FMain.TabControl1.Focus() ' Mono's TabControl fails to remove a page that holds the focused control.
                ' The tab is removed at the same index where its entry was found, and then the
                ' entry is deleted, which keeps tab positions and list positions aligned.
                FMain.TabControl1.Controls.RemoveAt(cnt)
                UpdateTabList("DELETE", System.IO.Path.GetFileName(Filename))
                Exit Sub
            End If
            cnt = cnt + 1
        Next


    End Sub
    ''' <summary>
    ''' Facility explorer tabs are keyed by Title alone and have no file behind them, so each title
    ''' opens at most one tab.
    ''' </summary>
    Public Sub AddFacilityExplorerTab(Title As String)
        Dim tmpPanel As New Panel
        Dim tmpPG As New FacilityExplorer
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0

        tmpArr = Split(OpenedTabs, "/")
        Dim tmpsize As Object = UBound(tmpArr)
        For Each tmpx As String In tmpArr
            If tmpArr(cnt) = Title Then
                ' tab already open
                FMain.TabControl1.SelectedIndex = cnt
                Exit Sub
            End If
            cnt = cnt + 1
        Next

        tmpPanel.Dock = DockStyle.Fill


        tmpPG.Dock = DockStyle.Fill
        tmpPG.TopLevel = False
        tmpPanel.Controls.Add(tmpPG)
        tmpPG.Show()
        tp.Controls.Add(tmpPanel)
        tp.Text = Title
        FMain.TabControl1.Controls.Add(tp)
        FMain.TabControl1.SelectedTab = tp

        'Add tab to list
        UpdateTabList("ADD", Title)
    End Sub
    ''' <summary>
    ''' Uses the same pattern as AddFacilityExplorerTab, hosting an AreawideExplorer form.
    ''' </summary>
    Public Sub AddAreawideExplorerTab(Title As String)
        Dim tmpPanel As New Panel
        Dim tmpPG As New AreawideExplorer
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0

        tmpArr = Split(OpenedTabs, "/")
        Dim tmpsize As Object = UBound(tmpArr)
        For Each tmpx As String In tmpArr
            If tmpArr(cnt) = Title Then
                ' tab already open
                FMain.TabControl1.SelectedIndex = cnt
                Exit Sub
            End If
            cnt = cnt + 1
        Next

        tmpPanel.Dock = DockStyle.Fill


        tmpPG.Dock = DockStyle.Fill
        tmpPG.TopLevel = False
        tmpPanel.Controls.Add(tmpPG)
        tmpPG.Show()
        tp.Controls.Add(tmpPanel)
        tp.Text = Title
        FMain.TabControl1.Controls.Add(tp)
        FMain.TabControl1.SelectedTab = tp

        'Add tab to list
        UpdateTabList("ADD", Title)
    End Sub
    ''' <summary>
    ''' Uses the same pattern as AddFacilityExplorerTab, hosting a ReceptorExplorer form.
    ''' </summary>
    Public Sub AddReceptorExplorerTab(Title As String)
        Dim tmpPanel As New Panel
        Dim tmpPG As New ReceptorExplorer
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0

        tmpArr = Split(OpenedTabs, "/")
        Dim tmpsize As Object = UBound(tmpArr)
        For Each tmpx As String In tmpArr
            If tmpArr(cnt) = Title Then
                ' tab already open
                FMain.TabControl1.SelectedIndex = cnt
                Exit Sub
            End If
            cnt = cnt + 1
        Next

        tmpPanel.Dock = DockStyle.Fill


        tmpPG.Dock = DockStyle.Fill
        tmpPG.TopLevel = False
        tmpPanel.Controls.Add(tmpPG)
        tmpPG.Show()
        tp.Controls.Add(tmpPanel)
        tp.Text = Title
        FMain.TabControl1.Controls.Add(tp)
        FMain.TabControl1.SelectedTab = tp

        'Add tab to list
        UpdateTabList("ADD", Title)
    End Sub

    ''' <summary>
    ''' Opens a query page the way AddReportTab opens reports. Instead of prompting to save, it sets
    ''' the QueryFile global and the FQueries menu items.
    ''' </summary>
    Public Sub AddQueryTab(FileName As String)
        Dim tmpPanel As New Panel
        Dim tmpQuery As New QueryPage
        Dim tp As New TabPage
        Dim tmpArr() As String
        Dim cnt As Integer = 0


        If FileName = "New" Then
            FileName = "*New Query " & NewQueryCount
            NewQueryCount = NewQueryCount + 1
            tmpArr = Split(OpenedTabs, "/")
            Dim tmpsize As Object = UBound(tmpArr)
            For Each tmpx As String In tmpArr
                If tmpArr(cnt) = FileName Then
                    ' tab already open
                    FMain.TabControl1.SelectedIndex = cnt
                    Exit Sub
                End If
                cnt = cnt + 1
            Next

            ' For a new query, QueryFile holds "New" rather than the generated title, while the
            ' tab and the list use "*New Query N".
            QueryFile = "New"
            tmpPanel.Dock = DockStyle.Fill
            tmpQuery.Dock = DockStyle.Fill
            tmpQuery.SetNewQuery(True)
            tmpQuery.TopLevel = False
            tmpPanel.Controls.Add(tmpQuery)
            tmpQuery.Show()
            tp.Controls.Add(tmpPanel)
            tp.Text = FileName
            FMain.TabControl1.Controls.Add(tp)
            FMain.TabControl1.SelectedTab = tp
            ' These menu items belong to FQueries, not to the page just created. They are disabled
            ' for a new query and enabled when a file is opened.
            FQueries.SaveToolStripMenuItem.Enabled = False
            FQueries.RestoreQueryStatementToolStripMenuItem.Enabled = False
            'Add tab to list
            UpdateTabList("ADD", FileName)
        Else
            ' See if file exists
            If FileExists(FileName) Then
                tmpArr = Split(OpenedTabs, "/")
                Dim tmpsize As Object = UBound(tmpArr)
                For Each tmpx As String In tmpArr
                    If tmpArr(cnt) = System.IO.Path.GetFileName(FileName) Then
                        ' tab already open
                        FMain.TabControl1.SelectedIndex = cnt
                        Exit Sub
                    End If
                    cnt = cnt + 1
                Next

                ' As with ReportFile, QueryFile is set only after the duplicate check and only for
                ' an existing file.
                QueryFile = FileName

                tmpPanel.Dock = DockStyle.Fill


                tmpQuery.Dock = DockStyle.Fill
                tmpQuery.SetNewQuery(False)
                tmpQuery.TopLevel = False
                tmpPanel.Controls.Add(tmpQuery)
                tmpQuery.Show()
                tp.Controls.Add(tmpPanel)
                tp.Text = System.IO.Path.GetFileName(FileName)
                FMain.TabControl1.Controls.Add(tp)
                FMain.TabControl1.SelectedTab = tp
                FQueries.SaveToolStripMenuItem.Enabled = True
                FQueries.RestoreQueryStatementToolStripMenuItem.Enabled = True
                'Add tab to list
                UpdateTabList("ADD", System.IO.Path.GetFileName(FileName))
            Else
                ' A missing file leaves QueryFile and the FQueries menu items as they were.
                MsgBox("The file " & FileName & " does not appear to exist in your project folder.", MsgBoxStyle.Exclamation, Title:="File Not Found")
            End If

        End If
    End Sub

End Module
