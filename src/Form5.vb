' Runs a five-step wizard that copies student scores from an Excel workbook into the score fields
' of the page shown in main_Renamed.WebBrowser1. The user opens a workbook with Command3, then
' picks a sheet in Combo1, the id column in Combo2 and the score column in Combo3. subShowStatus
' reveals the next control at each step, and Command5 is shown only at step 5. Command5 reads the
' ids from the page's mStd_id fields and looks each one up in the active sheet. It checks and
' rounds each score and writes it into the matching page field. Problems and near-failing scores
' go to a log file in the TEMP folder, which is opened when there is something to report.
Option Strict Off
Option Explicit On
Imports Excel = Microsoft.Office.Interop.Excel
Friend Class Form5
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Holds the cell that Find returned for the current student id, or Nothing when the id is not
	''' in the column.
	''' </summary>
	Dim idCell As Object
	Dim excelApp As Excel.Application
	Dim sheet As Object
	''' <summary>
	''' Holds the 1-based index of the chosen sheet, taken from the Key of the selected
	''' ComboboxItem.
	''' </summary>
	Dim pgno As Byte
    ''' <summary>
    ''' Holds a single column letter from A to Z, used to build the search range, for example
    ''' "B1:B255".
    ''' </summary>
    Dim idcolumn As String
    ''' <summary>
    ''' Holds the 1-based column number passed to Cells(row, column); for example, "C" gives 3.
    ''' </summary>
    Dim scorecolumn As Byte
	Dim scoreText As String
	''' <summary>
	''' Serves as a loop counter shared by every handler on the form.
	''' </summary>
	Dim i As Short
	''' <summary>
	''' Set on Load from the TEMP variable; the log file toExcelLog.txt is written to this folder.
	''' </summary>
	Dim tmpDir As String
	
	
	''' <summary>
	''' Pairs a sheet name with its 1-based sheet index, so the chosen item can activate the sheet
	''' by number. The placeholder entry uses 0.
	''' </summary>
	Private Class ComboboxItem	
		Private t As String
		Private v As Integer
		
		Public Sub New(ByVal Text As String, ByVal Key As Integer)			
			t = Text
			v = Key
		End Sub
		
		Public Property Text As String
            Get
                Return t
            End Get
            Set(value As String)
                t = value
            End Set
        End Property
		
		Public Property Key As Integer
            Get
                Return v
            End Get
            Set(value As Integer)
                v = value
            End Set
        End Property
	End Class
	
	''' <summary>
	''' Drops the form's Excel references and closes the form; Command5 also ends this way.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		idCell = Nothing
		sheet = Nothing
		excelApp = Nothing
		
		Me.Close()
		
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		
        OpenFileDialog1.FileName = "" 'Enables the user to open the same file over and over again
        OpenFileDialog1.ShowReadOnly = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Filter = "Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
        OpenFileDialog1.InitialDirectory = filepath
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName.Length = 0 Then
            Exit Sub
        End If
		
        ' Keeps the folder up to and including the last backslash, so the next dialog starts
        ' there; for example, "C:\grades\a.xlsx" gives "C:\grades\".
        filepath = Mid(OpenFileDialog1.FileName, 1, InStrRev(OpenFileDialog1.FileName, "\"))
		
        ' Clearing the reference first makes the check below always true, so each open starts a
        ' new Excel instance.
        excelApp = Nothing
        If excelApp Is Nothing Then
            excelApp = CreateObject("Excel.Application")
        End If
		
        excelApp.Visible = True

        If readonly_Renamed = 1 Then
            excelApp.Workbooks.Open(OpenFileDialog1.FileName, ReadOnly:=True)
        Else
            excelApp.Workbooks.Open(OpenFileDialog1.FileName)
        End If
		 
        ' Workbooks(1) is the file just opened in the new instance.
        excelApp.Workbooks(1).Activate()
        sheet = excelApp.ActiveSheet
        Combo1.Items.Clear()

        ' The placeholder sits at index 0 with key 0. Sheets follow with keys 1 to Count, matching
        ' Sheets(i).
        Combo1.Items.Add(New ComboboxItem("請選擇合適的班級(頁面)", 0))
        For i = 1 To excelApp.ActiveWorkbook.Sheets.Count
            Combo1.Items.Add(New ComboboxItem(excelApp.ActiveWorkbook.Sheets(i).Name, i))
        Next
        subShowStatus(2)
        Me.Activate()
		
	End Sub
	
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		
		Dim fieldName, stdid() As String
		Dim result As Short
		Dim failures, idIndex As Byte
		Dim LogFile As System.IO.StreamWriter
		Dim reminders As String
		
		' Slots 1 to 255 hold ids; slot 0 stays unused because idIndex starts at 1.
		ReDim stdid(255)
		
		' Passing False overwrites the log left by an earlier run.
		LogFile = My.Computer.FileSystem.OpenTextFileWriter(tmpDir & "\toExcelLog.txt", False)
		LogFile.WriteLine(Today & vbCrLf & "==== 小幫手: 成績輸入異常狀況回報 ====")
		
		' From here on, a failing page or Excel call continues at the next statement. Err is
		' checked after the id pass and after each student.
		On Error Resume Next
		Err.Clear()
		
		' A value of 1 means each score field is named "S" plus the student id. Any element named
		' "STD" switches this to 0, so every score field is "STD" and fields are matched by their
		' order alone.
		Dim fieldsNamedById As Byte = 1
		idIndex = 1
		With main_Renamed.WebBrowser1.Document.DomDocument.frames("FCONTENT").Document.Forms("wlist")
			For i = 0 To (.elements.length - 1)
				If (.elements(i).Name = "mStd_id") Then
					stdid(idIndex) = .elements(i).Value
					StatusBar1.Text = "驗證學號 " & stdid(idIndex) & " 欄位..."
					idIndex = idIndex + 1
				End If
				If (.elements(i).Name = "STD") Then
					fieldsNamedById = 0
				End If
			Next
			
			' An error in the id pass, such as a missing frame or form, stops the run and closes
			' this form.
			If Err.Number <> 0 Then
				LogFile.Close()
				Call MsgBox("小幫手無法輸入成績!!" & vbCrLf & "無法找到相關欄位，請檢查是否在正確的成績輸入視窗!", MsgBoxStyle.Critical, "錯誤")
				Call Command1.PerformClick()
				Exit Sub
			End If
			
			failures = 0
			reminders = ""
			' The second pass starts again at the first id. idIndex moves on only when a score
			' field matches, so score fields must come in the same order as the mStd_id fields.
			idIndex = 1
			For i = 0 To (.elements.length - 1)
				
				If Len(stdid(idIndex)) > 0 Then
					StatusBar1.Text = "輸入 " & stdid(idIndex) & " 的成績..."
				End If
				
				If fieldsNamedById = 0 Then
					fieldName = "STD"
				Else
					fieldName = "S" & stdid(idIndex)
				End If
				
				If (.elements(i).Name = fieldName) Then
					
					' Searches rows 1 to 255 of the id column.
					idCell = excelApp.ActiveWorkbook.ActiveSheet.Range(idcolumn & "1:" & idcolumn & "255").Find(stdid(idIndex))
					
					If idCell Is Nothing Then
						failures = failures + 1
						LogFile.WriteLine("請注意！小幫手在成績冊中找不到學號 " & stdid(idIndex) & " !")
						.elements(i).Value = ""
					Else
						' The row comes from the address with a relative row. For example, "$B7"
						' from character 3 is "7", and Val gives 7. The score is read through
						' .text, the displayed text, so every check and the rounding use the
						' formatted value.
						If Trim(excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text) = "" Then
							failures = failures + 1
							LogFile.WriteLine("請注意！成績冊中學號 " & stdid(idIndex) & " 的分數欄內沒有任何資料!")
                            .elements(i).Value = ""
                        ElseIf IsNumeric(excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text) Then
                            ' With Option Strict Off, the cell text is converted to a number for
                            ' these range checks.
                            If excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text < 0 Then
                                failures = failures + 1
                                LogFile.WriteLine("請注意！成績冊中學號 " & stdid(idIndex) & " 的分數欄內為負分!")
                                .elements(i).Value = ""
                            ElseIf excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text > 100 Then
                                failures = failures + 1
                                LogFile.WriteLine("請注意！成積冊中學號 " & stdid(idIndex) & " 的分數欄內資料超過100分!")
                                .elements(i).Value = ""
                            Else
                                scoreText = excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text
                                ' Text without a decimal point is taken as it is; for example,
                                ' "85" gives 85.
                                If scoreText.Contains(".") = False Then
                                    result = Val(scoreText)
                                Else
                                    ' Math.Round rounds halves to the even number. When the first
                                    ' decimal digit is 5, adding 0.01 pushes the value up: "72.5"
                                    ' becomes 72.51 and rounds to 73, where Math.Round(72.5) alone
                                    ' gives 72. Only the first decimal digit is checked, so
                                    ' "72.45" still gives 72.
                                    If Mid(scoreText, InStr(scoreText, ".") + 1, 1) = "5" Then
                                        result = Math.Round(Val(excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text) + 0.01)
                                    Else
                                        result = Math.Round(Val(excelApp.ActiveWorkbook.ActiveSheet.Cells(Val(Mid(idCell.Address(RowAbsolute:=False), 3)), scorecolumn).text))
                                    End If
                                End If
                                .elements(i).Value = result
                                ' With autoreport set to 1 and a threshold of 55, a result of 58
                                ' is listed and a result of 60 is not; only results from
                                ' reportthreshold to 59 are listed.
                                If autoreport = 1 And (result < 60 And result >= reportthreshold) Then
                                    reminders = reminders & "請注意! 學號 " & stdid(idIndex) & " 的成績剛好在及格邊緣! (" & result & "分)" & vbCrLf
                                End If
                            End If
                        Else
                            failures = failures + 1
                            LogFile.WriteLine("請注意！成績冊中學號 " & stdid(idIndex) & " 的分數欄內不是數值資料!")
                            .elements(i).Value = ""
                        End If
					End If
					
					' An Excel or field call that failed for this student leaves the field blank and is
					' counted, so no score of another student stays in it.
					If Err.Number <> 0 Then
						failures = failures + 1
						LogFile.WriteLine("請注意！小幫手無法輸入學號 " & stdid(idIndex) & " 的成績!")
						.elements(i).Value = ""
						Err.Clear()
					End If
					
					' Advances once for each matched field, whether that field was filled or
					' blanked.
					idIndex = idIndex + 1
				End If
				
			Next 
		End With
		
		StatusBar1.Text = "醒目標示程序處理中...請稍待..."
		If automark = 1 Then main_Renamed.markColor()
		
        If reminders.Length > 0 Then
            ' Blank lines separate the reminder block from any failure lines already in the log.
            If failures > 0 Then LogFile.WriteLine(vbCrLf & vbCrLf & vbCrLf)
            LogFile.WriteLine("==== 小幫手: 提醒您注意以下成績 ====")
            LogFile.WriteLine(reminders)
        End If
        LogFile.Close()
		
		' On any failure, Excel is left open and the log is shown. Only a run with no failures and
		' autoclose set to 1 closes the workbook without saving and quits Excel.
		If failures > 0 Then
			Call MsgBox("您指定的分數已經輸入到「教師資訊系統」中，部份成績無法輸入!!", MsgBoxStyle.Exclamation, "小幫手")
            Call Process.Start(tmpDir & "\toExcelLog.txt")
		Else
			If autoclose = 1 Then
				Call excelApp.ActiveWorkbook.Close(SaveChanges:=False)
				Call excelApp.Quit()
			End If
			Call MsgBox("您指定的分數已經成功輸入到「教師資訊系統」中!", MsgBoxStyle.Information, "小幫手")
            If reminders.Length > 0 Then
                Call Process.Start(tmpDir & "\toExcelLog.txt")
            End If
		End If
		
		' The closing reminder names a different save button for each field-naming scheme.
		If fieldsNamedById = 1 Then
			Call MsgBox("再次提醒您，還要按下「暫時儲存成績」才會真正把成績存到「教師資訊系統」中哦！", MsgBoxStyle.Information, "小幫手")
		Else
			Call MsgBox("再次提醒您，還要按下「送出期中評量」才會真正把成績存到「教師資訊系統」中哦！", MsgBoxStyle.Information, "小幫手")
		End If
		
		Call Command1.PerformClick()
		
	End Sub
	
	''' <summary>
	''' Fills Combo2 and Combo3 with a placeholder at index 0 followed by the letters A to Z. A
	''' SelectedIndex of 0 therefore means no column has been chosen.
	''' </summary>
	Private Sub Form5_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		
		Combo2.Items.Clear()
		Combo2.Items.Add("請指定「學號」所在欄位")
		For i = Asc("A") To Asc("Z")
			Combo2.Items.Add(Chr(i))
		Next 
		
		Combo3.Items.Clear()
		Combo3.Items.Add("請指定「成績」所在欄位")
		For i = Asc("A") To Asc("Z")
			Combo3.Items.Add(Chr(i))
		Next 
		
		subShowStatus(1)
		
		tmpDir = Environ("TEMP")
	End Sub

    ''' <summary>
    ''' Each step shows the controls up to that step and hides the rest. Steps 2 to 4 reset the
    ''' newly shown combo to its placeholder, and every step except 5 hides Command5.
    ''' </summary>
    Private Sub subShowStatus(ByVal stepNumber As Byte)
        Command5.Visible = False
        Select Case stepNumber
            Case 1
                _Label2_0.Visible = False
                _Label2_1.Visible = False
                _Label2_2.Visible = False
                Combo1.Visible = False
                Combo2.Visible = False
                Combo3.Visible = False
                ToolStripStatusLabel1.Text = "步驟 1/5：請按下「選擇檔案」鈕來開啟成績冊"
            Case 2
                Combo1.SelectedIndex = 0
                _Label2_0.Visible = True
                _Label2_1.Visible = False
                _Label2_2.Visible = False
                Combo1.Visible = True
                Combo2.Visible = False
                Combo3.Visible = False
                ToolStripStatusLabel1.Text = "步驟 2/5：請選擇本次要輸入成績所在的活頁簿名稱"
            Case 3
                Combo2.SelectedIndex = 0
                _Label2_0.Visible = True
                _Label2_1.Visible = True
                _Label2_2.Visible = False
                Combo1.Visible = True
                Combo2.Visible = True
                Combo3.Visible = False
                ToolStripStatusLabel1.Text = "步驟 3/5：請指定學號所在的欄位名稱"
            Case 4
                Combo3.SelectedIndex = 0
                _Label2_0.Visible = True
                _Label2_1.Visible = True
                _Label2_2.Visible = True
                Combo1.Visible = True
                Combo2.Visible = True
                Combo3.Visible = True
                ToolStripStatusLabel1.Text = "步驟 4/5：請指定本次要輸入分數所在的欄位名稱"
            Case 5
                _Label2_0.Visible = True
                _Label2_1.Visible = True
                _Label2_2.Visible = True
                Combo1.Visible = True
                Combo2.Visible = True
                Combo3.Visible = True
                ToolStripStatusLabel1.Text = "步驟 5/5：請按下「輸入成績」鈕，開始輸入成績!!"
                Command5.Visible = True
        End Select
    End Sub
	
    ''' <summary>
    ''' Activating the chosen sheet matters because Command5 reads ActiveSheet, not pgno.
    ''' </summary>
    Private Sub Combo1_SelectionChangeCommitted(ByVal sender As Object,
                                                ByVal e As System.EventArgs) Handles Combo1.SelectionChangeCommitted
        'used for worksheet selection
        If Combo1.SelectedIndex < 1 Then
            Exit Sub
        Else
            ' Key is read by late binding, which Option Strict Off allows.
            pgno = Combo1.SelectedItem.key
            excelApp.ActiveWorkbook.Sheets(pgno).Activate()
            subShowStatus(3)
        End If
	End Sub
	
    Private Sub Combo2_SelectionChangeCommitted(ByVal sender As Object,
                                                ByVal e As System.EventArgs) Handles Combo2.SelectionChangeCommitted
        'used for student number column
        If Combo2.SelectedIndex < 1 Then
            Command5.Visible = False
            Exit Sub
        Else
            idcolumn = Combo2.Text
            subShowStatus(4)
        End If
	End Sub
	
    Private Sub Combo3_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo3.SelectionChangeCommitted
        'used for score column
        If Combo3.SelectedIndex < 1 Then
            Command5.Visible = False
            Exit Sub
        Else
            ' Choosing the same column as the id column leaves the wizard at its current step.
            If Combo2.Text = Combo3.Text Then Exit Sub
            scorecolumn = Asc(Combo3.Text) - Asc("A") + 1
            subShowStatus(5)
        End If
	End Sub
End Class
