' Stand-in for the ActiveX grid AxMSFlexGridLib.AxMSFlexGrid (the interop wrapper of the Microsoft
' FlexGrid control), its event-argument types and the MSFlexGridLib enums. It is a small owner-drawn
' grid written from how the program uses it: cells hold text, colours, bold and a picture; sizes are
' in twips (15 to a pixel); Row/Col events, scrolling and sorting behave as the callers expect.

Namespace Global.MSFlexGridLib

    ''' <summary>
    ''' Only the members the program names are listed. The ActiveX enum has more, and the integer
    ''' setters below still take any of its values (0 to 9), with 9 the general alignment handled in
    ''' PaintCell.
    ''' </summary>
    Public Enum AlignmentSettings
        flexAlignLeftCenter = 1
        flexAlignCenterCenter = 4
        flexAlignRightCenter = 7
    End Enum

    Public Enum AllowUserResizeSettings
        flexResizeColumns = 1
    End Enum

    Public Enum HighLightSettings
        flexHighlightNever = 0
        flexHighlightAlways = 1
    End Enum

    Public Enum ScrollBarsSettings
        flexScrollBarNone = 0
        flexScrollBarVertical = 2
    End Enum

    Public Enum SelectionModeSettings
        flexSelectionFree = 0
        flexSelectionByRow = 1
    End Enum

    Public Enum SortSettings
        flexSortNumericAscending = 3
        flexSortNumericDescending = 4
        flexSortStringNoCaseAscending = 5
        flexSortStringAscending = 7
    End Enum

    Public Enum TextStyleSettings
        flexTextFlat = 0
    End Enum

End Namespace

Namespace Global.AxMSFlexGridLib

    ''' <summary>Mouse button of a MouseDown: 1 left, 2 right, 4 middle (VB6 numbering).</summary>
    Public Class DMSFlexGridEvents_MouseDownEvent
        Inherits EventArgs
        ''' <summary>
        ''' Carries only the button. The ActiveX MouseDown event also passes shift, x and y, so
        ''' handlers here cannot read the pointer position or modifier keys from it and must use
        ''' MouseRow and MouseCol instead.
        ''' </summary>
        Public button As Short
        Public Sub New(ByVal button As Short)
            Me.button = button
        End Sub
    End Class

    Public Class DMSFlexGridEvents_MouseUpEvent
        Inherits EventArgs
        Public button As Short
        Public Sub New(ByVal button As Short)
            Me.button = button
        End Sub
    End Class

    Public Class DMSFlexGridEvents_KeyDownEvent
        Inherits EventArgs
        ''' <summary>
        ''' Carries only keyCode. The ActiveX KeyDown event also passes shift, so modifier state is
        ''' not available from this argument.
        ''' </summary>
        Public keyCode As Short
        Public Sub New(ByVal keyCode As Short)
            Me.keyCode = keyCode
        End Sub
    End Class

    Public Class DMSFlexGridEvents_KeyPressEvent
        Inherits EventArgs
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    ''' <summary>
    ''' The grid. The callers use both .ColWidth(i) = w and .set_ColWidth(i, w) (likewise ColAlignment
    ''' and FixedAlignment), so the accessor-named methods live here and the indexed properties in
    ''' AxMSFlexGrid, which derives from this class.
    ''' </summary>
    Public Class AxMSFlexGridBase
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Fixed at 15 in this stub, whatever the screen. The ActiveX grid converts twips with the
        ''' display's own ratio, which is 15 only at 96 dots per inch. At other settings, widths and
        ''' cell positions given in twips map to different pixel sizes here than there.
        ''' </summary>
        Private Const TwipsPerPixel As Integer = 15
        Private Const DefaultColTwips As Integer = 960
        Private Const AlignGeneral As Integer = 9

        Private Class GridCell
            Public Text As String = ""
            Public BackColor As Color
            Public ForeColor As Color
            Public Bold As Boolean
            Public Picture As Image
            Public PictureAlignment As Integer = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
        End Class

        Private Class GridRow
            Public Cells() As GridCell
            Public Height As Integer = -1 ' twips; -1 is the font's default
        End Class

        Private ReadOnly gridRows As New List(Of GridRow)
        Private colCount As Integer
        Private ReadOnly colWidths As New List(Of Integer)  ' twips; -1 is the default
        Private ReadOnly colAligns As New List(Of Integer)
        Private ReadOnly fixedAligns As New List(Of Integer) ' -1 uses the column alignment
        Private nFixedRows As Integer = 1
        Private nFixedCols As Integer = 1
        Private curRow As Integer = 1
        Private curCol As Integer = 1
        Private selRow As Integer = 1
        Private selCol As Integer = 1
        Private firstRow As Integer = 1
        Private firstCol As Integer = 1
        Private mouseR As Integer
        Private mouseC As Integer
        Private drawOn As Boolean = True
        Private barsMode As Integer = 3
        Private highlightMode As Integer = MSFlexGridLib.HighLightSettings.flexHighlightAlways
        Private byRow As Boolean
        Private boldFont As Font
        Private defaultRowPx As Integer ' Font.Height + 3, kept because Font.Height is slow
        Private ReadOnly vBar As New VScrollBar
        Private ReadOnly hBar As New HScrollBar
        Private vOn As Boolean
        Private hOn As Boolean
        Private syncing As Boolean

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event RowColChange As EventHandler
        Public Event Scroll As EventHandler
        Public Event KeyDownEvent As EventHandler(Of DMSFlexGridEvents_KeyDownEvent)
        Public Event KeyPressEvent As EventHandler(Of DMSFlexGridEvents_KeyPressEvent)
        Public Event MouseDownEvent As EventHandler(Of DMSFlexGridEvents_MouseDownEvent)
        Public Event MouseUpEvent As EventHandler(Of DMSFlexGridEvents_MouseUpEvent)

        Public Sub New()
            defaultRowPx = Font.Height + 3
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
            vBar.Dock = DockStyle.Right : vBar.TabStop = False : vBar.Visible = False
            hBar.Dock = DockStyle.Bottom : hBar.TabStop = False : hBar.Visible = False
            Controls.Add(vBar)
            Controls.Add(hBar)
            AddHandler vBar.ValueChanged, Sub() If Not syncing Then ScrollTo(True, vBar.Value)
            AddHandler hBar.ValueChanged, Sub() If Not syncing Then ScrollTo(False, hBar.Value)
            Cols = 2
            Rows = 2
            curRow = 1 : curCol = 1 : selRow = 1 : selCol = 1
        End Sub

        ' The designer's ActiveX state; nothing in it is needed.
        Public WriteOnly Property OcxState As AxHost.State
            Set(ByVal value As AxHost.State)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' ---- size and position ----

        ''' <summary>Setting Rows keeps the existing rows; a smaller value drops rows from the end.</summary>
        Public Property Rows As Integer
            Get
                Return gridRows.Count
            End Get
            Set(ByVal value As Integer)
                If gridRows.Count > value Then gridRows.RemoveRange(value, gridRows.Count - value)
                While gridRows.Count < value
                    gridRows.Add(NewRow())
                End While
                KeepInside()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return colCount
            End Get
            Set(ByVal value As Integer)
                colCount = value
                For Each gr In gridRows
                    ReDim Preserve gr.Cells(value - 1)
                Next
                For Each l In {colWidths, colAligns, fixedAligns}
                    If l.Count > value Then l.RemoveRange(value, l.Count - value)
                Next
                While colWidths.Count < value
                    colWidths.Add(-1) : colAligns.Add(AlignGeneral) : fixedAligns.Add(-1)
                End While
                KeepInside()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return nFixedRows
            End Get
            Set(ByVal value As Integer)
                nFixedRows = value
                firstRow = value
                Relayout()
            End Set
        End Property

        Public WriteOnly Property FixedCols As Integer
            Set(ByVal value As Integer)
                nFixedCols = value
                firstCol = value
                Relayout()
            End Set
        End Property

        ''' <summary>Current row. Setting Row or Col raises LeaveCell/EnterCell when the cell changes
        ''' and makes the current cell the whole selection (RowSel = Row, ColSel = Col).</summary>
        Public Property Row As Integer
            Get
                Return curRow
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, curCol)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return curCol
            End Get
            Set(ByVal value As Integer)
                MoveTo(curRow, value)
            End Set
        End Property

        Public Property RowSel As Integer
            Get
                Return selRow
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= Rows Then Throw New ArgumentOutOfRangeException("RowSel")
                selRow = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property ColSel As Integer
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= colCount Then Throw New ArgumentOutOfRangeException("ColSel")
                selCol = value
                Changed()
            End Set
        End Property

        ''' <summary>First non-fixed row shown; setting it scrolls (within what the rows allow) and
        ''' raises Scroll.</summary>
        Public Property TopRow As Integer
            Get
                Return firstRow
            End Get
            Set(ByVal value As Integer)
                ScrollTo(True, value)
            End Set
        End Property

        Public WriteOnly Property LeftCol As Integer
            Set(ByVal value As Integer)
                ScrollTo(False, value)
            End Set
        End Property

        ''' <summary>Row under the mouse; below the last row it is the last row.</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Return mouseR
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return mouseC
            End Get
        End Property

        Public Function RowIsVisible(ByVal index As Integer) As Boolean
            Return IsShown(True, index)
        End Function

        Public Function get_RowIsVisible(ByVal index As Integer) As Boolean
            Return IsShown(True, index)
        End Function

        Public Function get_ColWidth(ByVal index As Integer) As Integer
            Return If(colWidths(index) < 0, DefaultColTwips, colWidths(index))
        End Function

        Public Sub set_ColWidth(ByVal index As Integer, ByVal twips As Integer)
            colWidths(index) = twips
            Relayout()
        End Sub

        Public Sub set_RowHeight(ByVal index As Integer, ByVal twips As Integer)
            gridRows(index).Height = twips
            Relayout()
        End Sub

        Public Sub set_ColAlignment(ByVal index As Integer, ByVal alignment As Integer)
            colAligns(index) = alignment
            Changed()
        End Sub

        ''' <summary>Alignment of the fixed cells of a column.</summary>
        Public Sub set_FixedAlignment(ByVal index As Integer, ByVal alignment As Integer)
            fixedAligns(index) = alignment
            Changed()
        End Sub

        ''' <summary>Position and size of the current cell in twips, relative to the grid.</summary>
        Public ReadOnly Property CellLeft As Integer
            Get
                Return Offset(False, curCol) * TwipsPerPixel
            End Get
        End Property

        Public ReadOnly Property CellTop As Integer
            Get
                Return Offset(True, curRow) * TwipsPerPixel
            End Get
        End Property

        Public ReadOnly Property CellWidth As Integer
            Get
                Return ColPx(curCol) * TwipsPerPixel
            End Get
        End Property

        Public ReadOnly Property CellHeight As Integer
            Get
                Return RowPx(curRow) * TwipsPerPixel
            End Get
        End Property

        ' ---- content ----

        ''' <summary>Text of the current cell (Row, Col).</summary>
        Public Overrides Property Text As String
            Get
                ' Control's constructor may ask before the fields exist.
                If gridRows Is Nothing OrElse curRow >= gridRows.Count OrElse curCol >= colCount Then Return ""
                Dim cell = gridRows(curRow).Cells(curCol)
                Return If(cell Is Nothing, "", cell.Text)
            End Get
            Set(ByVal value As String)
                CurrentCell().Text = If(value, "")
                Changed()
            End Set
        End Property

        ''' <summary>Appends a row, or inserts it at index, filled from a tab-separated line.</summary>
        Public Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1)
            Dim gr = NewRow()
            Dim parts = If(item, "").Split(ControlChars.Tab)
            For c = 0 To Math.Min(parts.Length, colCount) - 1
                If parts(c).Length > 0 Then gr.Cells(c) = New GridCell With {.Text = parts(c)}
            Next
            If index < 0 Then gridRows.Add(gr) Else gridRows.Insert(index, gr)
            KeepInside()
        End Sub

        ''' <summary>A fixed row cannot be removed: the grid raises an error, as the ActiveX one does.</summary>
        Public Sub RemoveItem(ByVal index As Integer)
            If index < nFixedRows Then Throw New ArgumentOutOfRangeException("index")
            gridRows.RemoveAt(index)
            KeepInside()
        End Sub

        ''' <summary>Empties every cell (text, colours, pictures); Rows, Cols and sizes stay.</summary>
        Public Sub Clear()
            For Each gr In gridRows
                Array.Clear(gr.Cells, 0, gr.Cells.Length)
            Next
            Changed()
        End Sub

        ''' <summary>Sorts whole rows Row..RowSel (all non-fixed rows when they are equal), keyed on
        ''' columns Col..ColSel from left to right. 1/2 generic, 3/4 numeric, 5/6 text ignoring case,
        ''' 7/8 text; odd values ascend, even ones descend.</summary>
        Public WriteOnly Property Sort As Integer
            Set(ByVal value As Integer)
                Dim r1 = Math.Min(curRow, selRow), r2 = Math.Max(curRow, selRow)
                If r1 = r2 Then r1 = nFixedRows : r2 = gridRows.Count - 1
                Dim c1 = Math.Min(curCol, selCol), c2 = Math.Max(curCol, selCol)
                ' Value 9, custom sort, does nothing here. The ActiveX grid raises a Compare event
                ' for each pair of rows instead. Value 0 and anything above 9 also return without
                ' sorting, as does a range of one row after the widening above.
                If value < 1 OrElse value > 8 OrElse r2 <= r1 Then Return
                Dim order = Comparer(Of GridRow).Create(Function(a, b) CompareRows(a, b, c1, c2, value))
                Dim sorted = gridRows.GetRange(r1, r2 - r1 + 1).OrderBy(Function(gr) gr, order).ToList()
                For i = 0 To sorted.Count - 1
                    gridRows(r1 + i) = sorted(i)
                Next
                Changed()
            End Set
        End Property

        Public WriteOnly Property CellBackColor As Color
            Set(ByVal value As Color)
                CurrentCell().BackColor = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property CellForeColor As Color
            Set(ByVal value As Color)
                CurrentCell().ForeColor = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property CellFontBold As Boolean
            Set(ByVal value As Boolean)
                CurrentCell().Bold = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property CellPicture As Image
            Set(ByVal value As Image)
                CurrentCell().Picture = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property CellPictureAlignment As Integer
            Set(ByVal value As Integer)
                CurrentCell().PictureAlignment = value
                Changed()
            End Set
        End Property

        ' Cells are always drawn flat, the only style the program asks for.
        Public WriteOnly Property CellTextStyle As MSFlexGridLib.TextStyleSettings
            Set(ByVal value As MSFlexGridLib.TextStyleSettings)
            End Set
        End Property

        ' ---- appearance and behaviour ----

        ''' <summary>False stops repainting until it is set True again.</summary>
        Public WriteOnly Property Redraw As Boolean
            Set(ByVal value As Boolean)
                drawOn = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property HighLight As MSFlexGridLib.HighLightSettings
            Set(ByVal value As MSFlexGridLib.HighLightSettings)
                highlightMode = value
                Changed()
            End Set
        End Property

        Public WriteOnly Property SelectionMode As MSFlexGridLib.SelectionModeSettings
            Set(ByVal value As MSFlexGridLib.SelectionModeSettings)
                ' Only by-row selection is told apart. flexSelectionByColumn (2), which the
                ' ActiveX grid uses to select whole columns, falls through to free selection here.
                byRow = (value = MSFlexGridLib.SelectionModeSettings.flexSelectionByRow)
                Changed()
            End Set
        End Property

        Public WriteOnly Property ScrollBars As MSFlexGridLib.ScrollBarsSettings
            Set(ByVal value As MSFlexGridLib.ScrollBarsSettings)
                barsMode = value
                Relayout()
            End Set
        End Property

        ' The grid always scrolls while the thumb is dragged.
        Public WriteOnly Property ScrollTrack As Boolean
            Set(ByVal value As Boolean)
            End Set
        End Property

        ' Accepted and not acted on: the grid selects by clicks on cells only.
        Public WriteOnly Property AllowBigSelection As Boolean
            Set(ByVal value As Boolean)
            End Set
        End Property

        ' Accepted and not acted on: column widths are set by the program only.
        Public WriteOnly Property AllowUserResizing As MSFlexGridLib.AllowUserResizeSettings
            Set(ByVal value As MSFlexGridLib.AllowUserResizeSettings)
            End Set
        End Property

        ' ---- internals ----

        Private Function NewRow() As GridRow
            Return New GridRow With {.Cells = New GridCell(colCount - 1) {}}
        End Function

        Private Function CurrentCell() As GridCell
            Dim cells = gridRows(curRow).Cells
            If cells(curCol) Is Nothing Then cells(curCol) = New GridCell
            Return cells(curCol)
        End Function

        Private Function CellText(ByVal gr As GridRow, ByVal c As Integer) As String
            Return If(gr.Cells(c) Is Nothing, "", gr.Cells(c).Text)
        End Function

        Private Function CompareRows(ByVal a As GridRow, ByVal b As GridRow, ByVal c1 As Integer, ByVal c2 As Integer, ByVal kind As Integer) As Integer
            For c = c1 To c2
                Dim x = CellText(a, c), y = CellText(b, c), d As Integer
                Select Case kind
                    Case 1, 2
                        If IsNumeric(x) AndAlso IsNumeric(y) Then d = Val(x).CompareTo(Val(y)) Else d = String.Compare(x, y, True)
                    Case 3, 4
                        d = Val(x).CompareTo(Val(y))
                    Case 5, 6
                        d = String.Compare(x, y, True)
                    Case Else
                        d = String.Compare(x, y, False)
                End Select
                If d <> 0 Then Return If(kind Mod 2 = 0, -d, d)
            Next
            Return 0
        End Function

        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer)
            If r < 0 OrElse r >= gridRows.Count Then Throw New ArgumentOutOfRangeException("Row")
            If c < 0 OrElse c >= colCount Then Throw New ArgumentOutOfRangeException("Col")
            Dim moved = (r <> curRow OrElse c <> curCol)
            If moved Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
            curRow = r : curCol = c : selRow = r : selCol = c
            Changed()
            If moved Then RaiseEvent EnterCell(Me, EventArgs.Empty)
            If moved Then RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        ' After rows or columns were added or dropped: keeps Row, Col and the selection inside.
        Private Sub KeepInside()
            curRow = Math.Max(0, Math.Min(curRow, gridRows.Count - 1))
            selRow = Math.Max(0, Math.Min(selRow, gridRows.Count - 1))
            curCol = Math.Max(0, Math.Min(curCol, colCount - 1))
            selCol = Math.Max(0, Math.Min(selCol, colCount - 1))
            Relayout()
        End Sub

        Private Sub Changed()
            If drawOn Then Invalidate()
        End Sub

        Private Function RowPx(ByVal r As Integer) As Integer
            Dim t = gridRows(r).Height
            If t < 0 Then Return defaultRowPx
            Return CInt(t / TwipsPerPixel)
        End Function

        Private Function ColPx(ByVal c As Integer) As Integer
            Return CInt(get_ColWidth(c) / TwipsPerPixel)
        End Function

        ' The helpers below work on rows (isRow True) or on columns.
        Private Function SizeOf(ByVal isRow As Boolean, ByVal i As Integer) As Integer
            Return If(isRow, RowPx(i), ColPx(i))
        End Function

        Private Function Count(ByVal isRow As Boolean) As Integer
            Return If(isRow, gridRows.Count, colCount)
        End Function

        Private Function Fixed(ByVal isRow As Boolean) As Integer
            Return Math.Min(If(isRow, nFixedRows, nFixedCols), Count(isRow))
        End Function

        Private Function First(ByVal isRow As Boolean) As Integer
            Return If(isRow, firstRow, firstCol)
        End Function

        Private Function Room(ByVal isRow As Boolean) As Integer
            If isRow Then Return ClientSize.Height - If(hOn, hBar.Height, 0)
            Return ClientSize.Width - If(vOn, vBar.Width, 0)
        End Function

        Private Function FixedSize(ByVal isRow As Boolean) As Integer
            Dim p = 0
            For k = 0 To Fixed(isRow) - 1
                p += SizeOf(isRow, k)
            Next
            Return p
        End Function

        ' Indexes in the order they are drawn: the fixed ones, then from TopRow/LeftCol on.
        Private Iterator Function Order(ByVal isRow As Boolean) As IEnumerable(Of Integer)
            For k = 0 To Fixed(isRow) - 1
                Yield k
            Next
            For k = First(isRow) To Count(isRow) - 1
                Yield k
            Next
        End Function

        ' Pixel offset of row/column i from the grid's top/left edge as it is drawn now.
        Private Function Offset(ByVal isRow As Boolean, ByVal i As Integer) As Integer
            Dim p = 0, f = First(isRow), nf = Fixed(isRow)
            For k = 0 To Math.Min(i, nf) - 1
                p += SizeOf(isRow, k)
            Next
            If i >= nf Then
                For k = f To i - 1
                    p += SizeOf(isRow, k)
                Next
                For k = i To f - 1
                    p -= SizeOf(isRow, k)
                Next
            End If
            Return p
        End Function

        Private Function HitAt(ByVal isRow As Boolean, ByVal pos As Integer) As Integer
            Dim p = 0
            For Each k In Order(isRow)
                p += SizeOf(isRow, k)
                If pos < p Then Return k
            Next
            Return Math.Max(0, Count(isRow) - 1)
        End Function

        ' Largest TopRow/LeftCol: the one that shows the last rows/columns filling the view.
        Private Function MaxFirst(ByVal isRow As Boolean) As Integer
            Dim nf = Fixed(isRow), k = Count(isRow) - 1
            Dim space = Room(isRow) - FixedSize(isRow), used = 0
            While k >= nf
                used += SizeOf(isRow, k)
                If used > space Then Exit While
                k -= 1
            End While
            Return Math.Max(nf, Math.Min(k + 1, Count(isRow) - 1))
        End Function

        ' Fixed ones are always visible, the first scrolled one too, and the others while any part
        ' of them is inside the view.
        Private Function IsShown(ByVal isRow As Boolean, ByVal i As Integer) As Boolean
            If i < 0 OrElse i >= Count(isRow) Then Return False
            If i < Fixed(isRow) OrElse i = First(isRow) Then Return True
            Return i > First(isRow) AndAlso Offset(isRow, i) < Room(isRow)
        End Function

        Private Sub ScrollTo(ByVal isRow As Boolean, ByVal value As Integer)
            Dim v = Math.Max(Fixed(isRow), Math.Min(value, MaxFirst(isRow)))
            If v = First(isRow) Then Return
            If isRow Then firstRow = v Else firstCol = v
            Relayout()
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End Sub

        ' Scrolls so that the current cell is wholly in view (keyboard moves).
        Private Sub ShowCurrent()
            For Each isRow In {True, False}
                Dim i = If(isRow, curRow, curCol), f = Math.Min(First(isRow), i)
                If i < Fixed(isRow) Then Continue For
                Dim space = Room(isRow) - FixedSize(isRow), need = 0
                For k = f To i
                    need += SizeOf(isRow, k)
                Next
                While f < i AndAlso need > space
                    need -= SizeOf(isRow, f)
                    f += 1
                End While
                ScrollTo(isRow, f)
            Next
        End Sub

        ' Decides the scroll bars, keeps TopRow/LeftCol in range and repaints.
        Private Sub Relayout()
            If gridRows Is Nothing Then Return
            Dim th = 0, tw = 0
            For r = 0 To gridRows.Count - 1
                th += RowPx(r)
            Next
            For c = 0 To colCount - 1
                tw += ColPx(c)
            Next
            Dim cs = ClientSize
            vOn = (barsMode And 2) <> 0 AndAlso th > cs.Height
            hOn = (barsMode And 1) <> 0 AndAlso tw > cs.Width - If(vOn, vBar.Width, 0)
            If hOn AndAlso Not vOn Then vOn = (barsMode And 2) <> 0 AndAlso th > cs.Height - hBar.Height
            firstRow = Math.Max(Fixed(True), Math.Min(firstRow, MaxFirst(True)))
            firstCol = Math.Max(Fixed(False), Math.Min(firstCol, MaxFirst(False)))
            syncing = True
            SetBar(vBar, vOn, Fixed(True), MaxFirst(True), firstRow)
            SetBar(hBar, hOn, Fixed(False), MaxFirst(False), firstCol)
            syncing = False
            Changed()
        End Sub

        Private Shared Sub SetBar(ByVal bar As ScrollBar, ByVal show As Boolean, ByVal low As Integer, ByVal high As Integer, ByVal value As Integer)
            bar.Visible = show
            If Not show Then Return
            bar.Minimum = 0
            bar.Value = 0
            bar.LargeChange = 1
            bar.Maximum = high
            bar.Minimum = low
            bar.Value = value
        End Sub

        Private Sub TrackMouse(ByVal p As Point)
            mouseR = HitAt(True, p.Y)
            mouseC = HitAt(False, p.X)
        End Sub

        Private Shared Function VbButton(ByVal b As MouseButtons) As Short
            Select Case b
                Case MouseButtons.Left : Return 1
                Case MouseButtons.Right : Return 2
                Case MouseButtons.Middle : Return 4
            End Select
            Return 0
        End Function

        ' ---- input ----

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            TrackMouse(e.Location)
            MyBase.OnMouseMove(e)
        End Sub

        ' A left click on a non-fixed cell makes it current before MouseDownEvent is raised.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            TrackMouse(e.Location)
            If Not Focused Then Focus()
            MyBase.OnMouseDown(e)
            ' Only a plain left click on a non-fixed cell moves the current cell, and MoveTo
            ' collapses the selection to that cell. Unlike the ActiveX grid, dragging the mouse or
            ' a Shift+click does not extend RowSel and ColSel, so a range can be selected only by
            ' setting those properties in code.
            If e.Button = MouseButtons.Left AndAlso mouseR >= nFixedRows AndAlso mouseC >= nFixedCols AndAlso mouseR < gridRows.Count AndAlso mouseC < colCount Then
                MoveTo(mouseR, mouseC)
            End If
            RaiseEvent MouseDownEvent(Me, New DMSFlexGridEvents_MouseDownEvent(VbButton(e.Button)))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            TrackMouse(e.Location)
            MyBase.OnMouseUp(e)
            RaiseEvent MouseUpEvent(Me, New DMSFlexGridEvents_MouseUpEvent(VbButton(e.Button)))
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ScrollTo(True, firstRow - Math.Sign(e.Delta) * 3)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ' KeyDownEvent comes first; arrow, page, Home and End keys then move the current cell.
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            RaiseEvent KeyDownEvent(Me, New DMSFlexGridEvents_KeyDownEvent(CShort(e.KeyCode)))
            Dim r = curRow, c = curCol
            Dim page = Math.Max(1, (Room(True) - FixedSize(True)) \ defaultRowPx)
            ' Shift is ignored: Shift with an arrow key moves the current cell and collapses the
            ' selection just as a plain arrow does, where the ActiveX grid would extend it. PageUp
            ' and PageDown step by the number of default-height rows that fit below the fixed
            ' rows, at least one.
            Select Case e.KeyCode
                Case Keys.Up : r -= 1
                Case Keys.Down : r += 1
                Case Keys.Left : c -= 1
                Case Keys.Right : c += 1
                Case Keys.PageUp : r -= page
                Case Keys.PageDown : r += page
                Case Keys.Home : c = nFixedCols
                Case Keys.End : c = colCount - 1
                Case Else : Return
            End Select
            If gridRows.Count <= nFixedRows OrElse colCount <= nFixedCols Then Return
            MoveTo(Math.Max(nFixedRows, Math.Min(r, gridRows.Count - 1)), Math.Max(nFixedCols, Math.Min(c, colCount - 1)))
            ShowCurrent()
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            RaiseEvent KeyPressEvent(Me, New DMSFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar))))
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Changed()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Changed()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            boldFont = Nothing
            defaultRowPx = Font.Height + 3
            Relayout()
        End Sub

        ' ---- painting ----

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(SystemColors.AppWorkspace)
            Dim width = Room(False), height = Room(True), y = 0
            For Each r In Order(True)
                If y >= height Then Exit For
                Dim x = 0, h = RowPx(r)
                For Each c In Order(False)
                    If x >= width Then Exit For
                    PaintCell(g, r, c, New Rectangle(x, y, ColPx(c), h))
                    x += ColPx(c)
                Next
                y += h
            Next
            MyBase.OnPaint(e)
        End Sub

        Private Function Selected(ByVal r As Integer, ByVal c As Integer) As Boolean
            If highlightMode = 0 OrElse (highlightMode = 2 AndAlso Not Focused) Then Return False
            If r < Math.Min(curRow, selRow) OrElse r > Math.Max(curRow, selRow) Then Return False
            If byRow Then Return True
            If r = curRow AndAlso c = curCol Then Return False
            Return c >= Math.Min(curCol, selCol) AndAlso c <= Math.Max(curCol, selCol)
        End Function

        Private Sub PaintCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle)
            Dim cell = gridRows(r).Cells(c)
            Dim isFixed = r < nFixedRows OrElse c < nFixedCols
            Dim back = If(isFixed, SystemColors.Control, BackColor)
            Dim fore = If(isFixed, SystemColors.ControlText, ForeColor)
            If cell IsNot Nothing AndAlso Not cell.BackColor.IsEmpty Then back = cell.BackColor
            If cell IsNot Nothing AndAlso Not cell.ForeColor.IsEmpty Then fore = cell.ForeColor
            If Not isFixed AndAlso Selected(r, c) Then back = SystemColors.Highlight : fore = SystemColors.HighlightText
            g.SetClip(rc)
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            If cell IsNot Nothing Then
                If cell.Picture IsNot Nothing Then
                    Dim pa = cell.PictureAlignment
                    Dim px = rc.X + (rc.Width - cell.Picture.Width) * (pa \ 3) \ 2
                    Dim py = rc.Y + (rc.Height - cell.Picture.Height) * (pa Mod 3) \ 2
                    g.DrawImage(cell.Picture, px, py, cell.Picture.Width, cell.Picture.Height)
                End If
                If cell.Text.Length > 0 Then
                    Dim a = colAligns(c)
                    If isFixed AndAlso fixedAligns(c) >= 0 Then a = fixedAligns(c)
                    If a = AlignGeneral Then a = If(IsNumeric(cell.Text), 7, 1)
                    Dim flags = TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
                    flags = flags Or If(a \ 3 = 1, TextFormatFlags.HorizontalCenter, If(a \ 3 = 2, TextFormatFlags.Right, TextFormatFlags.Left))
                    flags = flags Or If(a Mod 3 = 1, TextFormatFlags.VerticalCenter, If(a Mod 3 = 2, TextFormatFlags.Bottom, TextFormatFlags.Top))
                    Dim f = Font
                    If cell.Bold Then
                        If boldFont Is Nothing Then boldFont = New Font(Font, FontStyle.Bold)
                        f = boldFont
                    End If
                    TextRenderer.DrawText(g, cell.Text, f, Rectangle.Inflate(rc, -2, 0), fore, flags)
                End If
            End If
            Dim grid = If(isFixed, SystemColors.ControlDark, Color.Silver)
            Using p As New Pen(grid)
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            If Focused AndAlso r = curRow AndAlso c = curCol AndAlso Not isFixed Then
                ControlPaint.DrawFocusRectangle(g, New Rectangle(rc.X, rc.Y, rc.Width - 1, rc.Height - 1))
            End If
            g.ResetClip()
        End Sub

    End Class

    ''' <summary>The grid as the forms declare it; see AxMSFlexGridBase.</summary>
    Public Class AxMSFlexGrid
        Inherits AxMSFlexGridBase

        ''' <summary>Column width in twips.</summary>
        Public Shadows WriteOnly Property ColWidth(ByVal index As Integer) As Integer
            Set(ByVal value As Integer)
                MyBase.set_ColWidth(index, value)
            End Set
        End Property

        Public Shadows WriteOnly Property ColAlignment(ByVal index As Integer) As Integer
            Set(ByVal value As Integer)
                MyBase.set_ColAlignment(index, value)
            End Set
        End Property

        Public Shadows WriteOnly Property FixedAlignment(ByVal index As Integer) As Integer
            Set(ByVal value As Integer)
                MyBase.set_FixedAlignment(index, value)
            End Set
        End Property

    End Class

End Namespace
