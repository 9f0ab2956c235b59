' 輸入成績 and the highlighting, from the main window's page and the helper's buttons.
Public Class ScoreEntryTests
    Implements IDisposable

    Public Sub New()
        ' Messages is shared by every test, so it is emptied here for the counts below.
        Messages.Clear()
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The last test turns automark off, so the shared setting is put back for the tests after
        ' it.
        Module1.automark = 1
        Main.Dispose()
    End Sub

    <Fact>
    Public Sub EntersTheScoresAndLogsWhatItCouldNot()
        EnterScores()
        ' Sheet 一年二班 gives these scores; the empty fields are the ones the log lines below
        ' explain, and 1110110 has no row in the gradebook.
        Assert.Equal("S1110101=73 S1110102=72 S1110103=58 S1110104= S1110105= S1110106= S1110107= S1110108=90 S1110109=40 S1110110=", Fields())
        Assert.Contains("name=""S1110101"" value=""73""", Main.WebBrowser1.Text)
        Dim log = IO.File.ReadAllText(Environ("TEMP") & "/toExcelLog.txt")
        For Each line In {"找不到學號 1110110 !", "學號 1110104 的分數欄內沒有任何資料!", "學號 1110105 的分數欄內不是數值資料!",
                          "學號 1110106 的分數欄內為負分!", "學號 1110107 的分數欄內資料超過100分!", "學號 1110103 的成績剛好在及格邊緣! (58分)"}
            Assert.Contains(line, log)
        Next
        ' 58 is logged as borderline, while 40, though also below 60, is not.
        Assert.DoesNotContain("1110109 的成績", log)
        Assert.Equal(2, Messages.Count)
        Assert.Contains("部份成績無法輸入", Messages(0))
        Assert.Contains("暫時儲存成績", Messages(1))
    End Sub

    <Fact>
    Public Sub OnAPageOfStdFieldsFillsThemInTurn()
        Main.WebBrowser1.Navigate("teacher/index-midterm.html")
        EnterScores()
        ' Without S-numbered fields, the scores fill the STD fields in turn, in the gradebook's
        ' row order.
        Assert.Equal("STD=73 STD=72 STD=58", Fields())
        Assert.Equal(2, Messages.Count)
        Assert.Contains("成功輸入", Messages(0))
        Assert.Contains("送出期中評量", Messages(1))
    End Sub

    <Fact>
    Public Sub APageWithoutTheFormWlistEndsInAnError()
        Main.WebBrowser1.Navigate("data/nowlist.html")
        EnterScores()
        Assert.Equal({"小幫手無法輸入成績!!" & vbCrLf & "無法找到相關欄位，請檢查是否在正確的成績輸入視窗!"}, Messages)
    End Sub

    <Fact>
    Public Sub MarksTheFailingScoresRedOnlyWithAutomark()
        Dim red = Function(field As HtmlField) field.style.color = "red"
        EnterScores()
        Assert.Equal("S1110103=58 S1110109=40", Fields(red))
        Module1.automark = 0
        ' Navigating loads the page anew, so the red marks from the first entry are gone before
        ' the second.
        Main.WebBrowser1.Navigate("teacher/index.html")
        EnterScores()
        Assert.Equal("", Fields(red))
    End Sub
End Class
