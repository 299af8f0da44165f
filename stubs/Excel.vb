' Stand-in for Microsoft Office Excel (Microsoft.Office.Interop.Excel), the host program, which
' is not here. Only what MdlExcel.vb calls. Cells live in memory; Worksheet.SaveAs writes the
' sheet as plain tab-separated UTF-8 text (one line per row from row 1, one field per column from
' column 1) at the given file name, whatever the format argument, and Workbooks.Open reads such a
' file back as the one sheet "Sheet1", so the export and import jobs carry real data. Font,
' borders, merging and alignment are kept nowhere: plain text has no layout.
Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlBorderWeight
        xlMedium = -4138
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
    End Enum

    Public Enum XlFileFormat
        xlExcel7 = 39
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Sub Quit()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        ' A new workbook has one empty sheet, named as in an English Excel.
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim Book As New Workbook
            Book.Sheets.List.Add(New Worksheet("Sheet1"))
            Return Book
        End Function

        Public Function Open(ByVal Filename As String) As Workbook
            Dim Sheet As New Worksheet("Sheet1")
            Dim Lines() As String = System.IO.File.ReadAllLines(DataEngine.Engine.ResolvePath(Filename), System.Text.Encoding.UTF8)
            For R As Integer = 0 To Lines.Length - 1
                If Lines(R).IndexOf(ChrW(0)) >= 0 Then Throw New System.IO.InvalidDataException("Not a text sheet: " & Filename)
                Dim Fields() As String = Lines(R).Split(ControlChars.Tab)
                For C As Integer = 0 To Fields.Length - 1
                    Sheet.SetCell(R + 1, C + 1, Fields(C))
                Next
            Next
            Dim Book As New Workbook
            Book.Sheets.List.Add(Sheet)
            Return Book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As New Sheets
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly List As New System.Collections.Generic.List(Of Worksheet)

        ' By 1-based position or by name (case-insensitive), as in Excel; an unknown one fails.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    For Each S As Worksheet In List
                        If String.Compare(S.Name, CStr(Index), True) = 0 Then Return S
                    Next
                    Throw New ArgumentException("No sheet named " & CStr(Index))
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public Name As String
        Private ReadOnly Data As New System.Collections.Generic.Dictionary(Of Long, Object)
        Friend MaxRow, MaxCol As Integer

        Friend Sub New(ByVal SheetName As String)
            Name = SheetName
        End Sub

        Private Shared Function Key(ByVal Row As Integer, ByVal Col As Integer) As Long
            Return CLng(Row) * 100000 + Col
        End Function

        Friend Function GetCell(ByVal Row As Integer, ByVal Col As Integer) As Object
            Dim V As Object = Nothing
            Data.TryGetValue(Key(Row, Col), V)
            Return V
        End Function

        Friend Sub SetCell(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Object)
            If Value Is Nothing OrElse Value Is DBNull.Value OrElse CStr(Value) = "" Then
                Data.Remove(Key(Row, Col))
                Return
            End If
            Data(Key(Row, Col)) = Value
            If Row > MaxRow Then MaxRow = Row
            If Col > MaxCol Then MaxCol = Col
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ' Range("b2", "e3"): two cell names in A1 notation, any letter case.
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim R1, C1, R2, C2 As Integer
                ParseA1(CStr(Cell1), R1, C1)
                If Cell2 Is Nothing Then
                    R2 = R1 : C2 = C1
                Else
                    ParseA1(CStr(Cell2), R2, C2)
                End If
                Return New Range(Me, Math.Min(R1, R2), Math.Min(C1, C2), Math.Max(R1, R2), Math.Max(C1, C2))
            End Get
        End Property

        Private Shared Sub ParseA1(ByVal S As String, ByRef Row As Integer, ByRef Col As Integer)
            Dim I As Integer = 0
            S = UCase(Trim(S))
            Col = 0
            While I < S.Length AndAlso Char.IsLetter(S(I))
                Col = Col * 26 + (AscW(S(I)) - AscW("A"c) + 1)
                I += 1
            End While
            Row = CInt(S.Substring(I))
        End Sub

        ' From the first to the last row and column holding a value (one empty cell when none).
        Public ReadOnly Property UsedRange As Range
            Get
                Dim R1 As Integer = Integer.MaxValue, C1 As Integer = Integer.MaxValue
                For Each K As Long In Data.Keys
                    R1 = Math.Min(R1, CInt(K \ 100000))
                    C1 = Math.Min(C1, CInt(K Mod 100000))
                Next
                If Data.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, R1, C1, MaxRow, MaxCol)
            End Get
        End Property

        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing)
            Dim Text As New System.Text.StringBuilder
            For R As Integer = 1 To MaxRow
                For C As Integer = 1 To MaxCol
                    If C > 1 Then Text.Append(ControlChars.Tab)
                    Dim V As Object = GetCell(R, C)
                    If V IsNot Nothing Then Text.Append(CStr(V).Replace(ControlChars.Tab, " ").Replace(vbCr, " ").Replace(vbLf, " "))
                Next
                Text.Append(vbCrLf)
            Next
            System.IO.File.WriteAllText(DataEngine.Engine.ResolvePath(Filename), Text.ToString, System.Text.Encoding.UTF8)
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
    End Class

    ' A block of cells of one sheet. Rows and Columns are the same block counted by rows or
    ' by columns.
    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Row1, Col1, Row2, Col2 As Integer
        Private ReadOnly CountBy As Integer  ' 0 cells, 1 rows, 2 columns

        Friend Sub New(ByVal S As Worksheet, ByVal R1 As Integer, ByVal C1 As Integer, ByVal R2 As Integer, ByVal C2 As Integer, Optional ByVal By As Integer = 0)
            Sheet = S : Row1 = R1 : Col1 = C1 : Row2 = R2 : Col2 = C2 : CountBy = By
        End Sub

        ' Cells(row, column) counted from the block's top-left cell. Assigning sets the cell's value.
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim R As Integer = Row1 + CInt(RowIndex) - 1, C As Integer = Col1 + CInt(ColumnIndex) - 1
                Return New Range(Sheet, R, C, R, C)
            End Get
            Set(ByVal Value As Object)
                If TypeOf Value Is Range Then Value = CType(Value, Range).Value
                Sheet.SetCell(Row1 + CInt(RowIndex) - 1, Col1 + CInt(ColumnIndex) - 1, Value)
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, 2)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If CountBy = 1 Then Return Row2 - Row1 + 1
                If CountBy = 2 Then Return Col2 - Col1 + 1
                Return (Row2 - Row1 + 1) * (Col2 - Col1 + 1)
            End Get
        End Property

        ' The value of the top-left cell; assigning sets every cell of the block.
        Public Property Value As Object
            Get
                Return Sheet.GetCell(Row1, Col1)
            End Get
            Set(ByVal V As Object)
                For R As Integer = Row1 To Row2
                    For C As Integer = Col1 To Col2
                        Sheet.SetCell(R, C, V)
                    Next
                Next
            End Set
        End Property

        ' No formulas are worked out: the text is kept as the value, in the block's first cell
        ' (the cell a merged block shows).
        Public Property FormulaR1C1 As Object
            Get
                Return Sheet.GetCell(Row1, Col1)
            End Get
            Set(ByVal V As Object)
                Sheet.SetCell(Row1, Col1, V)
            End Set
        End Property

        Public ReadOnly Property Font As New Font
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object

        Public Sub Merge(Optional ByVal Across As Object = Nothing)
        End Sub

        Public Function BorderAround(Optional ByVal LineStyle As Object = Nothing, Optional ByVal Weight As XlBorderWeight = XlBorderWeight.xlMedium, Optional ByVal ColorIndex As XlColorIndex = XlColorIndex.xlColorIndexAutomatic, Optional ByVal Color As Object = Nothing) As Object
            Return Nothing
        End Function
    End Class
End Namespace
