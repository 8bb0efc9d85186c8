' Stand-in for Microsoft.Office.Interop.Excel: Excel is a host program that cannot be had here.
' Only the members that the program calls, doing the real work on the .xlsx file through ClosedXML.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>The instances made and not quit yet: each would be an Excel process left
        ''' running.</summary>
        Public Shared Property Running As Integer
        Private _quit As Boolean

        Public Sub New()
            Running += 1
        End Sub

        Public Sub Quit()
            If Not _quit Then Running -= 1
            _quit = True
        End Sub
    End Class

    Public Enum XlLookAt
        xlWhole = 1
        xlPart = 2
    End Enum

    Public Class Workbooks
        Public Function Open(Filename As String) As Workbook
            Return New Workbook(Filename.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _book As XLWorkbook

        Friend Sub New(path As String)
            _book = New XLWorkbook(path)
        End Sub

        Public ReadOnly Property Sheets(Name As String) As Worksheet
            Get
                Return New Worksheet(_book.Worksheet(Name))
            End Get
        End Property

        Public Sub Save()
            _book.Save()
        End Sub

        Public Sub Close(Optional SaveChanges As Boolean = False)
            If SaveChanges Then Save()
            _book.Dispose()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly _sheet As IXLWorksheet

        Friend Sub New(sheet As IXLWorksheet)
            _sheet = sheet
        End Sub

        ''' <summary>The whole sheet; Cells(row, column) is one cell.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(_sheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Cells
            End Get
        End Property

        Public Function Range(Address As String) As Range
            Return Cells.Range(Address)
        End Function
    End Class

    Public Class Range
        Private ReadOnly _sheet As IXLWorksheet
        Private ReadOnly _top, _left, _bottom, _right As Integer

        Friend Sub New(sheet As IXLWorksheet, top As Integer, left As Integer, bottom As Integer, right As Integer)
            _sheet = sheet : _top = top : _left = left : _bottom = bottom : _right = right
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _top
            End Get
        End Property

        ''' <summary>Item(row, column) is one cell, counted from this range's first cell;
        ''' Item("B") is that whole column. Setting it writes the cell.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If ColumnIndex Is Nothing Then
                    Dim column As Integer = XLHelper.GetColumnNumberFromLetter(CStr(RowIndex))
                    Return New Range(_sheet, _top, _left + column - 1, _bottom, _left + column - 1)
                End If
                Dim r As Integer = _top + CInt(RowIndex) - 1, c As Integer = _left + CInt(ColumnIndex) - 1
                Return New Range(_sheet, r, c, r, c)
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        ''' <summary>An address such as "A1:J502", "C2" or "A:D", from this range's first cell.</summary>
        Public Function Range(Address As String) As Range
            Dim parts As String() = Address.Split(":"c)
            Dim first As Integer() = ParseCell(parts(0), True)
            Dim last As Integer() = ParseCell(parts(parts.Length - 1), False)
            Return New Range(_sheet, _top + first(0) - 1, _left + first(1) - 1, _top + last(0) - 1, _left + last(1) - 1)
        End Function

        Private Shared Function ParseCell(address As String, first As Boolean) As Integer()
            Dim letters As String = New String(address.TakeWhile(Function(ch) Char.IsLetter(ch)).ToArray())
            Dim digits As String = address.Substring(letters.Length)
            Dim row As Integer = If(digits = "", If(first, 1, XLHelper.MaxRowNumber), CInt(digits))
            Dim column As Integer = If(letters = "", If(first, 1, XLHelper.MaxColumnNumber), XLHelper.GetColumnNumberFromLetter(letters))
            Return {row, column}
        End Function

        ''' <summary>The rows that hold data, so whole columns are walked only as far as they are used.</summary>
        Private ReadOnly Property LastRow As Integer
            Get
                Dim used As IXLCell = _sheet.LastCellUsed()
                Dim lastUsed As Integer = If(used Is Nothing, 0, used.Address.RowNumber)
                Return Math.Min(_bottom, Math.Max(lastUsed + 1, _top))
            End Get
        End Property

        Private ReadOnly Property LastColumn As Integer
            Get
                Dim used As IXLCell = _sheet.LastCellUsed()
                Dim lastUsed As Integer = If(used Is Nothing, 0, used.Address.ColumnNumber)
                Return Math.Min(_right, Math.Max(lastUsed, _left))
            End Get
        End Property

        ''' <summary>A single cell reads as its value; a larger range as a 2-D array (1-based, as Excel gives it).
        ''' Writing takes a 2-D array (a Range in it counts as its value), or one value for every cell.</summary>
        Public Property Value As Object
            Get
                If _top = _bottom AndAlso _left = _right Then Return CellValue(_sheet.Cell(_top, _left))
                Dim rows As Integer = LastRow - _top + 1, columns As Integer = LastColumn - _left + 1
                Dim result As Object(,) = CType(Array.CreateInstance(GetType(Object), {rows, columns}, {1, 1}), Object(,))
                For r = 1 To rows
                    For c = 1 To columns
                        result(r, c) = CellValue(_sheet.Cell(_top + r - 1, _left + c - 1))
                    Next
                Next
                Return result
            End Get
            Set(value As Object)
                Dim values As Array = TryCast(value, Array)
                If values Is Nothing OrElse values.Rank <> 2 Then
                    For r = _top To _bottom
                        For c = _left To _right
                            SetCell(_sheet.Cell(r, c), value)
                        Next
                    Next
                    Return
                End If
                For r = 0 To _bottom - _top
                    For c = 0 To _right - _left
                        Dim i As Integer = values.GetLowerBound(0) + r, j As Integer = values.GetLowerBound(1) + c
                        Dim item As Object = Nothing
                        If i <= values.GetUpperBound(0) AndAlso j <= values.GetUpperBound(1) Then item = values.GetValue(i, j)
                        SetCell(_sheet.Cell(_top + r, _left + c), item)
                    Next
                Next
            End Set
        End Property

        Private Shared Function CellValue(cell As IXLCell) As Object
            Dim v As XLCellValue = cell.Value
            If v.IsBlank Then Return Nothing
            If v.IsNumber Then Return v.GetNumber()
            If v.IsDateTime Then Return v.GetDateTime()
            If v.IsTimeSpan Then Return v.GetTimeSpan()
            If v.IsBoolean Then Return v.GetBoolean()
            Return v.ToString()
        End Function

        Private Shared Sub SetCell(cell As IXLCell, value As Object)
            Dim other As Range = TryCast(value, Range)
            If other IsNot Nothing Then value = other.Value
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                cell.Clear(XLClearOptions.Contents)
            Else
                cell.Value = XLCellValue.FromObject(value)
            End If
        End Sub

        Public Sub ClearContents()
            Dim columnEnd As Integer = LastColumn
            For r = _top To LastRow
                For c = _left To columnEnd
                    _sheet.Cell(r, c).Clear(XLClearOptions.Contents)
                Next
            Next
        End Sub

        ''' <summary>Copies the values to Destination, starting at its first cell.</summary>
        Public Sub Copy(Destination As Range)
            Dim columnEnd As Integer = LastColumn
            For r = _top To LastRow
                For c = _left To columnEnd
                    SetCell(Destination._sheet.Cell(Destination._top + r - _top, Destination._left + c - _left), CellValue(_sheet.Cell(r, c)))
                Next
            Next
        End Sub

        ''' <summary>The first cell, row by row, whose text holds What, or is What with xlWhole, case
        ''' ignored as Excel does ("" finds the first empty cell); Nothing when none is.</summary>
        Public Function Find(What As Object, Optional LookAt As XlLookAt = XlLookAt.xlPart) As Range
            Dim text As String = If(What Is Nothing, "", What.ToString())
            Dim columnEnd As Integer = LastColumn
            For r = _top To LastRow
                For c = _left To columnEnd
                    Dim v As Object = CellValue(_sheet.Cell(r, c))
                    Dim cell As String = If(v Is Nothing, "", v.ToString())
                    If If(text = "" OrElse LookAt = XlLookAt.xlWhole, String.Equals(cell, text, StringComparison.OrdinalIgnoreCase), cell.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0) Then Return New Range(_sheet, r, c, r, c)
                Next
            Next
            Return Nothing
        End Function
    End Class

End Namespace
