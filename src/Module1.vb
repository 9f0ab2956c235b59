Option Strict Off
Option Explicit On
Module Module1
	
	' The settings that Form5 reads; 1 turns one on.
	Public filepath As String
	Public readonly_Renamed As Byte = 1
	Public autoreport As Byte = 1
	Public reportthreshold As Byte = 55
	Public automark As Byte = 1
	Public autoclose As Byte = 0
	
	Public Sub Main()
		Application.Run(main_Renamed)
	End Sub
End Module
