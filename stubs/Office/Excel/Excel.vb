' Stand-in for Microsoft.Office.Interop.Excel (Excel, a COM server, is not to be had here), with
' only the members the program calls. A workbook keeps the cells written to it; when the
' application is made visible or quits, each sheet of each workbook is saved as a CSV file named
' after the sheet in the temporary folder (for example /tmp/Criterios.csv), so an export can be read.
' Formatting (AutoFit) changes nothing.
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private _visible As Boolean

        Public ReadOnly Property Workbooks() As New Workbooks
        Public Property UserControl() As Boolean

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If value Then Workbooks.Save()
            End Set
        End Property

        Public Sub Quit()
            Workbooks.Save()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly _books As New List(Of _Workbook)

        Public Function Add() As _Workbook
            Dim book As New _Workbook
            _books.Add(book)
            Return book
        End Function

        Friend Sub Save()
            For Each book As _Workbook In _books
                For Each sheet As _Worksheet In book.Worksheets.Items
                    File.WriteAllText(Path.Combine(Path.GetTempPath(), sheet.Name & ".csv"), sheet.ToCsv())
                Next
            Next
        End Sub
    End Class

    Public Class _Workbook
        Public ReadOnly Property Worksheets() As Sheets

        Friend Sub New()
            Worksheets = New Sheets
            Worksheets.Items.Add(New _Worksheet(Worksheets) With {.Name = "Hoja1"})
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of _Worksheet)
        Private _made As Integer = 1

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>The sheet at that position, counted from 1.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As _Worksheet
            Get
                Return Items(index - 1)
            End Get
        End Property

        ''' <summary>A new sheet, placed first, before the active one.</summary>
        Public Function Add() As _Worksheet
            _made += 1
            Dim sheet As New _Worksheet(Me) With {.Name = "Hoja" & _made}
            Items.Insert(0, sheet)
            Return sheet
        End Function
    End Class

    Public Class _Worksheet
        Private ReadOnly _sheets As Sheets
        Friend ReadOnly Cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)

        Public Property Name() As String

        Friend Sub New(ByVal sheets As Sheets)
            _sheets = sheets
        End Sub

        ''' <summary>The cell named in A1 notation, for example "B3".</summary>
        Public ReadOnly Property Range(ByVal cell As Object) As Range
            Get
                ' Only a single cell's address is read: the letters give the column ("AB" is
                ' 1*26+2 = 28) and the rest gives the row, so "A1:C3" fails in CInt here, where
                ' Excel takes the whole range.
                Dim address As String = CStr(cell).ToUpperInvariant()
                Dim letters As Integer = address.TakeWhile(AddressOf Char.IsLetter).Count()
                Dim column As Integer = 0
                For Each letter As Char In address.Substring(0, letters)
                    column = column * 26 + (AscW(letter) - AscW("A"c) + 1)
                Next
                Return New Range(Me, CInt(address.Substring(letters)), column, 1, 1)
            End Get
        End Property

        Public Sub Delete()
            ' The sheet is removed even when it is the workbook's last one, whereas Excel refuses
            ' to delete the only visible sheet.
            _sheets.Items.Remove(Me)
        End Sub

        Friend Function ToCsv() As String
            Dim csv As New StringBuilder
            If Cells.Count = 0 Then Return ""
            Dim lastRow As Integer = Cells.Keys.Max(Function(k) k.Item1)
            Dim lastColumn As Integer = Cells.Keys.Max(Function(k) k.Item2)
            For row As Integer = 1 To lastRow
                Dim fields As New List(Of String)
                For column As Integer = 1 To lastColumn
                    Dim value As Object = Nothing
                    Cells.TryGetValue(Tuple.Create(row, column), value)
                    Dim text As String = Convert.ToString(value)
                    If text.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then text = """" & text.Replace("""", """""") & """"
                    fields.Add(text)
                Next
                csv.AppendLine(String.Join(",", fields))
            Next
            Return csv.ToString()
        End Function
    End Class

    Public Class Range
        Private ReadOnly _sheet As _Worksheet
        Private ReadOnly _row, _column, _rows, _columns As Integer

        Friend Sub New(ByVal sheet As _Worksheet, ByVal row As Integer, ByVal column As Integer, ByVal rows As Integer, ByVal columns As Integer)
            _sheet = sheet
            _row = row
            _column = column
            _rows = rows
            _columns = columns
        End Sub

        Public Function Resize(ByVal rowSize As Object, ByVal columnSize As Object) As Range
            Return New Range(_sheet, _row, _column, CInt(rowSize), CInt(columnSize))
        End Function

        Public ReadOnly Property Rows() As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Columns() As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub AutoFit()
        End Sub

        ''' <summary>A two-dimensional array fills the range from its top-left cell; any other value fills every cell.</summary>
        Public WriteOnly Property Value() As Object
            Set(ByVal value As Object)
                Dim table As Array = TryCast(value, Array)
                For r As Integer = 0 To _rows - 1
                    For c As Integer = 0 To _columns - 1
                        Dim cell As Object = value
                        If table IsNot Nothing AndAlso table.Rank = 2 Then
                            ' Cells beyond the array's bounds get Nothing and stay empty in the
                            ' CSV, whereas Excel fills them with #N/A.
                            cell = If(r <= table.GetUpperBound(0) AndAlso c <= table.GetUpperBound(1), table.GetValue(r, c), Nothing)
                        End If
                        _sheet.Cells(Tuple.Create(_row + r, _column + c)) = cell
                    Next
                Next
            End Set
        End Property
    End Class

End Namespace
