' Stand-in for the spreadsheet grid ActiveX control (AxFPSpread.AxvaSpread, its event argument
' classes and the FPSpread enums), which can't be had here: a UserControl over a DataGridView that
' keeps the cells itself and draws them itself (text, whole numbers, check boxes, combo boxes,
' joined cells), with the members the program calls.
'
' Sheet: at EndInit the grid reads the string "<grid name>.Sheet" from its form's .resx. A grid
' without one has an empty sheet of 20 columns x 100 rows of plain text cells. One statement a line,
' "size" first; blank lines and lines starting with # are ignored; <cols> and <rows> are a number,
' an inclusive range such as 4-201, or a comma list of these such as 3,5,7-9:
'   size <cols> <rows>                   MaxCols and MaxRows
'   label <col> <row> <text>             static text to the end of the line; the cell is locked
'   span <col> <row> <cols> <rows>       joined cells, as AddCellSpan (one overlapping an earlier span is ignored)
'   width <col> <width>                  column width in characters, as set_ColWidth (default 9)
'   height <row> <height>                row height in points, as RowHeight (default 12.75)
'   lock <cols> <rows>                   locked cells
'   int <cols> <rows>                    whole-number cells (only digits and a leading minus are typed; a lone
'                                        minus is dropped when the edit ends)
'   check <cols> <rows>                  check boxes: Value "1" or "0"
'   combo <cols> <rows> <item>|<item>    combo boxes: Value is the chosen item's index, "" for none
'   date <cols> <rows>                   date cells: typed, shown and set as dd/mm/yy; Value is MMDDYYYY
'                                        ("" when the text is no date, which an edit won't leave)
'   sum <cols> <rows> <cols> <rows>      total cells, locked, as formula cells: each shows the sum of the whole
'                                        numbers in the second block of cells, kept current as cells change; "="
'                                        there stands for the total's own column or row (sum 13 4-6 3,5 = totals
'                                        columns 3 and 5 of each row 4 to 6)
' A label in row 0 is its column's heading, shown and printed above the cells. Shrinking the sheet
' (MaxRows, MaxCols) drops the cells, spans and row heights of the rows it cuts.
' A character is 7 pixels and a point 4/3 pixel at the forms' designed font (AutoScaleDimensions
' 6 x 13), both scaled as the form scales itself to its font (a 632-pixel grid holds 87 characters
' and a scroll bar). Every other cell is a plain unlocked text cell. Text is centred vertically and left-aligned (whole
' numbers right-aligned); it wraps only in a cell (or span) at least two lines high, otherwise it is
' cut at the cell's edge. Locked cells are grey. Enter moves to the next unlocked cell, Tab leaves
' the grid. PrintSheet writes each page, A4 at 96 dpi, as Print\<form>_<grid>_<page>.png beside
' the program (the printer's stand-in), replacing that grid's earlier pages.
Namespace FPSpread
    Public Enum PrintOrientationConstants
        PrintOrientationDefault = 0
        PrintOrientationPortrait = 1
        PrintOrientationLandscape = 2
    End Enum
    Public Enum TypeHAlignConstants
        TypeHAlignLeft = 0
        TypeHAlignRight = 1
        TypeHAlignCenter = 2
    End Enum
    Public Enum TypeVAlignConstants
        TypeVAlignTop = 0
        TypeVAlignCenter = 1
        TypeVAlignBottom = 2
    End Enum
End Namespace

Namespace AxFPSpread
    Public Class _DSpreadEvents_EditChangeEvent
        Public col, row As Integer
        Public Sub New(ByVal col As Integer, ByVal row As Integer)
            Me.col = col : Me.row = row
        End Sub
    End Class
    Public Class _DSpreadEvents_ClickEvent
        Public col, row As Integer
        Public Sub New(ByVal col As Integer, ByVal row As Integer)
            Me.col = col : Me.row = row
        End Sub
    End Class
    Public Class _DSpreadEvents_ChangeEvent
        Public col, row As Integer
        Public Sub New(ByVal col As Integer, ByVal row As Integer)
            Me.col = col : Me.row = row
        End Sub
    End Class
    Public Class _DSpreadEvents_ButtonClickedEvent
        Public col, row As Integer, buttonDown As Short
        Public Sub New(ByVal col As Integer, ByVal row As Integer, ByVal buttonDown As Short)
            Me.col = col : Me.row = row : Me.buttonDown = buttonDown
        End Sub
    End Class
    Public Class _DSpreadEvents_AdvanceEvent
        Public advanceNext As Boolean
        Public Sub New(ByVal advanceNext As Boolean)
            Me.advanceNext = advanceNext
        End Sub
    End Class

    ''' <summary>
    ''' Holds RowHeight (in points), because VB won't declare the property RowHeight and the Sub
    ''' set_RowHeight, which src also calls, in one class.
    ''' </summary>
    Public Class SpreadBase
        Inherits UserControl
        Protected Heights As New Dictionary(Of Integer, Double)
        Public Property RowHeight(ByVal row As Integer) As Double
            Get
                Return If(Heights.ContainsKey(row), Heights(row), 12.75)
            End Get
            Set(ByVal value As Double)
                Heights(row) = value
                Relayout()
            End Set
        End Property
        Protected Overridable Sub Relayout()
        End Sub
    End Class

    Public Class AxvaSpread
        Inherits SpreadBase
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>A cell's data and state. Kind is "" (text), "int", "check", "combo" or "date".</summary>
        Private Class Cell
            Public Kind As String = "", Items As String() = {}, Locked, Multi As Boolean
            Public Back As Color = Color.Empty, HAlign As Integer = -1, VAlign As Integer = 1
            ''' <summary>A total cell's sum (see "sum"), which its Text always shows.</summary>
            Public Total As Func(Of String)
            Private data As String = ""
            Public Property Text As String
                Get
                    Return If(Total Is Nothing, data, Total())
                End Get
                Set(ByVal value As String)
                    data = value
                End Set
            End Property
            Public Sub Apply(ByVal what As String, ByVal rest As String)
                Select Case what
                    Case "label" : Text = rest : Locked = True
                    Case "lock" : Locked = True
                    Case Else : Kind = what : Items = rest.Split("|"c)
                End Select
            End Sub
        End Class

        Public Event EditChange(ByVal sender As Object, ByVal e As _DSpreadEvents_EditChangeEvent)
        Public Event ClickEvent(ByVal sender As Object, ByVal e As _DSpreadEvents_ClickEvent)
        Public Event ButtonClicked(ByVal sender As Object, ByVal e As _DSpreadEvents_ButtonClickedEvent)
        Public Event Change(ByVal sender As Object, ByVal e As _DSpreadEvents_ChangeEvent)
        Public Event Advance(ByVal sender As Object, ByVal e As _DSpreadEvents_AdvanceEvent)

        Private WithEvents dgv As New DataGridView
        Private WithEvents ed As New TextBox
        Private ReadOnly menu As New ContextMenuStrip
        Private cells As New Dictionary(Of Point, Cell)
        Private spans As New List(Of Rectangle)
        Private ReadOnly widths As New Dictionary(Of Integer, Double)
        Private mCols As Integer = 20, mRows As Integer = 100, actCol As Integer = 1, actRow As Integer = 1
        Private edAt As Point, edOld As String, opening, closing As Boolean, kx As Double = 1, ky As Double = 1
        Private Shared ReadOnly Blank As New Cell, TickPen As New Pen(Color.Black, 2), FocusPen As New Pen(SystemColors.Highlight, 2)

        Public Sub New()
            Font = New Font("Microsoft Sans Serif", 8.25F)
            dgv.Dock = DockStyle.Fill
            dgv.ReadOnly = True
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = False
            dgv.AllowUserToResizeRows = False
            dgv.AllowUserToResizeColumns = False
            dgv.RowHeadersVisible = False
            dgv.ColumnHeadersVisible = False
            dgv.MultiSelect = False
            dgv.SelectionMode = DataGridViewSelectionMode.CellSelect
            ed.Visible = False
            ed.TabStop = False
            ed.BorderStyle = BorderStyle.None
            Controls.Add(dgv)
            Controls.Add(ed)
            ed.BringToFront()
            Relayout()
        End Sub

        Public Property OcxState As AxHost.State
        ''' <summary>Col and Row address the cell that Value and the cell properties use.</summary>
        Public Property Col As Integer
        Public Property Row As Integer
        Public Property PrintHeader As String = ""
        Public Property PrintMarginTop As Integer
        Public Property PrintMarginLeft As Integer
        Public Property PrintOrientation As FPSpread.PrintOrientationConstants

        Public Property ActiveCol As Integer
            Get
                Return actCol
            End Get
            Set(ByVal value As Integer)
                Go(value, actRow)
            End Set
        End Property
        Public Property ActiveRow As Integer
            Get
                Return actRow
            End Get
            Set(ByVal value As Integer)
                Go(actCol, value)
            End Set
        End Property
        Public Property MaxCols As Integer
            Get
                Return mCols
            End Get
            Set(ByVal value As Integer)
                mCols = Math.Max(0, value)
                Crop()
            End Set
        End Property
        Public Property MaxRows As Integer
            Get
                Return mRows
            End Get
            Set(ByVal value As Integer)
                mRows = Math.Max(0, value)
                Crop()
            End Set
        End Property

        Public Property Lock As Boolean
            Get
                Return Peek(Col, Row).Locked
            End Get
            Set(ByVal value As Boolean)
                If Inside(Col, Row) Then At(Col, Row).Locked = value : dgv.Invalidate()
            End Set
        End Property
        ''' <summary>The back colour of the cell at Col/Row (the control's own is MyBase.BackColor).</summary>
        Public Shadows Property BackColor As Color
            Get
                Return Peek(Col, Row).Back
            End Get
            Set(ByVal value As Color)
                If Inside(Col, Row) Then At(Col, Row).Back = value : dgv.Invalidate()
            End Set
        End Property
        Public Property TypeHAlign As FPSpread.TypeHAlignConstants
            Get
                Return CType(HAl(Peek(Col, Row)), FPSpread.TypeHAlignConstants)
            End Get
            Set(ByVal value As FPSpread.TypeHAlignConstants)
                If Inside(Col, Row) Then At(Col, Row).HAlign = value : dgv.Invalidate()
            End Set
        End Property
        Public Property TypeVAlign As FPSpread.TypeVAlignConstants
            Get
                Return CType(Peek(Col, Row).VAlign, FPSpread.TypeVAlignConstants)
            End Get
            Set(ByVal value As FPSpread.TypeVAlignConstants)
                If Inside(Col, Row) Then At(Col, Row).VAlign = value : dgv.Invalidate()
            End Set
        End Property
        Public Property TypeEditMultiLine As Boolean
            Get
                Return Peek(Col, Row).Multi
            End Get
            Set(ByVal value As Boolean)
                If Inside(Col, Row) Then At(Col, Row).Multi = value : dgv.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The data of the cell at Col/Row as text: a check box gives "1" or "0", a combo box the
        ''' chosen item's index ("" for none); "" for an empty or out-of-sheet cell. A cell being
        ''' edited already holds what the user has typed.
        ''' </summary>
        Public ReadOnly Property Value As String
            Get
                Dim x = Peek(Col, Row)
                If x.Kind = "check" Then Return If(x.Text = "1", "1", "0")
                If x.Kind = "date" Then Return DateText(x.Text, "MMddyyyy")
                Return x.Text
            End Get
        End Property

        ''' <summary>Writes a cell, locked or not, without raising any event; DBNull is "".</summary>
        Public Sub SetText(ByVal col As Integer, ByVal row As Integer, ByVal value As Object)
            If Not Inside(col, row) Then Return
            Dim s = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
            Dim x = At(col, row)
            If x.Kind = "check" Then s = If(s = "1", "1", "")
            If x.Kind = "combo" Then s = If(Array.IndexOf(x.Items, s) < 0, "", CStr(Array.IndexOf(x.Items, s)))
            x.Text = s
            dgv.Invalidate()
        End Sub

        ''' <summary>Clears the data of the cells in the range; kinds, locks and colours stay.</summary>
        Public Sub ClearRange(ByVal col As Integer, ByVal row As Integer, ByVal col2 As Integer, ByVal row2 As Integer, ByVal dataOnly As Boolean)
            For Each k In cells.Keys
                If k.X >= col AndAlso k.X <= col2 AndAlso k.Y >= row AndAlso k.Y <= row2 Then cells(k).Text = ""
            Next
            dgv.Invalidate()
        End Sub

        Public Sub AddCellSpan(ByVal col As Integer, ByVal row As Integer, ByVal numCols As Integer, ByVal numRows As Integer)
            Dim s As New Rectangle(col, row, Math.Max(1, numCols), Math.Max(1, numRows))
            If spans.Any(Function(o) o.IntersectsWith(s)) Then Return
            If s.Width > 1 OrElse s.Height > 1 Then spans.Add(s)
            dgv.Invalidate()
        End Sub

        ''' <summary>Inserts blank rows before row; the cells, spans and heights below move down.</summary>
        Public Sub InsertRows(ByVal row As Integer, ByVal count As Integer)
            CloseEditor(True)
            cells = cells.ToDictionary(Function(k) If(k.Key.Y >= row, New Point(k.Key.X, k.Key.Y + count), k.Key), Function(k) k.Value)
            spans = spans.Select(Function(s) If(s.Y >= row, New Rectangle(s.X, s.Y + count, s.Width, s.Height),
                                                If(s.Bottom > row, New Rectangle(s.X, s.Y, s.Width, s.Height + count), s))).ToList()
            Heights = Heights.ToDictionary(Function(k) If(k.Key >= row, k.Key + count, k.Key), Function(k) k.Value)
            mRows += count
            Relayout()
        End Sub

        Public Shadows Sub set_RowHeight(ByVal row As Integer, ByVal height As Double)
            RowHeight(row) = height
        End Sub

        Public Sub set_ColWidth(ByVal col As Integer, ByVal width As Double)
            widths(col) = width
            Relayout()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Reads the sheet "&lt;Name&gt;.Sheet" from the form's resources, if it has one.</summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Dim f = FindForm(), sheet As String = Nothing
            If f Is Nothing Then Return
            If f.AutoScaleDimensions.Width > 0 Then
                kx = f.CurrentAutoScaleDimensions.Width / f.AutoScaleDimensions.Width
                ky = f.CurrentAutoScaleDimensions.Height / f.AutoScaleDimensions.Height
                Relayout()
            End If
            Try
                sheet = New System.ComponentModel.ComponentResourceManager(f.GetType()).GetString(Name & ".Sheet")
            Catch ex As Resources.MissingManifestResourceException
            End Try
            If sheet Is Nothing Then Return
            For Each line In sheet.Split(ChrW(10))
                Dim l = line.Trim(), t = l.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If t.Length = 0 OrElse l.StartsWith("#") Then Continue For
                Dim rest = String.Join(" ", t.Skip(3))
                Try
                    If t(0) = "label" AndAlso t(2) = "0" Then
                        dgv.Columns(CInt(t(1)) - 1).HeaderText = rest
                        dgv.Columns(CInt(t(1)) - 1).SortMode = DataGridViewColumnSortMode.NotSortable
                        dgv.ColumnHeadersVisible = True
                        Continue For
                    End If
                    Select Case t(0)
                        Case "size" : MaxCols = CInt(t(1)) : MaxRows = CInt(t(2))
                        Case "span" : AddCellSpan(CInt(t(1)), CInt(t(2)), CInt(t(3)), CInt(t(4)))
                        Case "width" : set_ColWidth(CInt(t(1)), Val(t(2)))
                        Case "height" : RowHeight(CInt(t(1))) = Val(t(2))
                        Case "label", "lock", "int", "check", "combo", "date" : ForCells(t(1), t(2), Sub(x) x.Apply(t(0), rest))
                        Case "sum" : AddTotals(t(1), t(2), t(3), t(4))
                        Case Else : Throw New FormatException("unknown statement")
                    End Select
                Catch ex As Exception
                    Throw New FormatException(Name & ".Sheet: can't read """ & l & """", ex)
                End Try
            Next
        End Sub

        Private Sub ForCells(ByVal cols As String, ByVal rows As String, ByVal act As Action(Of Cell))
            For Each c In Numbers(cols)
                For Each r In Numbers(rows)
                    If Inside(c, r) Then act(At(c, r))
                Next
            Next
        End Sub

        ''' <summary>The numbers a sheet statement's cols or rows stand for.</summary>
        Private Shared Function Numbers(ByVal spec As String) As IEnumerable(Of Integer)
            Return spec.Split(","c).SelectMany(Function(part)
                                                   Dim b = part.Split("-"c)
                                                   Return Enumerable.Range(CInt(b(0)), CInt(b(b.Length - 1)) - CInt(b(0)) + 1)
                                               End Function)
        End Function

        ''' <summary>The "sum" statement: right-aligned locked cells that each total their block.</summary>
        Private Sub AddTotals(ByVal cols As String, ByVal rows As String, ByVal fromCols As String, ByVal fromRows As String)
            For Each c In Numbers(cols)
                For Each r In Numbers(rows)
                    If Not Inside(c, r) Then Continue For
                    Dim from = (From fc In Numbers(If(fromCols = "=", CStr(c), fromCols)) From fr In Numbers(If(fromRows = "=", CStr(r), fromRows)) Select New Point(fc, fr)).ToList()
                    With At(c, r)
                        .Kind = "int"
                        .Locked = True
                        .Total = Function() CStr(from.Sum(Function(p)
                                                              ' A text that is no whole number counts as 0.
                                                              Dim n As Long
                                                              Long.TryParse(Peek(p.X, p.Y).Text, n)
                                                              Return n
                                                          End Function))
                    End With
                Next
            Next
        End Sub

        ' ---- cells, spans and sizes

        Private Function Inside(ByVal c As Integer, ByVal r As Integer) As Boolean
            Return c >= 1 AndAlso r >= 1 AndAlso c <= mCols AndAlso r <= mRows
        End Function

        ''' <summary>The cell to read (a shared blank one if it was never written).</summary>
        Private Function Peek(ByVal c As Integer, ByVal r As Integer) As Cell
            Dim x As Cell = Nothing
            Return If(cells.TryGetValue(New Point(c, r), x), x, Blank)
        End Function

        ''' <summary>The cell to write, made if needed; callers check Inside first.</summary>
        Private Function At(ByVal c As Integer, ByVal r As Integer) As Cell
            Dim x As Cell = Nothing
            If Not cells.TryGetValue(New Point(c, r), x) Then x = New Cell : cells(New Point(c, r)) = x
            Return x
        End Function

        ''' <summary>The span that covers a cell (a 1 x 1 one if none does); its Location is the anchor.</summary>
        Private Function SpanOf(ByVal c As Integer, ByVal r As Integer) As Rectangle
            For Each s In spans
                If s.Contains(c, r) Then Return s
            Next
            Return New Rectangle(c, r, 1, 1)
        End Function

        Private Function Cur() As Rectangle
            Return SpanOf(actCol, actRow)
        End Function

        Private Function HAl(ByVal x As Cell) As Integer
            Return If(x.HAlign >= 0, x.HAlign, If(x.Kind = "int", 1, If(x.Kind = "check", 2, 0)))
        End Function

        ''' <summary>Column widths and row heights in pixels, scaled as the form scales itself to its font.</summary>
        Private Function ColPx(ByVal c As Integer) As Integer
            Return Math.Max(5, CInt(If(widths.ContainsKey(c), widths(c), 9.0) * 7 * kx))
        End Function

        Private Function RowPx(ByVal r As Integer) As Integer
            Return Math.Max(3, CInt(RowHeight(r) * 4 / 3 * ky))
        End Function

        ''' <summary>Pixels from column (or row) a to b, negative when b lies before a.</summary>
        Private Function Dist(ByVal a As Integer, ByVal b As Integer, ByVal cols As Boolean) As Integer
            Dim d = 0
            For i = Math.Min(a, b) To Math.Max(a, b) - 1
                d += If(cols, ColPx(i), RowPx(i))
            Next
            Return If(b < a, -d, d)
        End Function

        ''' <summary>The rectangle of span sp, given the rectangle b whose corner is cell (c, r)'s.</summary>
        Private Function Place(ByVal sp As Rectangle, ByVal c As Integer, ByVal r As Integer, ByVal b As Rectangle) As Rectangle
            Return New Rectangle(b.X - Dist(sp.X, c, True), b.Y - Dist(sp.Y, r, False),
                                 Dist(sp.X, Math.Min(sp.Right, mCols + 1), True), Dist(sp.Y, Math.Min(sp.Bottom, mRows + 1), False))
        End Function

        ''' <summary>The current span's rectangle on the screen.</summary>
        Private Function CurRect() As Rectangle
            Dim cc = dgv.CurrentCell
            Return Place(Cur(), cc.ColumnIndex + 1, cc.RowIndex + 1, dgv.GetCellDisplayRectangle(cc.ColumnIndex, cc.RowIndex, False))
        End Function

        Private Sub Crop()
            CloseEditor(True)
            Dim cut = cells.Keys.Where(Function(p) p.X > mCols OrElse p.Y > mRows).ToList()
            Dim cutRows = cut.Select(Function(p) p.Y).Concat(spans.Where(Function(s) s.Right - 1 > mCols OrElse s.Bottom - 1 > mRows).SelectMany(Function(s) Enumerable.Range(s.Y, s.Height))).ToList()
            For Each k In cut : cells.Remove(k) : Next
            spans = spans.Select(Function(s) Rectangle.Intersect(s, New Rectangle(1, 1, mCols, mRows))).Where(Function(s) s.Width > 1 OrElse s.Height > 1).ToList()
            For Each k In Heights.Keys.Where(Function(n) n > mRows OrElse cutRows.Contains(n)).ToList() : Heights.Remove(k) : Next
            For Each k In widths.Keys.Where(Function(n) n > mCols).ToList() : widths.Remove(k) : Next
            Relayout()
        End Sub

        Protected Overrides Sub Relayout()
            CloseEditor(True)
            If mCols = 0 Then dgv.RowCount = 0
            dgv.ColumnCount = mCols
            If mCols > 0 Then dgv.RowCount = mRows
            For c = 1 To mCols : dgv.Columns(c - 1).Width = ColPx(c) : Next
            For r = 1 To dgv.RowCount : dgv.Rows(r - 1).Height = RowPx(r) : Next
            dgv.Invalidate()
        End Sub

        ' ---- drawing, on the screen and on the printed page

        Private Sub PaintCell(ByVal g As Graphics, ByVal sp As Rectangle, ByVal rc As Rectangle, ByVal screen As Boolean)
            Dim x = Peek(sp.X, sp.Y), t = x.Text, tr = Rectangle.Inflate(rc, -2, -1)
            Using b As New SolidBrush(If(x.Back.IsEmpty, If(x.Locked, Color.FromArgb(236, 236, 236), Color.White), x.Back))
                g.FillRectangle(b, rc)
            End Using
            If x.Kind = "check" Then
                Dim bx As New Rectangle(rc.X + (rc.Width - 11) \ 2, rc.Y + (rc.Height - 11) \ 2, 11, 11)
                g.FillRectangle(Brushes.White, bx)
                g.DrawRectangle(Pens.DimGray, bx)
                If t = "1" Then g.DrawLines(TickPen, {New Point(bx.X + 2, bx.Y + 5), New Point(bx.X + 5, bx.Y + 8), New Point(bx.X + 9, bx.Y + 2)})
                t = ""
            ElseIf x.Kind = "combo" Then
                Dim i As Integer
                t = If(Integer.TryParse(t, i) AndAlso i >= 0 AndAlso i < x.Items.Length, x.Items(i), "")
                If screen AndAlso Not x.Locked Then
                    tr.Width -= 14
                    Dim m = rc.Y + rc.Height \ 2
                    g.FillPolygon(Brushes.DimGray, {New Point(rc.Right - 13, m - 2), New Point(rc.Right - 5, m - 2), New Point(rc.Right - 9, m + 2)})
                End If
            End If
            If t <> "" AndAlso tr.Width > 0 Then
                Using sf As New StringFormat
                    sf.Alignment = {StringAlignment.Near, StringAlignment.Far, StringAlignment.Center}(HAl(x))
                    sf.LineAlignment = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}(x.VAlign)
                    If Not x.Multi AndAlso rc.Height < 2 * Font.Height + 2 Then sf.FormatFlags = StringFormatFlags.NoWrap
                    g.DrawString(t, Font, Brushes.Black, tr, sf)
                End Using
            End If
            g.DrawLine(Pens.Silver, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            g.DrawLine(Pens.Silver, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            If screen AndAlso dgv.Focused AndAlso sp = Cur() Then g.DrawRectangle(FocusPen, rc.X + 1, rc.Y + 1, rc.Width - 3, rc.Height - 3)
        End Sub

        ''' <summary>Each cell of a span draws its part of the whole span, clipped to itself.</summary>
        Private Sub dgv_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles dgv.CellPainting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            e.Handled = True
            Dim c = e.ColumnIndex + 1, r = e.RowIndex + 1, sp = SpanOf(c, r), st = e.Graphics.Save()
            e.Graphics.IntersectClip(e.CellBounds)
            PaintCell(e.Graphics, sp, Place(sp, c, r, e.CellBounds), True)
            e.Graphics.Restore(st)
        End Sub

        ''' <summary>
        ''' Draws all MaxCols x MaxRows cells, with PrintHeader and the page number on top of every
        ''' page, on A4 pages (turned for landscape) within the margins (twips), down and then across.
        ''' </summary>
        Public Sub PrintSheet()
            Dim land = PrintOrientation = FPSpread.PrintOrientationConstants.PrintOrientationLandscape
            Dim pw = If(land, 1123, 794), ph = If(land, 794, 1123), ml = PrintMarginLeft \ 15, mt = PrintMarginTop \ 15
            Dim hh = If(dgv.ColumnHeadersVisible, RowPx(0), 0)
            Dim cb = Bands(mCols, pw - 2 * ml, True), rb = Bands(mRows, ph - 2 * mt - 24 - hh, False)
            Dim folder = IO.Path.Combine(Application.StartupPath, "Print"), f = FindForm()
            Dim stem = If(f Is Nothing, "", f.Name & "_") & Name & "_", page = 0
            IO.Directory.CreateDirectory(folder)
            For Each old In IO.Directory.GetFiles(folder, stem & "*.png") : IO.File.Delete(old) : Next
            For i = 0 To cb.Count - 2
                For j = 0 To rb.Count - 2
                    page += 1
                    Using bmp As New Bitmap(pw, ph), g = Graphics.FromImage(bmp), hf As New Font(Font, FontStyle.Bold)
                        g.Clear(Color.White)
                        g.DrawString(PrintHeader, hf, Brushes.Black, ml, mt)
                        g.DrawString("Page " & page, Font, Brushes.Black, pw - ml - g.MeasureString("Page " & page, Font).Width, mt)
                        For c = cb(i) To If(hh > 0, cb(i + 1) - 1, -1)
                            Dim hr As New Rectangle(ml + Dist(cb(i), c, True), mt + 24, ColPx(c) - 1, hh - 1)
                            g.FillRectangle(Brushes.Gainsboro, hr)
                            g.DrawString(dgv.Columns(c - 1).HeaderText, Font, Brushes.Black, hr.X + 2, hr.Y + 2)
                        Next
                        Dim area As New Rectangle(ml, mt + 24 + hh, Dist(cb(i), cb(i + 1), True), Dist(rb(j), rb(j + 1), False))
                        Dim done As New HashSet(Of Rectangle)
                        g.SetClip(area)
                        For r = rb(j) To rb(j + 1) - 1
                            For c = cb(i) To cb(i + 1) - 1
                                Dim sp = SpanOf(c, r)
                                If done.Add(sp) Then PaintCell(g, sp, Place(sp, cb(i), rb(j), area), False)
                            Next
                        Next
                        g.ResetClip()
                        g.DrawLine(Pens.Silver, area.Left - 1, area.Top - 1, area.Right - 1, area.Top - 1)
                        g.DrawLine(Pens.Silver, area.Left - 1, area.Top - 1, area.Left - 1, area.Bottom - 1)
                        bmp.SetResolution(96, 96)
                        bmp.Save(IO.Path.Combine(folder, stem & page & ".png"), Imaging.ImageFormat.Png)
                    End Using
                Next
            Next
        End Sub

        ''' <summary>The first column (or row) of each page's band, and one past the last.</summary>
        Private Function Bands(ByVal n As Integer, ByVal room As Integer, ByVal cols As Boolean) As List(Of Integer)
            Dim b As New List(Of Integer) From {1}
            Dim used = 0
            For i = 1 To n
                Dim s = If(cols, ColPx(i), RowPx(i))
                If used > 0 AndAlso used + s > room Then b.Add(i) : used = 0
                used += s
            Next
            b.Add(n + 1)
            Return b
        End Function

        ' ---- the user's mouse and keys

        Private Sub Go(ByVal c As Integer, ByVal r As Integer)
            If Not Inside(c, r) Then Return
            actCol = c : actRow = r
            dgv.CurrentCell = dgv(c - 1, r - 1)
        End Sub

        Private Sub dgv_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.CurrentCellChanged
            If dgv.CurrentCell Is Nothing Then Return
            Dim sp = SpanOf(dgv.CurrentCell.ColumnIndex + 1, dgv.CurrentCell.RowIndex + 1)
            actCol = sp.X : actRow = sp.Y
            dgv.Invalidate()
        End Sub

        Private Sub dgv_FocusChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.Enter, dgv.Leave
            dgv.Invalidate()
        End Sub

        Private Sub dgv_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgv.MouseDown
            dgv.Focus()
        End Sub

        Private Sub dgv_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles dgv.Scroll
            CloseEditor(True)
        End Sub

        ''' <summary>A click toggles a check box or, on its arrow, opens a combo box; then ClickEvent.</summary>
        Private Sub dgv_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgv.CellMouseClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.Button <> MouseButtons.Left Then Return
            Dim c = e.ColumnIndex + 1, r = e.RowIndex + 1, sp = SpanOf(c, r), x = Peek(sp.X, sp.Y)
            actCol = sp.X : actRow = sp.Y
            If Not x.Locked AndAlso x.Kind = "check" Then Toggle(sp)
            If Not x.Locked AndAlso x.Kind = "combo" AndAlso e.X >= Place(sp, c, r, Rectangle.Empty).Right - 16 Then DropDown()
            RaiseEvent ClickEvent(Me, New _DSpreadEvents_ClickEvent(sp.X, sp.Y))
        End Sub

        Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then OpenEditor(Nothing)
        End Sub

        ''' <summary>A typed character starts an edit, toggles a check box (space) or picks a combo item by its first letter.</summary>
        Private Sub dgv_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles dgv.KeyPress
            Dim ch = e.KeyChar, sp = Cur(), x = Peek(sp.X, sp.Y)
            If Char.IsControl(ch) OrElse x.Locked OrElse Not Inside(sp.X, sp.Y) Then Return
            e.Handled = True
            Select Case x.Kind
                Case "check"
                    If ch = " "c Then Toggle(sp)
                Case "combo"
                    If ch = " "c Then DropDown() : Return
                    Dim n = x.Items.Length, now = If(x.Text = "", -1, CInt(x.Text))
                    For j = 1 To n
                        Dim k = (now + j) Mod n
                        If x.Items(k).StartsWith(ch.ToString(), StringComparison.OrdinalIgnoreCase) Then Edited(sp, CStr(k)) : Return
                    Next
                Case "int"
                    If Char.IsDigit(ch) OrElse ch = "-"c Then OpenEditor(ch.ToString())
                Case Else
                    OpenEditor(ch.ToString())
            End Select
        End Sub

        ''' <summary>Enter moves on (never to the form's AcceptButton), Tab leaves the grid.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Dim editing = ed.Visible, sp = Cur(), x = Peek(sp.X, sp.Y)
            Select Case keyData
                Case Keys.Enter
                    CloseEditor(True)
                    NextCell()
                Case Keys.Tab, Keys.Tab Or Keys.Shift
                    CloseEditor(True, False)
                    FindForm()?.SelectNextControl(If(keyData = Keys.Tab, dgv, CType(Me, Control)), keyData = Keys.Tab, True, True, True)
                Case Keys.Escape
                    If Not editing Then Return MyBase.ProcessCmdKey(msg, keyData)
                    CloseEditor(False)
                Case Keys.F4, Keys.Down Or Keys.Alt
                    If x.Kind = "combo" AndAlso Not x.Locked AndAlso Not editing Then DropDown()
                Case Keys.Up, Keys.Down
                    CloseEditor(True)
                    Arrow(0, If(keyData = Keys.Up, -1, 1))
                Case Keys.Left, Keys.Right
                    If editing Then Return MyBase.ProcessCmdKey(msg, keyData)
                    Arrow(If(keyData = Keys.Left, -1, 1), 0)
                Case Keys.F2
                    OpenEditor(Nothing)
                Case Keys.Delete
                    If editing OrElse x.Locked OrElse x.Kind = "check" OrElse Not Inside(sp.X, sp.Y) Then Return MyBase.ProcessCmdKey(msg, keyData)
                    Edited(sp, "")
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
            Return True
        End Function

        Private Sub Arrow(ByVal dc As Integer, ByVal dr As Integer)
            Dim sp = Cur()
            Dim c = If(dc > 0, sp.Right, If(dc < 0, sp.X - 1, sp.X)), r = If(dr > 0, sp.Bottom, If(dr < 0, sp.Y - 1, sp.Y))
            If Inside(c, r) Then Go(SpanOf(c, r).X, SpanOf(c, r).Y)
        End Sub

        ''' <summary>Goes to the next unlocked cell, row by row; past the last one raises Advance.</summary>
        Private Sub NextCell()
            Dim sp = Cur()
            For i = (sp.Y - 1) * mCols + sp.X To mCols * mRows - 1
                Dim c = i Mod mCols + 1, r = i \ mCols + 1
                If SpanOf(c, r).Location = New Point(c, r) AndAlso Not Peek(c, r).Locked Then Go(c, r) : Return
            Next
            RaiseEvent Advance(Me, New _DSpreadEvents_AdvanceEvent(True))
        End Sub

        Private Sub Toggle(ByVal sp As Rectangle)
            Dim x = At(sp.X, sp.Y)
            x.Text = If(x.Text = "1", "", "1")
            dgv.Invalidate()
            RaiseEvent ButtonClicked(Me, New _DSpreadEvents_ButtonClickedEvent(sp.X, sp.Y, CShort(If(x.Text = "1", 1, 0))))
        End Sub

        ''' <summary>The user's own change of a cell outside the editor (a combo choice, Delete).</summary>
        Private Sub Edited(ByVal sp As Rectangle, ByVal t As String)
            If Peek(sp.X, sp.Y).Text = t Then Return
            At(sp.X, sp.Y).Text = t
            dgv.Invalidate()
            RaiseEvent EditChange(Me, New _DSpreadEvents_EditChangeEvent(sp.X, sp.Y))
            RaiseEvent Change(Me, New _DSpreadEvents_ChangeEvent(sp.X, sp.Y))
        End Sub

        Private Sub DropDown()
            Dim sp = Cur(), x = Peek(sp.X, sp.Y)
            If dgv.CurrentCell Is Nothing Then Return
            menu.Items.Clear()
            menu.Font = Font
            For i = 0 To x.Items.Length - 1
                Dim k = i
                ' "&&" shows an item's "&" as it is, not as a mnemonic.
                CType(menu.Items.Add(x.Items(i).Replace("&", "&&"), Nothing, Sub() Edited(sp, CStr(k))), ToolStripMenuItem).Checked = (x.Text = CStr(i))
            Next
            Dim rc = CurRect()
            menu.Show(dgv, New Point(rc.Left, rc.Bottom))
        End Sub

        ' ---- the editor: a text box over the current cell (or span)

        Private Sub OpenEditor(ByVal typed As String)
            Dim sp = Cur(), x = Peek(sp.X, sp.Y)
            If ed.Visible OrElse dgv.CurrentCell Is Nothing OrElse x.Locked OrElse Not Inside(sp.X, sp.Y) OrElse (x.Kind <> "" AndAlso x.Kind <> "int" AndAlso x.Kind <> "date") Then Return
            edAt = sp.Location
            edOld = x.Text
            opening = True
            ed.Text = x.Text
            opening = False
            ed.Multiline = x.Multi
            ed.Font = Font
            ed.TextAlign = {HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Center}(HAl(x))
            ed.Bounds = Rectangle.Inflate(CurRect(), -2, -2)
            ed.Visible = True
            ed.Focus()
            If typed IsNot Nothing Then ed.Text = typed
            ed.SelectionStart = ed.Text.Length
        End Sub

        Private Sub CloseEditor(ByVal keep As Boolean, Optional ByVal refocus As Boolean = True)
            If Not ed.Visible OrElse closing Then Return
            closing = True
            If refocus Then dgv.Focus()
            ed.Visible = False
            closing = False
            Dim x = At(edAt.X, edAt.Y)
            If Not keep Then x.Text = edOld
            If x.Kind = "date" AndAlso x.Text <> "" Then x.Text = If(DateText(x.Text, "dd/MM/yy") = "", edOld, DateText(x.Text, "dd/MM/yy"))
            If x.Kind = "int" AndAlso x.Text = "-" Then x.Text = ""
            dgv.Invalidate()
            If x.Text <> edOld Then RaiseEvent Change(Me, New _DSpreadEvents_ChangeEvent(edAt.X, edAt.Y))
        End Sub

        ''' <summary>The cell follows the editor as the user types, so Value is current before any commit.</summary>
        Private Sub ed_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ed.TextChanged
            If opening Then Return
            At(edAt.X, edAt.Y).Text = ed.Text
            dgv.Invalidate()
            RaiseEvent EditChange(Me, New _DSpreadEvents_EditChangeEvent(edAt.X, edAt.Y))
        End Sub

        Private Sub ed_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ed.KeyPress
            Dim ch = e.KeyChar
            If Peek(edAt.X, edAt.Y).Kind = "date" Then e.Handled = Not Char.IsControl(ch) AndAlso Not Char.IsDigit(ch) AndAlso ch <> "/"c
            If Peek(edAt.X, edAt.Y).Kind = "int" AndAlso Not Char.IsControl(ch) AndAlso Not Char.IsDigit(ch) Then
                e.Handled = ch <> "-"c OrElse ed.SelectionStart > 0 OrElse ed.Text.Substring(ed.SelectionLength).Contains("-")
            End If
        End Sub

        ''' <summary>A date cell's text (d/m/yy or d/m/yyyy) in the given format, or "" when it is no date.</summary>
        Private Shared Function DateText(ByVal t As String, ByVal format As String) As String
            Dim d As Date, inv = Globalization.CultureInfo.InvariantCulture
            Return If(Date.TryParseExact(t, {"d/M/yy", "d/M/yyyy"}, inv, Globalization.DateTimeStyles.None, d), d.ToString(format, inv), "")
        End Function

        Private Sub ed_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles ed.Leave
            CloseEditor(True, False)
        End Sub
    End Class
End Namespace
