' STAND-IN for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel). There is no
' Excel and no COM on these machines: the workbook file, cell values, formulas and their
' evaluation are handed to NPOI; the range work that the program calls is done here. Only the
' members that the program calls exist. ExportAsFixedFormat stands in for Excel's renderer and
' PrintOutEx for a printer: both write a plain PDF of the cells' displayed text.
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum
    Public Enum XlFindLookIn
        xlFormulas = -4123
        xlValues = -4163
    End Enum
    Public Enum XlLookAt
        xlWhole = 1
        xlPart = 2
    End Enum
    Public Enum XlSearchDirection
        xlNext = 1
        xlPrevious = 2
    End Enum
    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum
    Public Enum XlYesNoGuess
        xlGuess = 0
        xlYes = 1
        xlNo = 2
    End Enum
    Public Enum XlSortOrientation
        xlSortColumns = 1
        xlSortRows = 2
    End Enum
    Public Enum XlSortMethod
        xlPinYin = 1
        xlStroke = 2
    End Enum
    Public Enum XlSortDataOption
        xlSortNormal = 0
        xlSortTextAsNumbers = 1
    End Enum
    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum
    Public Enum XlFixedFormatType
        xlTypePDF = 0
        xlTypeXPS = 1
    End Enum

    Public Class Application
        ''' <summary>The printer stand-in's output folder: PrintOutEx writes its PDF here.</summary>
        Public Shared PrintFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "simplifY printer")

        ''' <summary>
        ''' Calculation and Visible are only stored in this stub. A manual setting does not stop
        ''' formulas from being evaluated on each read, unlike Excel.
        ''' </summary>
        Public Property Calculation As XlCalculation
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction

        Public Sub Calculate()
            For Each b In Workbooks.OpenBooks
                b.Changed()
            Next
        End Sub

        ''' <summary>
        ''' Quit here only forgets the open workbooks. Unsaved changes are dropped without the
        ''' prompt Excel shows.
        ''' </summary>
        Public Sub Quit()
            Workbooks.OpenBooks.Clear()
        End Sub

        Public Function Intersect(Arg1 As Range, Arg2 As Range, ParamArray Args() As Range) As Range
            Dim r = Arg1
            For Each other In {Arg2}.Concat(Args)
                If r Is Nothing OrElse other Is Nothing OrElse r.Sheet IsNot other.Sheet Then Return Nothing
                Dim r1 = Math.Max(r.R1, other.R1), r2 = Math.Min(r.R2, other.R2)
                Dim c1 = Math.Max(r.C1, other.C1), c2 = Math.Min(r.C2, other.C2)
                If r1 > r2 OrElse c1 > c2 Then Return Nothing
                r = New Range(r.Book, r.Sheet, r1, c1, r2, c2)
            Next
            Return r
        End Function

        Public Function Union(Arg1 As Range, Arg2 As Range, ParamArray Args() As Range) As Range
            Dim u = New Range(Arg1.Book, Arg1.Sheet, Arg1.R1, Arg1.C1, Arg1.R2, Arg1.C2)
            u.Areas = New List(Of Range) From {Arg1, Arg2}
            u.Areas.AddRange(Args)
            Return u
        End Function
    End Class

    Public Class Workbooks
        Friend OpenBooks As New List(Of Workbook)

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing) As Workbook
            ' The password is accepted; an unencrypted workbook opens as Excel would open it.
            Dim b As New Workbook With {.FullName = LocalPath(Filename)}
            Using s As New FileStream(b.FullName, FileMode.Open, FileAccess.Read)
                ' Only Office Open XML workbooks load, since XSSFWorkbook reads no .xls file,
                ' which Excel's Open accepts. UpdateLinks, ReadOnly and Format are ignored.
                b.Book = New XSSFWorkbook(s)
            End Using
            b.Eval = b.Book.GetCreationHelper().CreateFormulaEvaluator()
            OpenBooks.Add(b)
            Return b
        End Function

        Friend Shared Function LocalPath(p As String) As String
            Return p.Replace("\"c, Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class Workbook
        Friend Book As XSSFWorkbook
        Friend Eval As IFormulaEvaluator
        Friend Formatter As New DataFormatter()
        Friend FullName As String

        Friend Sub Changed()
            Eval.ClearAllCachedResultValues()
        End Sub

        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public Sub Save()
            Using s As New FileStream(FullName, FileMode.Create, FileAccess.Write)
                Book.Write(s, False)
            End Using
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' With SaveChanges omitted, changes are dropped here where Excel asks the user. The
            ' closed workbook also stays in OpenBooks.
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is Global.System.Reflection.Missing AndAlso CBool(SaveChanges) Then Save()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly b As Workbook
        Friend Sub New(book As Workbook)
            b = book
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim s = If(TypeOf Index Is String, b.Book.GetSheet(CStr(Index)), b.Book.GetSheetAt(CInt(Index) - 1))
                If s Is Nothing Then Throw New Global.System.Runtime.InteropServices.COMException("Subscript out of range")
                Return New Worksheet With {.Sheet = s}
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend Sheet As ISheet
        Public Sub Protect(Optional Password As Object = Nothing)
            Sheet.ProtectSheet(If(Password Is Nothing OrElse TypeOf Password Is Global.System.Reflection.Missing, "", CStr(Password)))
        End Sub
        Public Sub Unprotect(Optional Password As Object = Nothing)
            ' The password is ignored and protection is always removed, where Excel raises an
            ' error for a wrong password.
            Sheet.ProtectSheet(Nothing)
        End Sub
    End Class

    Public Class Names
        Private ReadOnly b As Workbook
        Friend Sub New(book As Workbook)
            b = book
        End Sub

        ''' <summary>Names are looked up case-insensitively, with or without a "Sheet!" prefix.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Name
            Get
                ' A numeric index is looked up as name text here, not taken as a position as in
                ' Excel. Dropping the sheet prefix means a sheet-level name and a workbook-level
                ' name of the same text are not told apart, so the first one listed wins.
                Dim wanted = CStr(Index)
                If wanted.Contains("!") Then wanted = wanted.Substring(wanted.LastIndexOf("!"c) + 1)
                For Each n In b.Book.GetAllNames()
                    If String.Equals(n.NameName, wanted, StringComparison.OrdinalIgnoreCase) Then Return New Name(b, n)
                Next
                Throw New Global.System.Runtime.InteropServices.COMException("The name '" & CStr(Index) & "' is not defined")
            End Get
        End Property

        Friend Iterator Function All() As IEnumerable(Of Name)
            For Each n In b.Book.GetAllNames()
                Yield New Name(b, n)
            Next
        End Function
    End Class

    Public Class Name
        Private ReadOnly b As Workbook
        Private ReadOnly n As IName
        Friend Sub New(book As Workbook, name As IName)
            b = book
            n = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return n.NameName
            End Get
        End Property

        Public ReadOnly Property RefersToRange As Range
            Get
                Dim a As New AreaReference(n.RefersToFormula, NPOI.SS.SpreadsheetVersion.EXCEL2007)
                Dim f = a.FirstCell, l = a.LastCell
                Return New Range(b, b.Book.GetSheet(f.SheetName), f.Row, f.Col, l.Row, l.Col)
            End Get
        End Property
    End Class

    Public Class Interior
        Private ReadOnly c As ICell
        Friend Sub New(cell As ICell)
            c = cell
        End Sub
        ''' <summary>The fill colour as an OLE colour: red + 256 x green + 65536 x blue.</summary>
        Public ReadOnly Property Color As Double
            Get
                Dim st = TryCast(c?.CellStyle, XSSFCellStyle)
                If st Is Nothing OrElse st.FillPattern = FillPattern.NoFill OrElse st.FillForegroundColorColor Is Nothing Then Return 16777215
                Dim rgb = CType(st.FillForegroundColorColor, XSSFColor).RGB
                Return rgb(0) + 256.0 * rgb(1) + 65536.0 * rgb(2)
            End Get
        End Property
    End Class

    Public Class WorksheetFunction
        Public Function CountA(Arg1 As Range) As Double
            Return Arg1.Each.Where(Function(p) Arg1.Peek(p.Item1, p.Item2) IsNot Nothing).Count()
        End Function

        ''' <summary>Exact match (type 0) of a value in a one-row or one-column range; raises an error
        ''' when nothing matches, as Excel's does.</summary>
        Public Function Match(Arg1 As Object, Arg2 As Range, Optional Arg3 As Object = Nothing) As Double
            ' Arg3 is ignored, so every call is an exact match without the ? and * wildcards that
            ' Excel honours for type 0. Excel's default type 1 does an approximate match instead.
            Dim i = 0
            For Each p In Arg2.Each
                i += 1
                If Range.SameValue(Arg2.Peek(p.Item1, p.Item2), Arg1) Then Return i
            Next
            Throw New Global.System.Runtime.InteropServices.COMException("Unable to get the Match property of the WorksheetFunction class")
        End Function

        Public Function EoMonth(Arg1 As Object, Arg2 As Object) As Double
            Dim d = If(TypeOf Arg1 Is Date, CDate(Arg1), Date.FromOADate(CDbl(Arg1))).Date
            ' CInt rounds a fractional month count (1.5 gives 2), where Excel's EOMONTH truncates
            ' it (1.5 gives 1).
            Dim first = New Date(d.Year, d.Month, 1).AddMonths(CInt(Arg2) + 1)
            Return first.AddDays(-1).ToOADate()
        End Function

        Public Function Round(Arg1 As Object, Arg2 As Object) As Double
            ' Math.Round throws for a negative digit count, where Excel's ROUND rounds to tens,
            ' hundreds and so on.
            Return Math.Round(CDbl(Arg1), CInt(Arg2), MidpointRounding.AwayFromZero)
        End Function

        Public Function RandBetween(Arg1 As Object, Arg2 As Object) As Double
            Static rnd As New Random()
            Return rnd.Next(CInt(Arg1), CInt(Arg2) + 1)
        End Function

        Public Function Sum(Arg1 As Range) As Double
            ' Cells read back as Date are left out of the sum here, while Excel's SUM adds dates
            ' as their serial numbers.
            Return Arg1.Each.Select(Function(p) Arg1.Peek(p.Item1, p.Item2)).OfType(Of Double).Sum()
        End Function
    End Class

    Public Class Range
        Friend Book As Workbook
        Friend Sheet As ISheet
        Friend R1, C1, R2, C2 As Integer      ' 0-based, inclusive
        Friend Mode As Integer                ' 0 cells, 1 rows, 2 columns: what Item and Count step over
        Friend Areas As List(Of Range)        ' set by Union
        Private Shared LastLookAt As XlLookAt = XlLookAt.xlPart   ' Find's LookAt persists, as in Excel

        Friend Sub New(b As Workbook, s As ISheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, Optional m As Integer = 0)
            Book = b : Sheet = s : R1 = row1 : C1 = col1 : R2 = row2 : C2 = col2 : Mode = m
        End Sub

        Private Function SubRange(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer) As Range
            Return New Range(Book, Sheet, row1, col1, row2, col2)
        End Function

        Private Shared Function Given(o As Object) As Boolean
            Return o IsNot Nothing AndAlso Not TypeOf o Is Global.System.Reflection.Missing
        End Function

        ' ---- shape ----
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Book, Sheet, R1, C1, R2, C2, 0)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Book, Sheet, R1, C1, R2, C2, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Book, Sheet, R1, C1, R2, C2, 2)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Select Case Mode
                    Case 1 : Return R2 - R1 + 1
                    Case 2 : Return C2 - C1 + 1
                    Case Else : Return (R2 - R1 + 1) * (C2 - C1 + 1)
                End Select
            End Get
        End Property
        Public ReadOnly Property Row As Integer
            Get
                Return R1 + 1
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return C1 + 1
            End Get
        End Property
        Public ReadOnly Property EntireRow As Range
            Get
                Return SubRange(R1, 0, R2, 16383)
            End Get
        End Property
        Public ReadOnly Property EntireColumn As Range
            Get
                Return SubRange(0, C1, 1048575, C2)
            End Get
        End Property

        ''' <summary>Cells(row, column) relative to the range: row 0 is the row above it, column -1
        ''' two columns left of it. With one index, the n-th cell, row or column by the range's mode.
        ''' Setting it stores the value.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim i = CInt(RowIndex)
                If Given(ColumnIndex) Then
                    Dim r = R1 + i - 1, c = C1 + CInt(ColumnIndex) - 1
                    Return SubRange(r, c, r, c)
                End If
                Select Case Mode
                    Case 1 : Return SubRange(R1 + i - 1, C1, R1 + i - 1, C2)
                    Case 2 : Return SubRange(R1, C1 + i - 1, R2, C1 + i - 1)
                    Case Else
                        Dim w = C2 - C1 + 1
                        Dim r = R1 + (i - 1) \ w, c = C1 + (i - 1) Mod w
                        Return SubRange(r, c, r, c)
                End Select
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public Function Offset(Optional RowOffset As Object = Nothing, Optional ColumnOffset As Object = Nothing) As Range
            Dim dr = If(Given(RowOffset), CInt(RowOffset), 0), dc = If(Given(ColumnOffset), CInt(ColumnOffset), 0)
            Return SubRange(R1 + dr, C1 + dc, R2 + dr, C2 + dc)
        End Function

        Public Function Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Dim h = If(Given(RowSize), CInt(RowSize), R2 - R1 + 1), w = If(Given(ColumnSize), CInt(ColumnSize), C2 - C1 + 1)
            Return SubRange(R1, C1, R1 + h - 1, C1 + w - 1)
        End Function

        ''' <summary>The block of non-empty cells around the range, bounded by empty rows and columns.</summary>
        Public ReadOnly Property CurrentRegion As Range
            Get
                Dim top = R1, left = C1, bottom = R2, right = C2, grown = True
                While grown
                    grown = False
                    If top > 0 AndAlso AnyIn(top - 1, Math.Max(left - 1, 0), top - 1, right + 1) Then top -= 1 : grown = True
                    If AnyIn(bottom + 1, Math.Max(left - 1, 0), bottom + 1, right + 1) Then bottom += 1 : grown = True
                    If left > 0 AndAlso AnyIn(Math.Max(top - 1, 0), left - 1, bottom + 1, left - 1) Then left -= 1 : grown = True
                    If AnyIn(Math.Max(top - 1, 0), right + 1, bottom + 1, right + 1) Then right += 1 : grown = True
                End While
                Return SubRange(top, left, bottom, right)
            End Get
        End Property

        Private Function AnyIn(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer) As Boolean
            For r = row1 To Math.Min(row2, Sheet.LastRowNum)
                For cc = col1 To col2
                    If Peek(r, cc) IsNot Nothing Then Return True
                Next
            Next
            Return False
        End Function

        ''' <summary>Ctrl+arrow from the first cell: to the last filled cell of a block, or to the next
        ''' filled cell across a gap.</summary>
        Public Function [End](Direction As XlDirection) As Range
            Dim dr = 0, dc = 0
            Select Case Direction
                Case XlDirection.xlToRight : dc = 1
                Case XlDirection.xlToLeft : dc = -1
                Case XlDirection.xlDown : dr = 1
                Case XlDirection.xlUp : dr = -1
            End Select
            Dim r = R1, c = C1
            ' Downward movement stops one row past the sheet's last used row, and rightward
            ' movement across empty cells stops after column index 300. Excel's Ctrl+arrow runs on
            ' to the sheet's last row or column.
            Dim inside = Function(rr As Integer, ccc As Integer) rr >= 0 AndAlso ccc >= 0 AndAlso ccc <= 16383 AndAlso rr <= Math.Max(Sheet.LastRowNum, R1) + 1
            If Peek(r + dr, c + dc) IsNot Nothing AndAlso Peek(r, c) IsNot Nothing Then
                While inside(r + dr, c + dc) AndAlso Peek(r + dr, c + dc) IsNot Nothing
                    r += dr : c += dc
                End While
            Else
                Do
                    If Not inside(r + dr, c + dc) OrElse (dc = 1 AndAlso c + 1 > 300) Then Exit Do
                    r += dr : c += dc
                Loop Until Peek(r, c) IsNot Nothing
            End If
            Return SubRange(r, c, r, c)
        End Function

        ''' <summary>Searches the displayed values by rows, starting after the first cell and ending
        ''' with it, as Excel does. LookAt persists from the previous call when omitted.</summary>
        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing,
                             Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing,
                             Optional SearchDirection As Object = Nothing, Optional MatchCase As Object = Nothing) As Range
            If Given(LookAt) Then LastLookAt = CType(CInt(LookAt), XlLookAt)
            Dim wanted = CStr(What).ToLowerInvariant()
            ' After, LookIn, SearchOrder, SearchDirection and MatchCase are ignored in this stub.
            ' The search always starts after the first cell, runs forward by rows over displayed
            ' text and ignores case. Excel honours these arguments and keeps MatchCase, LookIn and
            ' SearchOrder between calls as well.
            Dim cellsInOrder = [Each].Skip(1).Concat([Each].Take(1))
            For Each p In cellsInOrder
                If Peek(p.Item1, p.Item2) Is Nothing Then Continue For
                Dim t = TextOf(p.Item1, p.Item2).ToLowerInvariant()
                If If(LastLookAt = XlLookAt.xlWhole, t = wanted, t.Contains(wanted)) Then Return SubRange(p.Item1, p.Item2, p.Item1, p.Item2)
            Next
            Return Nothing
        End Function

        Public Sub ClearContents()
            For Each p In [Each]()
                Dim c = Sheet.GetRow(p.Item1)?.GetCell(p.Item2)
                If c IsNot Nothing Then c.SetBlank()
            Next
            Book.Changed()
        End Sub

        ''' <summary>Sorts the rows (xlSortColumns) or the columns (xlSortRows) of the range by up to
        ''' three keys; blanks go last in either order, numbers before text, text without case.</summary>
        Public Sub Sort(Optional Key1 As Object = Nothing, Optional Order1 As Object = Nothing, Optional Key2 As Object = Nothing,
                        Optional Type As Object = Nothing, Optional Order2 As Object = Nothing, Optional Key3 As Object = Nothing,
                        Optional Order3 As Object = Nothing, Optional Header As Object = Nothing, Optional OrderCustom As Object = Nothing,
                        Optional MatchCase As Object = Nothing, Optional Orientation As Object = Nothing, Optional SortMethod As Object = Nothing,
                        Optional DataOption1 As Object = Nothing, Optional DataOption2 As Object = Nothing, Optional DataOption3 As Object = Nothing)
            ' Type, OrderCustom, MatchCase, SortMethod and the DataOption arguments are ignored,
            ' and xlGuess counts as no header where Excel guesses. Booleans and error values sort
            ' as text here, whereas Excel places them after all text.
            Dim byRows = Given(Orientation) AndAlso CInt(Orientation) = XlSortOrientation.xlSortRows
            Dim first = If(byRows, C1, R1), last = If(byRows, C2, Math.Min(R2, Sheet.LastRowNum))
            If Given(Header) AndAlso CInt(Header) = XlYesNoGuess.xlYes Then first += 1
            Dim across = If(byRows, Enumerable.Range(R1, R2 - R1 + 1), Enumerable.Range(C1, C2 - C1 + 1)).ToArray()
            Dim keys As New List(Of Tuple(Of Integer, Boolean))
            For Each k In {Tuple.Create(Key1, Order1), Tuple.Create(Key2, Order2), Tuple.Create(Key3, Order3)}
                If TypeOf k.Item1 Is Range Then
                    keys.Add(Tuple.Create(If(byRows, CType(k.Item1, Range).R1, CType(k.Item1, Range).C1),
                                          Given(k.Item2) AndAlso CInt(k.Item2) = XlSortOrder.xlDescending))
                End If
            Next
            ' One line (row or column) as the cells' contents: a formula as "=...", else the value.
            Dim at = Function(line As Integer, pos As Integer) If(byRows, Tuple.Create(pos, line), Tuple.Create(line, pos))
            Dim lines = Enumerable.Range(first, Math.Max(last - first + 1, 0)).Select(
                Function(line) across.Select(Function(pos) Content(at(line, pos).Item1, at(line, pos).Item2)).ToArray()).ToList()
            Dim keyOf = Function(line As Object(), k As Integer) line(Array.IndexOf(across, k))
            Dim sorted = lines.OrderBy(Function(l) 0)
            For Each k In keys
                Dim kk = k
                sorted = sorted.ThenBy(Function(l) keyOf(l, kk.Item1), New SortComparer(kk.Item2))
            Next
            Dim result = sorted.ToList()
            For i = 0 To result.Count - 1
                If result(i) Is lines(i) Then Continue For
                For j = 0 To across.Length - 1
                    Dim p = at(first + i, across(j))
                    SubRange(p.Item1, p.Item2, p.Item1, p.Item2).Formula = result(i)(j)
                Next
            Next
            Book.Changed()
        End Sub

        Private Class SortComparer
            Implements IComparer(Of Object)
            Private ReadOnly desc As Boolean
            Sub New(descending As Boolean)
                desc = descending
            End Sub
            Public Function Compare(x As Object, y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim bx = x Is Nothing OrElse TypeOf x Is String AndAlso CStr(x) = "", by = y Is Nothing OrElse TypeOf y Is String AndAlso CStr(y) = ""
                If bx OrElse by Then Return If(bx, 1, 0) - If(by, 1, 0)
                If TypeOf x Is Date Then x = CDate(x).ToOADate()
                If TypeOf y Is Date Then y = CDate(y).ToOADate()
                Dim r As Integer
                If TypeOf x Is Double AndAlso TypeOf y Is Double Then
                    r = CDbl(x).CompareTo(CDbl(y))
                ElseIf TypeOf x Is Double OrElse TypeOf y Is Double Then
                    r = If(TypeOf x Is Double, -1, 1)
                Else
                    r = String.Compare(CStr(x), CStr(y), StringComparison.OrdinalIgnoreCase)
                End If
                Return If(desc, -r, r)
            End Function
        End Class

        ' ---- contents ----
        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Sheet.GetRow(R1)?.GetCell(C1))
            End Get
        End Property

        ''' <summary>The workbook name that refers to exactly this range.</summary>
        Public ReadOnly Property Name As Object
            Get
                For Each n In Book.Names.All()
                    Dim r As Range = Nothing
                    Try
                        r = n.RefersToRange
                    Catch ex As Exception
                    End Try
                    If r IsNot Nothing AndAlso r.Sheet Is Sheet AndAlso r.R1 = R1 AndAlso r.C1 = C1 AndAlso r.R2 = R2 AndAlso r.C2 = C2 Then Return n
                Next
                Throw New Global.System.Runtime.InteropServices.COMException("No name refers to this range")
            End Get
        End Property

        ''' <summary>The first cell's value: Date for a date-formatted number, Double, String, Boolean,
        ''' or Nothing when empty. A formula gives its evaluated result. Setting it stores numbers
        ''' for numeric text, a Range's value for a Range, and a date format for a Date.</summary>
        Public Property Value As Object
            Get
                ' For a multi-cell range only the first cell's value comes back, where Excel
                ' returns a two-dimensional array.
                Return Peek(R1, C1)
            End Get
            Set(v As Object)
                If TypeOf v Is Range Then v = CType(v, Range).Value
                For Each p In [Each]()
                    Store(p.Item1, p.Item2, v)
                Next
                Book.Changed()
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Return TextOf(R1, C1)
            End Get
        End Property

        Public Property Formula As Object
            Get
                Dim c = Sheet.GetRow(R1)?.GetCell(C1)
                If c IsNot Nothing AndAlso c.CellType = CellType.Formula Then Return "=" & c.CellFormula
                Return If(Value, "")
            End Get
            Set(v As Object)
                If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                    Dim c = CellAt(R1, C1)
                    c.SetCellFormula(CStr(v).Substring(1))
                    Book.Changed()
                Else
                    Value = v
                End If
            End Set
        End Property

        Friend Function Content(r As Integer, c As Integer) As Object
            Dim cell = Sheet.GetRow(r)?.GetCell(c)
            If cell IsNot Nothing AndAlso cell.CellType = CellType.Formula Then Return "=" & cell.CellFormula
            Return Peek(r, c)
        End Function

        Friend Iterator Function [Each]() As IEnumerable(Of Tuple(Of Integer, Integer))
            For Each a In If(Areas, New List(Of Range) From {Me})
                For r = a.R1 To Math.Min(a.R2, Math.Max(a.Sheet.LastRowNum, a.R1))
                    For c = a.C1 To Math.Min(a.C2, 16383)
                        If a.C2 = 16383 AndAlso c > (If(a.Sheet.GetRow(r)?.LastCellNum, 0)) Then Exit For
                        Yield Tuple.Create(r, c)
                    Next
                Next
            Next
        End Function

        Friend Function Peek(r As Integer, c As Integer) As Object
            If r < 0 OrElse c < 0 Then Return Nothing
            Dim cell = Sheet.GetRow(r)?.GetCell(c)
            If cell Is Nothing Then Return Nothing
            Dim kind = cell.CellType
            If kind = CellType.Formula Then
                Dim v = Book.Eval.Evaluate(cell)
                Select Case v.CellType
                    Case CellType.Numeric : Return If(DateUtil.IsCellDateFormatted(cell), CObj(Date.FromOADate(v.NumberValue)), v.NumberValue)
                    Case CellType.String : Return v.StringValue
                    Case CellType.Boolean : Return v.BooleanValue
                    ' An error result comes back as its text, such as "#N/A". Excel returns an
                    ' Integer error code instead.
                    Case CellType.Error : Return FormulaError.ForInt(v.ErrorValue).String
                    Case Else : Return Nothing
                End Select
            End If
            Select Case kind
                Case CellType.Numeric : Return If(DateUtil.IsCellDateFormatted(cell), CObj(cell.DateCellValue), cell.NumericCellValue)
                Case CellType.String : Return If(cell.StringCellValue = "", Nothing, cell.StringCellValue)
                Case CellType.Boolean : Return cell.BooleanCellValue
                Case Else : Return Nothing
            End Select
        End Function

        Friend Function TextOf(r As Integer, c As Integer) As String
            Dim cell = Sheet.GetRow(r)?.GetCell(c)
            If cell Is Nothing Then Return ""
            Return Book.Formatter.FormatCellValue(cell, Book.Eval)
        End Function

        Private Function CellAt(r As Integer, c As Integer) As ICell
            Dim rw = If(Sheet.GetRow(r), Sheet.CreateRow(r))
            Return If(rw.GetCell(c), rw.CreateCell(c))
        End Function

        Private Sub Store(r As Integer, c As Integer, v As Object)
            Dim cell = CellAt(r, c)
            If cell.CellType = CellType.Formula Then cell.SetBlank()
            Dim d As Double
            If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                cell.SetCellFormula(CStr(v).Substring(1))
            ElseIf v Is Nothing OrElse TypeOf v Is String AndAlso CStr(v) = "" Then
                cell.SetBlank()
            ElseIf TypeOf v Is Date Then
                cell.SetCellValue(CDate(v).ToOADate())
                If Not DateUtil.IsCellDateFormatted(cell) Then
                    Dim st = Book.Book.CreateCellStyle()
                    st.CloneStyleFrom(cell.CellStyle)
                    st.DataFormat = Book.Book.CreateDataFormat().GetFormat("d-mmm-yyyy")
                    cell.CellStyle = st
                End If
            ElseIf TypeOf v Is Boolean Then
                cell.SetCellValue(CBool(v))
            ElseIf TypeOf v Is String AndAlso Double.TryParse(CStr(v), Global.System.Globalization.NumberStyles.Float Or Global.System.Globalization.NumberStyles.AllowThousands, Global.System.Globalization.CultureInfo.CurrentCulture, d) Then
                cell.SetCellValue(d)
            ElseIf TypeOf v Is String Then
                cell.SetCellValue(CStr(v))
            Else
                cell.SetCellValue(CDbl(v))
            End If
        End Sub

        Friend Shared Function SameValue(cellValue As Object, wanted As Object) As Boolean
            If cellValue Is Nothing OrElse wanted Is Nothing Then Return False
            If TypeOf cellValue Is Date Then cellValue = CDate(cellValue).ToOADate()
            If TypeOf wanted Is Date Then wanted = CDate(wanted).ToOADate()
            If TypeOf cellValue Is Double AndAlso (IsNumeric(wanted) AndAlso Not TypeOf wanted Is String) Then Return CDbl(cellValue) = CDbl(wanted)
            If TypeOf cellValue Is String AndAlso TypeOf wanted Is String Then Return String.Equals(CStr(cellValue), CStr(wanted), StringComparison.OrdinalIgnoreCase)
            Return False
        End Function

        ' ---- output stand-ins ----
        ''' <summary>Renderer stand-in: a plain PDF of the areas' displayed text, an area a page.</summary>
        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Optional Filename As Object = Nothing, Optional Quality As Object = Nothing,
                                       Optional IncludeDocProperties As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing,
                                       Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional OpenAfterPublish As Object = Nothing)
            ' The Type argument is ignored, so xlTypeXPS also writes a PDF. Quality, From, To,
            ' IgnorePrintAreas and OpenAfterPublish have no effect.
            Dim file = Workbooks.LocalPath(CStr(Filename))
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            PlainPdf.Write(file, Pages())
        End Sub

        ''' <summary>Printer stand-in: the same PDF, written into Application.PrintFolder.</summary>
        Public Sub PrintOutEx(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing,
                              Optional Preview As Object = Nothing, Optional ActivePrinter As Object = Nothing, Optional PrintToFile As Object = Nothing,
                              Optional Collate As Object = Nothing, Optional PrToFileName As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing)
            ' The stand-in is the only printer: one asked for by name is not installed, as Excel says.
            If ActivePrinter IsNot Nothing Then Throw New Global.System.Runtime.InteropServices.COMException("Printer not found: " & CStr(ActivePrinter))
            ' Copies, From, To, Preview, PrintToFile, PrToFileName and Collate are ignored. Each
            ' call writes one PDF of every area.
            Directory.CreateDirectory(Application.PrintFolder)
            PlainPdf.Write(Path.Combine(Application.PrintFolder, "Printout " & Now.ToString("yyyyMMdd-HHmmss-fff") & ".pdf"), Pages())
        End Sub

        Private Function Pages() As List(Of List(Of String))
            Dim result As New List(Of List(Of String))
            For Each a In If(Areas, New List(Of Range) From {Me})
                Dim page As New List(Of String)
                For r = a.R1 To a.R2
                    Dim rr = r
                    page.Add(String.Join("   ", Enumerable.Range(a.C1, a.C2 - a.C1 + 1).Select(Function(c) a.TextOf(rr, c)).Where(Function(t) t <> "")))
                Next
                result.Add(page)
            Next
            Return result
        End Function
    End Class

    ''' <summary>Writes text lines as a minimal PDF: Helvetica, one page per list, 60 lines a page.</summary>
    Friend Module PlainPdf
        Sub Write(file As String, pages As List(Of List(Of String)))
            Dim split = pages.SelectMany(Function(p) Enumerable.Range(0, Math.Max(1, (p.Count + 59) \ 60)).Select(Function(i) p.Skip(i * 60).Take(60).ToList())).ToList()
            Dim objects As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            Dim kids As New List(Of String)
            For Each p In split
                Dim body = "BT /F1 9 Tf 12 TL 36 806 Td " & String.Concat(p.Select(Function(l) "(" & Escape(l) & ") Tj T* ")) & "ET"
                objects.Add("<< /Length " & body.Length & " >>" & vbLf & "stream" & vbLf & body & vbLf & "endstream")
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objects.Count & " 0 R >>")
                kids.Add(objects.Count & " 0 R")
            Next
            objects(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
            Dim sb As New Global.System.Text.StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i = 0 To objects.Count - 1
                offsets.Add(sb.Length)
                sb.Append(i + 1 & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = sb.Length
            sb.Append("xref" & vbLf & "0 " & objects.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            sb.Append("trailer" & vbLf & "<< /Size " & objects.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Global.System.IO.File.WriteAllBytes(file, Global.System.Text.Encoding.GetEncoding(28591).GetBytes(sb.ToString()))
        End Sub

        Private Function Escape(s As String) As String
            Return New String(s.Select(Function(ch) If(AscW(ch) > 255, "?"c, ch)).ToArray()).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
        End Function
    End Module
End Namespace
