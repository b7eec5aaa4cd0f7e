Imports System.Windows.Forms

''' <summary>
''' Answers the modal windows a user action opens: each new modal form (dialog, message box or
''' file dialog) gets the next answer in turn, given on the UI thread while it is shown.
''' </summary>
Public Module Dialogs

    Public Sub Answer(ByVal Action As Action, ParamArray Answers() As Action(Of Form))
        Dim Seen As New HashSet(Of Form)
        Dim Given As Integer = 0
        Dim Timers As New List(Of Timer)
        Dim Arm As Action = Nothing
        Arm = Sub()
                  Dim Tick As New Timer With {.Interval = 200}
                  Timers.Add(Tick)
                  AddHandler Tick.Tick, Sub()
                                            Dim Top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                            If Top Is Nothing OrElse Seen.Contains(Top) OrElse Given = Answers.Length Then Exit Sub
                                            Seen.Add(Top)
                                            Given += 1
                                            ' A timer does not tick again while its handler runs, so windows the answer opens need a new one.
                                            Tick.Stop()
                                            Arm()
                                            Answers(Given - 1)(Top)
                                        End Sub
                  Tick.Start()
              End Sub
        Arm()
        Try
            Action()
        Finally
            Timers.ForEach(Sub(t) t.Dispose())
        End Try
        Assert.Equal(Answers.Length, Given)
    End Sub

    ''' <summary>Presses the message box (or any dialog) button that gives Result.</summary>
    Public Function Press(ByVal Result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = Result
    End Function

    ''' <summary>Types a path into a file dialog and accepts it.</summary>
    Public Function PickFile(ByVal FileName As String) As Action(Of Form)
        Return Sub(f)
                   Dim All = f.Controls.Cast(Of Control)()
                   Dim Label = All.First(Function(c) c.Text = "File name:")
                   All.First(Function(c) TypeOf c Is ComboBox AndAlso Math.Abs(c.Top - Label.Top) < 10).Text = FileName
                   CType(All.First(Function(c) TypeOf c Is Button AndAlso (c.Text = "Open" OrElse c.Text = "Save")), Button).PerformClick()
               End Sub
    End Function
End Module
