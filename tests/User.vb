Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the teacher at the program's windows from inside their message loops: a dialog that comes up is
''' answered as a user would, the file dialog with FileToChoose and a message box with OK.
''' </summary>
Friend Module User
    Public ReadOnly Messages As New List(Of String)
    Public FileToChoose As String = IO.Path.GetFullPath("data/gradebook.xlsx")

    Public ReadOnly Property Main As main_Renamed
        Get
            Return norbelor.My.MyProject.Forms.main_Renamed
        End Get
    End Property

    ' Presses 輸入成績 on the main window and runs steps on the helper once it is up.
    Public Sub UseHelper(steps As Action(Of Form5))
        Answering(Sub() Main.Command1.PerformClick(), steps)
    End Sub

    ' Runs action while a timer of its own answers the dialogs that come up. Mono runs no timer's Tick
    ' inside itself, so each action that can open a dialog gets a new timer.
    Public Sub Answering(action As Action, Optional steps As Action(Of Form5) = Nothing)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).ToArray()
                        Select Case dialog.GetType().Name
                            Case "MessageBoxForm"
                                Messages.Add(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
                                Press(dialog, "OK")
                            Case "DialogForm"
                                dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileToChoose
                                Press(dialog, "Open")
                            Case "Form5"
                                If steps Is Nothing Then Continue For
                                timer.Stop()
                                Answering(Sub() steps(dialog))
                        End Select
                    Next
                End Sub
            timer.Start()
            action()
        End Using
    End Sub

    Private Sub Press(dialog As Form, text As String)
        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Sub

    ' A user's pick: setting SelectedIndex alone does not raise SelectionChangeCommitted.
    Public Sub Pick(list As ComboBox, text As String)
        list.SelectedIndex = list.FindStringExact(text)
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    ' From the main window: the helper on the tests' gradebook, its second sheet, columns B and C, then 輸入成績.
    Public Sub EnterScores()
        UseHelper(Sub(helper)
                      helper.Command3.PerformClick()
                      Pick(helper.Combo1, "一年二班")
                      Pick(helper.Combo2, "B")
                      Pick(helper.Combo3, "C")
                      helper.Command5.PerformClick()
                  End Sub)
    End Sub

    ' The page's score fields that pass test, as "name=value" in the page's order.
    Public Function Fields(Optional test As Func(Of HtmlField, Boolean) = Nothing) As String
        Dim all = Main.WebBrowser1.Document.frames("FCONTENT").Forms("wlist").elements
        Return String.Join(" ", From f In all Where f.Name.StartsWith("S") AndAlso (test Is Nothing OrElse test(f)) Select f.Name & "=" & f.Value)
    End Function
End Module
