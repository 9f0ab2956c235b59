Option Strict Off
Option Explicit On
Friend Class main_Renamed
	Inherits System.Windows.Forms.Form
	
	Private Sub main_Renamed_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		WebBrowser1.Navigate(System.Configuration.ConfigurationManager.AppSettings("url"))
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' A new helper each time, so that it opens at step 1.
		Using helper As New Form5
			helper.ShowDialog(Me)
		End Using
	End Sub
	
	''' <summary>
	''' Shows in red every score field of the page's form wlist that holds a score below 60, and clears
	''' the colour of the others.
	''' </summary>
	Public Sub markColor()
		Dim scoreNames As New List(Of String)
		Dim i As Short
		With WebBrowser1.Document.DomDocument.frames("FCONTENT").Document.Forms("wlist")
			For i = 0 To (.elements.length - 1)
				If (.elements(i).Name = "mStd_id") Then scoreNames.Add("S" & .elements(i).Value)
			Next
			For i = 0 To (.elements.length - 1)
				If (.elements(i).Name = "STD") Or scoreNames.Contains(.elements(i).Name) Then
					If Len(.elements(i).Value) > 0 And Val(.elements(i).Value) < 60 Then
						.elements(i).style.color = "red"
					Else
						.elements(i).style.color = ""
					End If
				End If
			Next
		End With
	End Sub
End Class
