' Stand-in for Microsoft Excel, a host program that can't be had here, and for its interop types, which no
' registry serves. Form5 makes it through CreateObject("Excel.Application"). It holds only the members that
' Form5 calls and reads the workbook file with ExcelDataReader; Excel's own window is not rebuilt, and
' nothing is ever written back to the file.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property ActiveWorkbook As Workbook
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveWorkbook?.ActiveSheet
            End Get
        End Property

        Public Sub Quit()
            While Workbooks.Count > 0
                Workbooks(1).Close()
            End While
        End Sub
    End Class

    Public Class Workbooks
        Inherits Items(Of Workbook)
        Private ReadOnly app As Application

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ' The file is only read, so ReadOnly changes nothing here.
        Public Function Open(Filename As String, Optional [ReadOnly] As Boolean = False) As Workbook
            Dim book As New Workbook(app, Filename)
            List.Add(book)
            book.Activate()
            Return book
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly app As Application
        Public ReadOnly Property Sheets As New Items(Of Worksheet)
        Public Property ActiveSheet As Worksheet

        Friend Sub New(app As Application, filename As String)
            Me.app = app
            Using stream = File.Open(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                  reader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        rows.Add(values)
                    End While
                    Sheets.List.Add(New Worksheet(Me, reader.Name, rows))
                Loop While reader.NextResult()
            End Using
            ActiveSheet = Sheets(1)
        End Sub

        Public Sub Activate()
            app.ActiveWorkbook = Me
        End Sub

        Public Sub Close(Optional SaveChanges As Boolean = False)
            app.Workbooks.List.Remove(Me)
            If app.ActiveWorkbook Is Me Then app.ActiveWorkbook = app.Workbooks.List.LastOrDefault()
        End Sub
    End Class

    ''' <summary>A collection counted from 1, as Excel's are: Workbooks and a workbook's Sheets.</summary>
    Public Class Items(Of T)
        Friend ReadOnly List As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return List(index - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly book As Workbook
        Private ReadOnly rows As List(Of Object())
        Public ReadOnly Property Name As String

        Friend Sub New(book As Workbook, name As String, rows As List(Of Object()))
            Me.book = book
            Me.Name = name
            Me.rows = rows
        End Sub

        Public Sub Activate()
            book.ActiveSheet = Me
        End Sub

        ' An address such as "B1:B255".
        Public Function Range(address As String) As Range
            Dim m = Regex.Match(address.ToUpperInvariant(), "^([A-Z]+)(\d+):([A-Z]+)(\d+)$")
            Return New Range(Me, m.Groups(2).Value, ColumnNumber(m.Groups(1).Value), m.Groups(4).Value, ColumnNumber(m.Groups(3).Value))
        End Function

        Public Function Cells(row As Integer, column As Integer) As Range
            Return New Range(Me, row, column, row, column)
        End Function

        ' What Excel's General format shows of a cell: a number with at most 11 digits, "" when empty.
        Friend Function Text(row As Integer, column As Integer) As String
            If row > rows.Count OrElse column > rows(row - 1).Length Then Return ""
            Dim value = rows(row - 1)(column - 1)
            If TypeOf value Is Double Then Return CDbl(value).ToString("G11", CultureInfo.InvariantCulture)
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ColumnNumber(letters As String) As Integer
            Dim number = 0
            For Each letter In letters
                number = number * 26 + Asc(letter) - Asc("A") + 1
            Next
            Return number
        End Function
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly row, column, lastRow, lastColumn As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer)
            Me.sheet = sheet
            Me.row = row
            Me.column = column
            Me.lastRow = lastRow
            Me.lastColumn = lastColumn
        End Sub

        ' The shown text of the range's first cell.
        Public ReadOnly Property Text As String
            Get
                Return sheet.Text(row, column)
            End Get
        End Property

        ' The first cell's address: "$B$12", or "$B12" when RowAbsolute is False.
        Public ReadOnly Property Address(Optional RowAbsolute As Boolean = True) As String
            Get
                Dim letters = ""
                Dim n = column
                While n > 0
                    letters = Chr(Asc("A") + (n - 1) Mod 26) & letters
                    n = (n - 1) \ 26
                End While
                Return "$" & letters & If(RowAbsolute, "$", "") & row
            End Get
        End Property

        ' The first cell, row by row, whose shown text is what; Nothing when there is none.
        Public Function Find(what As Object) As Range
            For r = row To lastRow
                For c = column To lastColumn
                    If sheet.Text(r, c) = CStr(what) Then Return sheet.Cells(r, c)
                Next
            Next
            Return Nothing
        End Function
    End Class

End Namespace
