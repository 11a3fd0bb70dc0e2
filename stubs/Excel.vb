' Stand-in for Microsoft Excel's interop library (Microsoft.Office.Interop.Excel) and the Office enums
' it takes (Microsoft.Office.Core): holds workbooks in memory and saves their cells as tab-separated
' text; formatting is accepted and ignored. Only the members that src/ calls.
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoFalse = 0
    End Enum

    Public Enum MsoScaleFrom
        msoScaleFromTopLeft = 0
    End Enum

    Public Enum MsoShadowType
        msoShadow14 = 14
    End Enum
End Namespace

Namespace Microsoft.Office.Interop.Excel
    Public Enum Constants
        xlSolid = 1
        xlCenter = -4108
        xlLeft = -4131
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
    End Enum

    Public Enum XlTextQualifier
        xlTextQualifierDoubleQuote = 1
    End Enum

    Public Class Application
        Friend mBook As Workbook
        Friend mSelection As Object
        Friend mActiveCell As Range
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public ReadOnly Property ActiveWindow As New Window(Me)

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return mBook
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return mBook.ActiveSheet
            End Get
        End Property

        ''' <summary>The selected Range or Shape.</summary>
        Public ReadOnly Property Selection As Object
            Get
                Return mSelection
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return If(mActiveCell, ActiveSheet.Cells(1, 1))
            End Get
        End Property

        Public ReadOnly Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Return ActiveSheet.Cells(RowIndex, ColumnIndex)
            End Get
        End Property

        Public ReadOnly Property Columns(Optional Index As Object = Nothing) As Range
            Get
                Return ActiveSheet.Columns(Index)
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Return ActiveSheet.Range(Cell1)
            End Get
        End Property

        Public Sub Quit()
            Workbooks.Close()
            mSelection = Nothing
            mActiveCell = Nothing
        End Sub
    End Class

    Public Class Window
        Private ReadOnly mApp As Application
        Public Property FreezePanes As Boolean
        Public Property DisplayGridlines As Boolean = True

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return mApp.ActiveSheet
            End Get
        End Property
    End Class

    Public Class Workbooks
        Friend ReadOnly App As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        ''' <summary>A new book with one empty sheet, made active.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored, so the book always starts with one empty sheet; Excel builds
            ' the new book from the template file or sheet type that Template names.
            Dim wb As New Workbook(App, Nothing)
            wb.Sheets.Add()
            Return wb
        End Function

        ''' <summary>Closes every open book without saving it.</summary>
        Public Sub Close()
            List.Clear()
            App.mBook = Nothing
        End Sub

        ''' <summary>
        ''' Reads a delimited text file into a new active book of one sheet named after the file.
        ''' Origin is a code page (932 = Shift-JIS), else the system's default encoding is used.
        ''' </summary>
        Public Sub OpenText(Filename As String, Optional Origin As Object = Nothing, Optional StartRow As Integer = 1,
                            Optional DataType As Object = Nothing,
                            Optional TextQualifier As XlTextQualifier = XlTextQualifier.xlTextQualifierDoubleQuote,
                            Optional ConsecutiveDelimiter As Boolean = False, Optional Tab As Boolean = False,
                            Optional Semicolon As Boolean = False, Optional Comma As Boolean = False,
                            Optional Space As Boolean = False, Optional Other As Boolean = False,
                            Optional OtherChar As String = "")
            ' DataType is ignored, so every file is split as delimited text, whereas Excel splits
            ' fixed-width columns for xlFixedWidth. An Origin of 3 or below falls back to the
            ' system default encoding; those values are Excel's platform constants, which Excel
            ' honours.
            Dim enc As Encoding = If(Origin IsNot Nothing AndAlso CInt(Origin) > 3, Encoding.GetEncoding(CInt(Origin)), Encoding.Default)
            Dim lines() As String = File.ReadAllLines(Filename, enc)
            Dim delims As String = If(Tab, vbTab, "") & If(Semicolon, ";", "") & If(Comma, ",", "") & If(Space, " ", "") & If(Other, Left(OtherChar, 1), "")
            Dim wb As New Workbook(App, Filename)
            Dim ws As Worksheet = wb.Sheets.Add()
            ws.Name = Path.GetFileNameWithoutExtension(Filename)
            For r As Integer = StartRow To lines.Length
                Dim s As String = lines(r - 1), sb As New StringBuilder, c As Integer = 1, i As Integer = 0, quoted As Boolean = False
                While i <= s.Length
                    Dim ch As Char = If(i < s.Length, s(i), ControlChars.NullChar)
                    If quoted Then
                        If ch <> """"c Then
                            sb.Append(ch)
                        ElseIf i + 1 < s.Length AndAlso s(i + 1) = """"c Then
                            sb.Append(ch)
                            i += 1
                        Else
                            quoted = False
                        End If
                    ElseIf ch = """"c AndAlso sb.Length = 0 AndAlso TextQualifier = XlTextQualifier.xlTextQualifierDoubleQuote Then
                        quoted = True
                    ElseIf i = s.Length OrElse delims.IndexOf(ch) >= 0 Then
                        ' Consecutive delimiters count as one when asked.
                        If Not (ConsecutiveDelimiter AndAlso sb.Length = 0 AndAlso i > 0 AndAlso delims.IndexOf(s(i - 1)) >= 0) Then
                            ' Every field is stored as text, while Excel converts fields that look
                            ' like numbers or dates under the General column format.
                            ws.SetCell(r - StartRow + 1, c, sb.ToString())
                            c += 1
                        End If
                        sb.Clear()
                    Else
                        sb.Append(ch)
                    End If
                    i += 1
                End While
            Next
        End Sub
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend mFile As String
        Friend mActive As Worksheet
        Public Property Saved As Boolean
        Public ReadOnly Property Sheets As New Sheets(Me)

        Friend Sub New(app As Application, file As String)
            Me.App = app
            mFile = file
            app.Workbooks.List.Add(Me)
            app.mBook = Me
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return mActive
            End Get
        End Property

        Public Sub Save()
            SaveAs(mFile)
        End Sub

        ''' <summary>
        ''' Writes every sheet's cells as tab-separated UTF-8 text (a line "[sheet name]" before each
        ''' sheet when there are several), each embedded object's text after its sheet's cells.
        ''' </summary>
        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
            ' FileFormat is ignored and the output is always text, whatever the extension; Excel
            ' writes the file format that FileFormat names.
            Dim sb As New StringBuilder
            For Each ws As Worksheet In Sheets.List
                If Sheets.Count > 1 Then sb.AppendLine("[" & ws.Name & "]")
                ws.WriteText(sb)
            Next
            File.WriteAllText(Filename, sb.ToString())
            mFile = Filename
            Saved = True
        End Sub

        Public Sub Close()
            App.Workbooks.List.Remove(Me)
            If App.mBook Is Me Then App.mBook = App.Workbooks.List.LastOrDefault()
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Book As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        ''' <summary>By 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                ' Names are matched case-sensitively here, and a missing name throws
                ' InvalidOperationException from First. Excel matches sheet names without regard
                ' to case and reports a missing one as a COM error.
                If TypeOf Index Is String Then Return List.First(Function(w) w.Name = CStr(Index))
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A new sheet before Before, after After, or else before the active sheet; it becomes active.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
            Dim ws As New Worksheet(Book) With {.Name = "Sheet" & (List.Count + 1)}
            List.Insert(If(After IsNot Nothing, List.IndexOf(CType(After, Worksheet)) + 1, Math.Max(0, List.IndexOf(CType(If(Before, Book.mActive), Worksheet)))), ws)
            Book.mActive = ws
            Return ws
        End Function
    End Class

    Public Class Worksheet
        Friend Const MaxRows As Integer = 1048576, MaxCols As Integer = 16384
        Friend ReadOnly Book As Workbook
        ''' <summary>Cell values keyed by row &lt;&lt; 15 Or column.</summary>
        Friend ReadOnly Data As New Dictionary(Of Long, Object)
        Public Property Name As String
        Public ReadOnly Property Shapes As New Shapes(Me)
        Public ReadOnly Property Pictures As New Pictures(Me)
        Public ReadOnly Property OLEObjects As New OLEObjects(Me)

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        Friend Shared Function Key(r As Integer, c As Integer) As Long
            Return CLng(r) << 15 Or c
        End Function

        ''' <summary>An empty value clears the cell.</summary>
        Friend Sub SetCell(r As Integer, c As Integer, v As Object)
            If Convert.ToString(v) = "" Then Data.Remove(Key(r, c)) Else Data(Key(r, c)) = v
        End Sub

        ''' <summary>One cell, or every cell when no index is given.</summary>
        Public ReadOnly Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Range
            Get
                If RowIndex Is Nothing Then Return New Range(Me, 1, 1, MaxRows, MaxCols)
                ' A row index without a column gives column 0 here; Excel counts a lone index
                ' across the first row, so Cells(3) is C1.
                Return New Range(Me, CInt(RowIndex), CInt(ColumnIndex), CInt(RowIndex), CInt(ColumnIndex))
            End Get
        End Property

        ''' <summary>Column number, or letters such as "A:A"; every column when no index is given.</summary>
        Public ReadOnly Property Columns(Optional Index As Object = Nothing) As Range
            Get
                If Index Is Nothing Then Return Cells()
                If TypeOf Index Is String Then Return Range(CStr(Index))
                Return New Range(Me, 1, CInt(Index), MaxRows, CInt(Index))
            End Get
        End Property

        ''' <summary>Row number, or text such as "3:3".</summary>
        Public ReadOnly Property Rows(Optional Index As Object = Nothing) As Range
            Get
                If Index Is Nothing Then Return Cells()
                If TypeOf Index Is String Then Return Range(CStr(Index))
                Return New Range(Me, CInt(Index), 1, CInt(Index), MaxCols)
            End Get
        End Property

        ''' <summary>An A1-style address: "B2", "A1:G1", "A:A" (whole columns), "1:2" (whole rows).</summary>
        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Dim p() As String = Cell1.Replace("$", "").ToUpper().Split(":"c)
                Dim a() As Integer = Corner(p(0)), b() As Integer = Corner(p(p.Length - 1))
                Return New Range(Me, If(a(0) = 0, 1, a(0)), If(a(1) = 0, 1, a(1)), If(b(0) = 0, MaxRows, b(0)), If(b(1) = 0, MaxCols, b(1)))
            End Get
        End Property

        ''' <summary>{row, column} of "B2"; 0 for a part that is left out.</summary>
        Private Shared Function Corner(s As String) As Integer()
            Dim c As Integer = 0, i As Integer = 0
            While i < s.Length AndAlso Char.IsLetter(s(i))
                c = c * 26 + AscW(s(i)) - 64
                i += 1
            End While
            Return {If(i < s.Length, CInt(s.Substring(i)), 0), c}
        End Function

        Public Sub Activate()
            Book.mActive = Me
        End Sub

        Friend Sub WriteText(sb As StringBuilder)
            If Data.Count > 0 Then
                Dim maxR As Integer = CInt(Data.Keys.Max() >> 15), maxC As Integer = CInt(Data.Keys.Max(Function(k) k And 32767))
                For r As Integer = 1 To maxR
                    Dim f(maxC - 1) As String
                    For c As Integer = 1 To maxC
                        Dim v As Object = Nothing
                        Dim s As String = If(Data.TryGetValue(Key(r, c), v), Convert.ToString(v), "")
                        f(c - 1) = If(s.IndexOfAny({ControlChars.Tab, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0, """" & s.Replace("""", """""") & """", s)
                    Next
                    sb.AppendLine(String.Join(vbTab, f))
                Next
            End If
            For Each sh As Shape In Shapes.List.Where(Function(x) x.mEmbedded IsNot Nothing)
                sb.AppendLine("[" & sh.Name & "]").Append(sh.mEmbedded)
            Next
        End Sub
    End Class

    ''' <summary>A rectangle of cells, rows R1..R2 and columns C1..C2 (1-based).</summary>
    Public Class Range
        Friend ReadOnly Sheet As Worksheet, R1, C1, R2, C2 As Integer
        Public Property ColumnWidth As Double = 8.43
        Public Property RowHeight As Double = 15
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property ShrinkToFit As Object
        Public ReadOnly Property Interior As New Interior

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Sheet = sheet
            Me.R1 = r1
            Me.C1 = c1
            Me.R2 = r2
            Me.C2 = c2
        End Sub

        ''' <summary>Reads the top-left cell; setting fills every cell of the range.</summary>
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                ' Only the top-left cell is returned even for a larger range; Excel returns a
                ' two-dimensional array of all its values.
                Sheet.Data.TryGetValue(Worksheet.Key(R1, C1), v)
                Return v
            End Get
            Set(v As Object)
                ' An array is stored whole in every cell, where Excel spreads its elements over
                ' the cells.
                For r As Integer = R1 To R2
                    For c As Integer = C1 To C2
                        Sheet.SetCell(r, c, v)
                    Next
                Next
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, 1, C1, Worksheet.MaxRows, C2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Sheet, R1, 1, R2, Worksheet.MaxCols)
            End Get
        End Property

        ''' <summary>Position in points, from the standard cell size.</summary>
        Public ReadOnly Property Left As Double
            Get
                ' ColumnWidth and RowHeight set on ranges are not taken into account, unlike
                ' Excel's Left and Top.
                Return (C1 - 1) * 48.0
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Return (R1 - 1) * 15.0
            End Get
        End Property

        Public Sub [Select]()
            Sheet.Book.App.mSelection = Me
            Sheet.Book.App.mActiveCell = New Range(Sheet, R1, C1, R1, C1)
        End Sub

        ''' <summary>
        ''' Does nothing, so widths and heights keep their values; Excel resizes the columns or rows
        ''' to fit their contents.
        ''' </summary>
        Public Sub AutoFit()
        End Sub

        ''' <summary>Shifts the cells at and below the range, in its columns, down by its height.</summary>
        Public Sub Insert()
            Dim n As Long = R2 - R1 + 1
            For Each k As Long In Sheet.Data.Keys.Where(Function(x) x >> 15 >= R1 AndAlso (x And 32767) >= C1 AndAlso (x And 32767) <= C2).OrderByDescending(Function(x) x).ToList()
                Sheet.Data(k + (n << 15)) = Sheet.Data(k)
                Sheet.Data.Remove(k)
            Next
        End Sub

        ''' <summary>Keeps only the top-left value, as Excel does when alerts are off.</summary>
        Public Sub Merge()
            For Each k As Long In Sheet.Data.Keys.Where(Function(x) x <> Worksheet.Key(R1, C1) AndAlso x >> 15 >= R1 AndAlso x >> 15 <= R2 AndAlso (x And 32767) >= C1 AndAlso (x And 32767) <= C2).ToList()
                Sheet.Data.Remove(k)
            Next
        End Sub
    End Class

    Public Class Interior
        Public Property Pattern As Object
        Public Property PatternColorIndex As Object
        Public Property Color As Object
        Public Property ColorIndex As Object
        Public Property TintAndShade As Object
        Public Property PatternTintAndShade As Object
    End Class

    Public Class Font
        Public Property Name As String = "ＭＳ Ｐゴシック"
        Public Property Size As Double = 11
    End Class

    Public Class ShadowFormat
        Public Property [Type] As Microsoft.Office.Core.MsoShadowType
    End Class

    ''' <summary>A text box, picture or OLE object on a sheet; ShapeRange is the shape itself.</summary>
    Public Class Shape
        Private ReadOnly mOwner As Shapes
        Friend mEmbedded As String
        Public Property Name As String
        Public Property Left As Double
        Public Property Top As Double
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Shadow As New ShadowFormat

        Friend Sub New(owner As Shapes, kind As String, Optional embedded As String = Nothing)
            mOwner = owner
            mEmbedded = embedded
            Name = kind & " " & (owner.List.Count + 1)
            Left = owner.Sheet.Book.App.ActiveCell.Left
            Top = owner.Sheet.Book.App.ActiveCell.Top
            owner.List.Add(Me)
        End Sub

        Public ReadOnly Property ShapeRange As Shape
            Get
                Return Me
            End Get
        End Property

        Public Sub [Select]()
            mOwner.Sheet.Book.App.mSelection = Me
        End Sub

        Public Sub Delete()
            mOwner.List.Remove(Me)
        End Sub

        ''' <summary>
        ''' ScaleWidth and ScaleHeight are empty, so the shape keeps its size; Excel scales it by
        ''' Factor.
        ''' </summary>
        Public Sub ScaleWidth(Factor As Single, RelativeToOriginalSize As Microsoft.Office.Core.MsoTriState, Optional Scale As Microsoft.Office.Core.MsoScaleFrom = Microsoft.Office.Core.MsoScaleFrom.msoScaleFromTopLeft)
        End Sub

        Public Sub ScaleHeight(Factor As Single, RelativeToOriginalSize As Microsoft.Office.Core.MsoTriState, Optional Scale As Microsoft.Office.Core.MsoScaleFrom = Microsoft.Office.Core.MsoScaleFrom.msoScaleFromTopLeft)
        End Sub
    End Class

    Public Class Shapes
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly List As New List(Of Shape)

        Friend Sub New(sheet As Worksheet)
            Me.Sheet = sheet
        End Sub

        Public Function AddTextbox(Orientation As Object, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            ' Orientation, Width and Height are ignored; Excel creates the box with that size and
            ' text direction.
            Return New Shape(Me, "TextBox") With {.Left = Left, .Top = Top}
        End Function
    End Class

    Public Class Pictures
        Private ReadOnly mSheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            mSheet = sheet
        End Sub

        ''' <summary>Places the image file at the active cell.</summary>
        Public Function Insert(Filename As String) As Shape
            If Not File.Exists(Filename) Then Throw New FileNotFoundException(Filename)
            Return New Shape(mSheet.Shapes, "Picture")
        End Function
    End Class

    Public Class OLEObjects
        Private ReadOnly mSheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            mSheet = sheet
        End Sub

        ''' <summary>Places the file at the active cell; unless linked, its content is copied in.</summary>
        Public Function Add(Optional Filename As String = Nothing, Optional Link As Boolean = False, Optional DisplayAsIcon As Boolean = False) As Shape
            ' DisplayAsIcon is ignored and the file is read as text; Excel embeds the file as an
            ' OLE object of its own type.
            Return New Shape(mSheet.Shapes, "Object", If(Link, Nothing, File.ReadAllText(Filename)))
        End Function
    End Class
End Namespace
