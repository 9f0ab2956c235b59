' Build, start and the helper's five steps, from the program's own start.
Public Class ProgramTests
    Implements IDisposable

    ''' <summary>
    ''' Disposing the default instance makes the next use of Main build a new main window, so each
    ''' test starts on a freshly loaded page.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
    End Sub

    <Fact>
    Public Sub SubMainOpensTheMainWindowOnTheConfiguredPage()
        Dim shown As String = Nothing
        ' Module1.Main blocks in Application.Run until the main window closes, so the timer reads
        ' the shown source and closes the window from inside that loop.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       shown = Main.WebBrowser1.Text
                                       Main.Close()
                                   End Sub
            timer.Start()
            Module1.Main()
        End Using
        ' The text is the source of the FCONTENT frame, or of the page where it has none, so this
        ' holds only when the configured url leads to the page with the form wlist.
        Assert.Contains("<form name=""wlist"">", shown)
    End Sub

    <Fact>
    Public Sub TheHelperOpensModallyAtStep1EachTimeAndCancelClosesIt()
        Main.Show()
        For Each time In {1, 2}
            Dim status As String = Nothing
            ' Command3 moves the helper to step 2, so a helper kept from the first round would
            ' read step 2 here; Command1 then closes it.
            UseHelper(Sub(helper)
                          status = helper.ToolStripStatusLabel1.Text
                          Assert.True(helper.Modal)
                          helper.Command3.PerformClick()
                          helper.Command1.PerformClick()
                      End Sub)
            Assert.StartsWith("步驟 1/5", status)
        Next
        Assert.True(Main.Visible)
    End Sub

    <Fact>
    Public Sub ChoosingAGradebookListsItsSheets()
        Main.Show()
        Dim sheets As String() = Nothing, status As String = Nothing
        UseHelper(Sub(helper)
                      helper.Command3.PerformClick()
                      ' GetItemText gives each entry as shown: the prompt first, then the
                      ' workbook's sheet names in order.
                      sheets = helper.Combo1.Items.Cast(Of Object).Select(AddressOf helper.Combo1.GetItemText).ToArray()
                      status = helper.ToolStripStatusLabel1.Text
                      helper.Command1.PerformClick()
                  End Sub)
        Assert.Equal({"請選擇合適的班級(頁面)", "一年一班", "一年二班"}, sheets)
        Assert.StartsWith("步驟 2/5", status)
    End Sub

    ' Each pick's step, with "+" where 輸入成績 shows.
    <Fact>
    Public Sub PickingSheetAndColumnsWalksStepsThreeToFive()
        Main.Show()
        Dim steps As New List(Of String)
        UseHelper(Sub(helper)
                      Dim pickAndNote = Sub(list As ComboBox, text As String)
                                            Pick(list, text)
                                            steps.Add(Left(helper.ToolStripStatusLabel1.Text, 6) & If(helper.Command5.Visible, "+", ""))
                                        End Sub
                      helper.Command3.PerformClick()
                      pickAndNote(helper.Combo1, "一年二班")
                      pickAndNote(helper.Combo2, "B")
                      pickAndNote(helper.Combo3, "B")
                      pickAndNote(helper.Combo3, "C")
                      pickAndNote(helper.Combo3, "請指定「成績」所在欄位")
                      pickAndNote(helper.Combo3, "C")
                      pickAndNote(helper.Combo2, "請指定「學號」所在欄位")
                      pickAndNote(helper.Combo1, "一年一班")
                      helper.Command1.PerformClick()
                  End Sub)
        ' Each entry is the first six characters, as 步驟 3/5. Column B for both fields stays at
        ' step 4, only a distinct score column shows 輸入成績, clearing either column hides it, and
        ' another sheet goes back to step 3.
        Assert.Equal({"步驟 3/5", "步驟 4/5", "步驟 4/5", "步驟 5/5+", "步驟 5/5", "步驟 5/5+", "步驟 5/5", "步驟 3/5"}, steps)
    End Sub
End Class
