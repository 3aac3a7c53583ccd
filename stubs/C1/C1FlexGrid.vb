' Stand-in for the ComponentOne C1FlexGrid control, written from the program's calls
' (the members listed in c1-members.md). It is not ComponentOne code.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1.Util.Localization
    ''' <summary>
    ''' Imitates the FlexGrid as a user-painted Control. Rows and columns live in RowColCollection
    ''' lists whose sizes yield pixel offsets, each Row holds arrays of cell values and cell styles,
    ''' and named CellStyle objects fall back to a base style for unset values. Size, count, value
    ''' and style changes call Changed, which marks the layout dirty when sizes or counts changed
    ''' and invalidates unless Redraw is off or initialization is running. EnsureLayout then
    ''' rebuilds offsets and scroll bars before painting, hit testing or GetCellRect. OnPaint draws
    ''' still and scrolled panes, merges Custom ranges and raises OwnerDrawCell when owner drawing
    ''' is on. A double click or F2 raises BeforeEdit and then opens a text box over the cell.
    ''' </summary>
    Public Enum Language
        Japanese
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        FixedSingle = 3
        XpThemes = 4
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid

    Public Enum AllowDraggingEnum
        None
    End Enum

    Public Enum AllowResizingEnum
        None
    End Enum

    Public Enum AllowSortingEnum
        None
    End Enum

    Public Enum AllowMergingEnum
        None = 0
        FixedOnly = 5
        Custom = 8
    End Enum

    Public Enum DrawModeEnum
        Normal
        OwnerDraw
    End Enum

    Public Enum FocusRectEnum
        None
        Light
    End Enum

    Public Enum HighLightEnum
        Never
    End Enum

    Public Enum ShowButtonsEnum
        Never = 0
        Always = 2
    End Enum

    Public Enum ImageAlignEnum
        LeftCenter
        CenterCenter
        Stretch
        Tile
    End Enum

    Public Enum TextAlignEnum
        LeftCenter
        CenterCenter
        RightCenter
    End Enum

    Public Enum TextDirectionEnum
        Horizontal
    End Enum

    Public Enum TextEffectEnum
        None
    End Enum

    <Flags>
    Public Enum DrawCellFlags
        All = 7
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean

        Public Sub New(r As Integer, c As Integer)
            Row = r
            Col = c
        End Sub
    End Class

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs

        Private ReadOnly _grid As C1FlexGridBase
        Friend Drawn As Boolean

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle

        Friend Sub New(grid As C1FlexGridBase, g As Graphics, r As Integer, c As Integer, rc As Rectangle)
            _grid = grid
            Graphics = g
            Row = r
            Col = c
            Bounds = rc
        End Sub

        ''' <summary>
        ''' The flags are ignored here and the whole cell is always painted, while in the
        ''' ComponentOne grid they choose which parts (background, border, content) are drawn.
        ''' </summary>
        Public Sub DrawCell(flags As DrawCellFlags)
            _grid.PaintCell(Graphics, Row, Col, Bounds)
            Drawn = True
        End Sub
    End Class

    ' A style keeps only the values assigned to it; unset ones come from its base style.
    Public Class CellStyle
        Private ReadOnly _grid As C1FlexGridBase
        Friend ReadOnly Base As CellStyle
        Friend ReadOnly Values As New Dictionary(Of String, Object)

        Public ReadOnly Property Name As String

        Friend Sub New(grid As C1FlexGridBase, styleName As String, baseStyle As CellStyle)
            _grid = grid
            Name = styleName
            Base = baseStyle
        End Sub

        Friend Function GetV(key As String) As Object
            Dim o As Object = Nothing
            If Values.TryGetValue(key, o) Then Return o
            If Base IsNot Nothing Then Return Base.GetV(key)
            Return Nothing
        End Function

        Private Function GetOr(Of T)(key As String, dflt As T) As T
            Dim o As Object = GetV(key)
            Return If(o Is Nothing, dflt, DirectCast(o, T))
        End Function

        Private Sub SetV(key As String, value As Object)
            Values(key) = value
            _grid.Changed(False)
        End Sub

        Public Property BackColor As Color
            Get
                Return GetOr("BackColor", SystemColors.Window)
            End Get
            Set(value As Color)
                SetV("BackColor", value)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return GetOr("ForeColor", SystemColors.WindowText)
            End Get
            Set(value As Color)
                SetV("ForeColor", value)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return GetOr("Font", _grid.Font)
            End Get
            Set(value As Font)
                SetV("Font", value)
            End Set
        End Property

        Public Property TextAlign As TextAlignEnum
            Get
                Return GetOr("TextAlign", TextAlignEnum.LeftCenter)
            End Get
            Set(value As TextAlignEnum)
                SetV("TextAlign", value)
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return GetOr("WordWrap", False)
            End Get
            Set(value As Boolean)
                SetV("WordWrap", value)
            End Set
        End Property

        ''' <summary>
        ''' Stored but never read by PaintCell, so it places nothing in this stub, while the
        ''' ComponentOne grid aligns cell images by it.
        ''' </summary>
        Public Property ImageAlign As ImageAlignEnum
            Get
                Return GetOr("ImageAlign", ImageAlignEnum.LeftCenter)
            End Get
            Set(value As ImageAlignEnum)
                SetV("ImageAlign", value)
            End Set
        End Property

        Public Property BackgroundImage As Image
            Get
                Return GetOr(Of Image)("BackgroundImage", Nothing)
            End Get
            Set(value As Image)
                SetV("BackgroundImage", value)
            End Set
        End Property

        Public Property BackgroundImageLayout As ImageAlignEnum
            Get
                Return GetOr("BackgroundImageLayout", ImageAlignEnum.Tile)
            End Get
            Set(value As ImageAlignEnum)
                SetV("BackgroundImageLayout", value)
            End Set
        End Property

        ''' <summary>
        ''' DataType, TextEffect and TextDirection only store the value, without calling Changed,
        ''' and painting never reads them. The ComponentOne grid converts cell values to the style's
        ''' DataType and draws raised or inset text and vertical text from the other two.
        ''' </summary>
        Public Property DataType As Type
            Get
                Return GetOr(Of Type)("DataType", Nothing)
            End Get
            Set(value As Type)
                Values("DataType") = value
            End Set
        End Property

        Public Property TextEffect As TextEffectEnum
            Get
                Return GetOr("TextEffect", TextEffectEnum.None)
            End Get
            Set(value As TextEffectEnum)
                Values("TextEffect") = value
            End Set
        End Property

        Public Property TextDirection As TextDirectionEnum
            Get
                Return GetOr("TextDirection", TextDirectionEnum.Horizontal)
            End Get
            Set(value As TextDirectionEnum)
                Values("TextDirection") = value
            End Set
        End Property
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _grid As C1FlexGridBase
        Private ReadOnly _map As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Normal As CellStyle
        Public ReadOnly Property Fixed As CellStyle

        ''' <summary>
        ''' Only Normal and Fixed exist from the start, so names such as Highlight or Alternate give
        ''' Nothing until they are added, whereas the ComponentOne grid predefines these built-in
        ''' styles.
        ''' </summary>
        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
            Normal = New CellStyle(grid, "Normal", Nothing)
            Fixed = New CellStyle(grid, "Fixed", Normal)
            Fixed.Values("BackColor") = SystemColors.Control
            Fixed.Values("ForeColor") = SystemColors.ControlText
            _map.Add(Normal.Name, Normal)
            _map.Add(Fixed.Name, Fixed)
        End Sub

        ' A taken name (in any case) gives back the style already registered.
        Public Function Add(name As String) As CellStyle
            Dim s As CellStyle = Item(name)
            If s Is Nothing Then
                s = New CellStyle(_grid, name, Normal)
                _map.Add(name, s)
            End If
            Return s
        End Function

        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Dim s As CellStyle = Nothing
                If name IsNot Nothing Then _map.TryGetValue(name, s)
                Return s
            End Get
        End Property
    End Class

    Public Structure CellRange
        Friend R1, C1, R2, C2 As Integer

        Friend Sub New(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            R1 = Math.Min(row1, row2)
            R2 = Math.Max(row1, row2)
            C1 = Math.Min(col1, col2)
            C2 = Math.Max(col1, col2)
        End Sub

        Friend Function Contains(r As Integer, c As Integer) As Boolean
            Return r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2
        End Function
    End Structure

    Public Class CellRangeCollection
        Private ReadOnly _grid As C1FlexGridBase
        Friend ReadOnly List As New List(Of CellRange)

        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
        End Sub

        Public Sub Add(range As CellRange)
            If List.Contains(range) Then Return
            List.Add(range)
            _grid.Changed(False)
        End Sub
    End Class

    Public Class GridTree
        ''' <summary>
        ''' Only stored; this stub has no outline tree, unlike the ComponentOne grid, whose Tree
        ''' draws its outline lines in this colour.
        ''' </summary>
        Public Property LineColor As Color
    End Class

    ' Common part of Row and Column: the size (-1 = default) and the position in its collection.
    Public MustInherit Class RowCol
        Friend Owner As RowColCollection
        Friend Idx As Integer = -1
        Friend Size As Integer = -1

        Public ReadOnly Property Index As Integer
            Get
                Return Idx
            End Get
        End Property

        Friend Sub SetSize(value As Integer)
            Size = value
            If Owner IsNot Nothing Then Owner.Grid.Changed(True)
        End Sub
    End Class

    Public Class Row
        Inherits RowCol
        Friend Data As Object()
        Friend CellStyles As CellStyle()

        Public Property Height As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                SetSize(value)
            End Set
        End Property
    End Class

    Public Class Column
        Inherits RowCol

        Public Property Width As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                SetSize(value)
            End Set
        End Property
    End Class

    Public MustInherit Class RowColCollection
        Friend ReadOnly Grid As C1FlexGridBase
        Friend ReadOnly Items As New List(Of RowCol)
        Private _fixed, _frozen, _defaultSize As Integer

        Friend Sub New(grid As C1FlexGridBase, defaultSize As Integer)
            Me.Grid = grid
            _defaultSize = defaultSize
        End Sub

        Friend MustOverride Function NewItem() As RowCol

        Public Property Count As Integer
            Get
                Return Items.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                While Items.Count > value
                    Dim it As RowCol = Items(Items.Count - 1)
                    it.Idx = -1
                    it.Owner = Nothing
                    Items.RemoveAt(Items.Count - 1)
                End While
                While Items.Count < value
                    Dim it As RowCol = NewItem()
                    it.Owner = Me
                    it.Idx = Items.Count
                    Items.Add(it)
                End While
                If TypeOf Me Is RowColCollection(Of Column) Then Grid.TrimCells(value)
                Grid.Changed(True)
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                Grid.Changed(True)
            End Set
        End Property

        Public Property Frozen As Integer
            Get
                Return _frozen
            End Get
            Set(value As Integer)
                _frozen = value
                Grid.Changed(True)
            End Set
        End Property

        Public Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(value As Integer)
                _defaultSize = value
                Grid.Changed(True)
            End Set
        End Property

        ' Pixel offsets of every item (length Count + 1); hidden items take no room.
        Friend Function Positions() As Integer()
            Dim p(Items.Count) As Integer
            For i As Integer = 0 To Items.Count - 1
                Dim s As Integer = Items(i).Size
                p(i + 1) = p(i) + Math.Max(0, If(s < 0, _defaultSize, s))
            Next
            Return p
        End Function

        ' Number of leading items that do not scroll (Fixed + Frozen).
        Friend Function StillCount() As Integer
            Return Math.Min(Items.Count, Math.Max(0, _fixed) + Math.Max(0, _frozen))
        End Function
    End Class

    Public Class RowColCollection(Of T As {RowCol, New})
        Inherits RowColCollection

        Friend Sub New(grid As C1FlexGridBase, defaultSize As Integer)
            MyBase.New(grid, defaultSize)
        End Sub

        Friend Overrides Function NewItem() As RowCol
            Return New T()
        End Function

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return DirectCast(Items(index), T)
            End Get
        End Property
    End Class

    Public Class C1FlexGridBase
        Inherits Control
        Implements ISupportInitialize

        Public Event MouseEnterCell As EventHandler(Of RowColEventArgs)
        Public Event MouseLeaveCell As EventHandler(Of RowColEventArgs)
        Public Event BeforeEdit As EventHandler(Of RowColEventArgs)
        Public Event OwnerDrawCell As EventHandler(Of OwnerDrawCellEventArgs)

        Private ReadOnly _rows As RowColCollection(Of Row)
        Private ReadOnly _cols As RowColCollection(Of Column)
        Private ReadOnly _styles As CellStyleCollection
        Private ReadOnly _merged As CellRangeCollection
        Private ReadOnly _tree As New GridTree()
        Private ReadOnly _hsb As New HScrollBar()
        Private ReadOnly _vsb As New VScrollBar()
        Private _scrollBars As System.Windows.Forms.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Private _allowMerging As AllowMergingEnum
        Private _drawMode As DrawModeEnum
        Private _redraw As Boolean = True
        Private _dirty As Boolean = True
        Private _inLayout, _initializing As Boolean
        ' layout: cell area, item offsets, non-scrolling counts and extents, scroll offsets
        Private _view As Rectangle
        Private _rp, _cp As Integer()
        Private _nfr, _nfc, _fy, _fx, _sx, _sy As Integer
        Private _mouseRow As Integer = -1, _mouseCol As Integer = -1
        Private _curRow As Integer = -1, _curCol As Integer = -1
        Private _editor As TextBox
        Private _editRow, _editCol As Integer

        ''' <summary>
        ''' Defaults to False in this stub, so a double click or F2 opens no editor until it is set,
        ''' while the ComponentOne grid allows editing by default.
        ''' </summary>
        Public Property AllowEditing As Boolean
        ''' <summary>
        ''' AllowDragging, AllowResizing, AllowSorting, ShowButtons, FocusRect and HighLight are
        ''' only stored and nothing here reads them. So this grid never drags, resizes, sorts, shows
        ''' cell buttons or marks the selection, all of which the ComponentOne grid does under these
        ''' settings.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowResizing As AllowResizingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property ShowButtons As ShowButtonsEnum
        Public Property FocusRect As FocusRectEnum
        Public Property HighLight As HighLightEnum
        ''' <summary>
        ''' Ignored here: OnPaint always draws the same one-pixel ControlDark frame, whereas the
        ''' ComponentOne grid draws its border according to this setting.
        ''' </summary>
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.FixedSingle
        ''' <summary>
        ''' ColumnInfo and StyleInfo are plain strings in this stub, and assigning them changes no
        ''' column or style, unlike the ComponentOne grid, which reads column and style definitions
        ''' from them.
        ''' </summary>
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property Language As Global.C1.Util.Localization.Language

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _styles = New CellStyleCollection(Me)
            _merged = New CellRangeCollection(Me)
            _rows = New RowColCollection(Of Row)(Me, 20)
            _cols = New RowColCollection(Of Column)(Me, 75)
            _rows.Count = 50
            _rows.Fixed = 1
            _cols.Count = 10
            _cols.Fixed = 1
            _hsb.Visible = False
            _vsb.Visible = False
            AddHandler _hsb.ValueChanged, AddressOf ScrollBarMoved
            AddHandler _vsb.ValueChanged, AddressOf ScrollBarMoved
            Controls.Add(_hsb)
            Controls.Add(_vsb)
        End Sub

        Public ReadOnly Property Rows As RowColCollection(Of Row)
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Cols As RowColCollection(Of Column)
            Get
                Return _cols
            End Get
        End Property

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property

        Public ReadOnly Property MergedRanges As CellRangeCollection
            Get
                Return _merged
            End Get
        End Property

        Public ReadOnly Property Tree As GridTree
            Get
                Return _tree
            End Get
        End Property

        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(value As Boolean)
                _redraw = value
                If value Then Changed(True)
            End Set
        End Property

        Public Property ScrollBars As System.Windows.Forms.ScrollBars
            Get
                Return _scrollBars
            End Get
            Set(value As System.Windows.Forms.ScrollBars)
                _scrollBars = value
                Changed(True)
            End Set
        End Property

        Public Property AllowMerging As AllowMergingEnum
            Get
                Return _allowMerging
            End Get
            Set(value As AllowMergingEnum)
                _allowMerging = value
                Changed(False)
            End Set
        End Property

        Public Property DrawMode As DrawModeEnum
            Get
                Return _drawMode
            End Get
            Set(value As DrawModeEnum)
                _drawMode = value
                Changed(False)
            End Set
        End Property

        Default Public Property Item(r As Integer, c As Integer) As Object
            Get
                Dim rw As Row = RowAt(r, c)
                If rw.Data Is Nothing OrElse c >= rw.Data.Length Then Return Nothing
                Return rw.Data(c)
            End Get
            Set(value As Object)
                Dim rw As Row = RowAt(r, c)
                EnsureCells(rw)
                rw.Data(c) = value
                Changed(False)
            End Set
        End Property

        Public Sub SetCellStyle(r As Integer, c As Integer, styleName As String)
            Dim rw As Row = RowAt(r, c)
            EnsureCells(rw)
            rw.CellStyles(c) = _styles(styleName)
            Changed(False)
        End Sub

        Public Function GetCellStyle(r As Integer, c As Integer) As CellStyle
            Dim rw As Row = RowAt(r, c)
            If rw.CellStyles Is Nothing OrElse c >= rw.CellStyles.Length Then Return Nothing
            Return rw.CellStyles(c)
        End Function

        Public Function GetCellRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As CellRange
            Return New CellRange(r1, c1, r2, c2)
        End Function

        ' Drops values and cell styles; counts, sizes and merged ranges stay.
        Public Sub Clear()
            For Each rw As Row In _rows.Items
                rw.Data = Nothing
                rw.CellStyles = Nothing
            Next
            Changed(False)
        End Sub

        ' Cell bounds in client coordinates, after scrolling.
        Public Function GetCellRect(r As Integer, c As Integer, show As Boolean) As Rectangle
            EnsureLayout()
            If r < 0 OrElse c < 0 OrElse r >= _rows.Count OrElse c >= _cols.Count Then Return Rectangle.Empty
            Return New Rectangle(ColX(c), RowY(r), _cp(c + 1) - _cp(c), _rp(r + 1) - _rp(r))
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Changed(True)
        End Sub

        Friend Sub Changed(layout As Boolean)
            If layout Then _dirty = True
            If _redraw AndAlso Not _initializing Then Invalidate()
        End Sub

        Friend Sub TrimCells(n As Integer)
            If _rows Is Nothing Then Return
            For Each rw As Row In _rows.Items
                If rw.Data IsNot Nothing AndAlso rw.Data.Length > n Then
                    ReDim Preserve rw.Data(n - 1)
                    ReDim Preserve rw.CellStyles(n - 1)
                End If
            Next
        End Sub

        Private Function RowAt(r As Integer, c As Integer) As Row
            If r < 0 OrElse r >= _rows.Count OrElse c < 0 OrElse c >= _cols.Count Then
                Throw New IndexOutOfRangeException("Cell (" & r & ", " & c & ") is outside the grid.")
            End If
            Return _rows(r)
        End Function

        Private Sub EnsureCells(rw As Row)
            If rw.Data Is Nothing OrElse rw.Data.Length < _cols.Count Then
                ReDim Preserve rw.Data(_cols.Count - 1)
                ReDim Preserve rw.CellStyles(_cols.Count - 1)
            End If
        End Sub

        Private Function ColX(c As Integer) As Integer
            Return _view.X + _cp(c) - If(c >= _nfc, _sx, 0)
        End Function

        Private Function RowY(r As Integer) As Integer
            Return _view.Y + _rp(r) - If(r >= _nfr, _sy, 0)
        End Function

        ' Recomputes offsets and scroll bars; runs only after a change of sizes or counts.
        Private Sub EnsureLayout()
            If Not _dirty Then Return
            _dirty = False
            _inLayout = True
            _rp = _rows.Positions()
            _cp = _cols.Positions()
            _nfr = _rows.StillCount()
            _nfc = _cols.StillCount()
            _fy = _rp(_nfr)
            _fx = _cp(_nfc)
            Dim inner As New Rectangle(1, 1, Math.Max(0, ClientSize.Width - 2), Math.Max(0, ClientSize.Height - 2))
            Dim sw As Integer = SystemInformation.VerticalScrollBarWidth
            Dim sh As Integer = SystemInformation.HorizontalScrollBarHeight
            Dim needH, needV As Boolean
            For pass As Integer = 1 To 2
                Dim w As Integer = inner.Width - If(needV, sw, 0)
                Dim h As Integer = inner.Height - If(needH, sh, 0)
                needH = (_scrollBars And System.Windows.Forms.ScrollBars.Horizontal) <> 0 AndAlso _cp(_cols.Count) > w
                needV = (_scrollBars And System.Windows.Forms.ScrollBars.Vertical) <> 0 AndAlso _rp(_rows.Count) > h
            Next
            _view = New Rectangle(inner.X, inner.Y, Math.Max(0, inner.Width - If(needV, sw, 0)),
                                  Math.Max(0, inner.Height - If(needH, sh, 0)))
            SetBar(_hsb, needH, New Rectangle(_view.X, _view.Bottom, _view.Width, sh), _cp(_cols.Count) - _fx, _view.Width - _fx, _sx)
            SetBar(_vsb, needV, New Rectangle(_view.Right, _view.Y, sw, _view.Height), _rp(_rows.Count) - _fy, _view.Height - _fy, _sy)
            _inLayout = False
        End Sub

        Private Shared Sub SetBar(sb As ScrollBar, need As Boolean, bounds As Rectangle, content As Integer, page As Integer, ByRef pos As Integer)
            page = Math.Max(1, page)
            pos = If(need, Math.Max(0, Math.Min(pos, content - page)), 0)
            If need Then
                sb.Minimum = 0
                sb.Maximum = Math.Max(0, content - 1)
                sb.LargeChange = page
                sb.SmallChange = 20
                sb.Value = pos
                If sb.Bounds <> bounds Then sb.Bounds = bounds
            End If
            If sb.Visible <> need Then sb.Visible = need
        End Sub

        Private Sub ScrollBarMoved(sender As Object, e As EventArgs)
            If _inLayout Then Return
            If sender Is _hsb Then _sx = _hsb.Value Else _sy = _vsb.Value
            EndEdit(True)
            Invalidate()
            TrackMouse(PointToClient(MousePosition))
        End Sub

        ' Item under pixel v along one axis: still items first, then the scrolled ones.
        Private Shared Function Hit(v As Integer, a As Integer, b As Integer, p As Integer(), still As Integer, offset As Integer) As Integer
            If v < a OrElse v >= b Then Return -1
            v -= a
            Dim lo As Integer = 0, hi As Integer = still
            If v >= p(still) Then
                v += offset
                lo = still
                hi = p.Length - 1
            End If
            For i As Integer = lo To hi - 1
                If v >= p(i) AndAlso v < p(i + 1) Then Return i
            Next
            Return -1
        End Function

        Private Sub TrackMouse(pt As Point)
            EnsureLayout()
            Dim r As Integer = Hit(pt.Y, _view.Top, _view.Bottom, _rp, _nfr, _sy)
            Dim c As Integer = Hit(pt.X, _view.Left, _view.Right, _cp, _nfc, _sx)
            If r = _mouseRow AndAlso c = _mouseCol Then Return
            Dim oldRow As Integer = _mouseRow, oldCol As Integer = _mouseCol
            _mouseRow = r
            _mouseCol = c
            If oldRow >= 0 AndAlso oldCol >= 0 Then RaiseEvent MouseLeaveCell(Me, New RowColEventArgs(oldRow, oldCol))
            If r >= 0 AndAlso c >= 0 Then RaiseEvent MouseEnterCell(Me, New RowColEventArgs(r, c))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            TrackMouse(e.Location)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            TrackMouse(New Point(-1, -1))
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If CanFocus Then Focus()
            TrackMouse(e.Location)
            _curRow = _mouseRow
            _curCol = _mouseCol
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            StartEdit(_mouseRow, _mouseCol)
        End Sub

        ''' <summary>
        ''' Only F2 acts here; arrow keys do not move the current cell as they do in the
        ''' ComponentOne grid.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.F2 Then StartEdit(_curRow, _curCol)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If _vsb.Visible Then
                Dim v As Integer = _vsb.Value - (e.Delta \ 120) * 3 * _vsb.SmallChange
                _vsb.Value = Math.Max(0, Math.Min(_vsb.Maximum - _vsb.LargeChange + 1, v))
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            _dirty = True
            MyBase.OnResize(e)
        End Sub

        ' BeforeEdit decides; if nobody cancels, a plain text box edits the cell.
        Private Sub StartEdit(r As Integer, c As Integer)
            If Not AllowEditing OrElse r < 0 OrElse c < 0 OrElse r >= _rows.Count OrElse c >= _cols.Count Then Return
            Dim a As New RowColEventArgs(r, c)
            RaiseEvent BeforeEdit(Me, a)
            If a.Cancel Then Return
            If _editor Is Nothing Then
                _editor = New TextBox With {.Visible = False}
                AddHandler _editor.Leave, Sub() EndEdit(True)
                AddHandler _editor.KeyDown,
                    Sub(s As Object, k As KeyEventArgs)
                        If k.KeyCode = Keys.Enter OrElse k.KeyCode = Keys.Escape Then
                            EndEdit(k.KeyCode = Keys.Enter)
                            Focus()
                        End If
                    End Sub
                Controls.Add(_editor)
            End If
            _editRow = r
            _editCol = c
            _editor.Text = If(Item(r, c), "").ToString()
            _editor.Bounds = GetCellRect(r, c, False)
            _editor.Visible = True
            _editor.BringToFront()
            _editor.Focus()
        End Sub

        Private Sub EndEdit(commit As Boolean)
            If _editor Is Nothing OrElse Not _editor.Visible Then Return
            _editor.Visible = False
            If commit AndAlso _editRow < _rows.Count AndAlso _editCol < _cols.Count Then Item(_editRow, _editCol) = _editor.Text
        End Sub

        ''' <summary>
        ''' Only the Custom mode merges, and only over the listed ranges. FixedOnly and the other
        ''' modes merge nothing here, whereas the ComponentOne grid merges neighbouring cells of
        ''' equal content in those modes.
        ''' </summary>
        Private Function MergeAt(r As Integer, c As Integer) As Integer
            If _allowMerging <> AllowMergingEnum.Custom Then Return -1
            For i As Integer = 0 To _merged.List.Count - 1
                If _merged.List(i).Contains(r, c) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Not _redraw Then Return
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            ' four panes: still/scrolled rows x still/scrolled columns
            For pane As Integer = 0 To 3
                Dim stillRows As Boolean = pane < 2, stillCols As Boolean = (pane Mod 2) = 0
                Dim clip As Rectangle = Rectangle.Intersect(_view, New Rectangle(
                    If(stillCols, _view.X, _view.X + _fx), If(stillRows, _view.Y, _view.Y + _fy),
                    If(stillCols, _fx, _view.Width - _fx), If(stillRows, _fy, _view.Height - _fy)))
                If clip.Width <= 0 OrElse clip.Height <= 0 Then Continue For
                g.SetClip(clip)
                Dim done As New HashSet(Of Integer)
                For r As Integer = If(stillRows, 0, _nfr) To If(stillRows, _nfr, _rows.Count) - 1
                    Dim y As Integer = RowY(r), h As Integer = _rp(r + 1) - _rp(r)
                    If h <= 0 OrElse y >= clip.Bottom OrElse y + h <= clip.Top Then Continue For
                    For c As Integer = If(stillCols, 0, _nfc) To If(stillCols, _nfc, _cols.Count) - 1
                        Dim x As Integer = ColX(c), w As Integer = _cp(c + 1) - _cp(c)
                        If w <= 0 OrElse x >= clip.Right OrElse x + w <= clip.Left Then Continue For
                        Dim m As Integer = MergeAt(r, c)
                        If m < 0 Then
                            DrawCellOrRaise(g, r, c, New Rectangle(x, y, w, h))
                        ElseIf done.Add(m) Then
                            Dim cr As CellRange = _merged.List(m)
                            Dim r2 As Integer = Math.Min(cr.R2, _rows.Count - 1), c2 As Integer = Math.Min(cr.C2, _cols.Count - 1)
                            Dim x1 As Integer = ColX(cr.C1), y1 As Integer = RowY(cr.R1)
                            DrawCellOrRaise(g, cr.R1, cr.C1, New Rectangle(x1, y1, ColX(c2) + _cp(c2 + 1) - _cp(c2) - x1, RowY(r2) + _rp(r2 + 1) - _rp(r2) - y1))
                        End If
                    Next
                Next
            Next
            g.ResetClip()
            If _hsb.Visible AndAlso _vsb.Visible Then
                g.FillRectangle(SystemBrushes.Control, _view.Right, _view.Bottom, _vsb.Width, _hsb.Height)
            End If
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCellOrRaise(g As Graphics, r As Integer, c As Integer, rc As Rectangle)
            If _drawMode = DrawModeEnum.OwnerDraw Then
                Dim a As New OwnerDrawCellEventArgs(Me, g, r, c, rc)
                RaiseEvent OwnerDrawCell(Me, a)
                If a.Drawn Then Return
            End If
            PaintCell(g, r, c, rc)
        End Sub

        ' Value of a style property for a cell: its own style, then Fixed or Normal.
        Private Shared Function Pick(st As CellStyle, bs As CellStyle, key As String) As Object
            Dim o As Object = Nothing
            If st IsNot Nothing AndAlso st.Values.TryGetValue(key, o) Then Return o
            Return bs.GetV(key)
        End Function

        Friend Sub PaintCell(g As Graphics, r As Integer, c As Integer, rc As Rectangle)
            If rc.Width <= 0 OrElse rc.Height <= 0 OrElse r >= _rows.Count OrElse c >= _cols.Count Then Return
            Dim isFixed As Boolean = r < _rows.Fixed OrElse c < _cols.Fixed
            Dim bs As CellStyle = If(isFixed, _styles.Fixed, _styles.Normal)
            Dim st As CellStyle = GetCellStyle(r, c)
            Dim back As Color = CType(If(Pick(st, bs, "BackColor"), SystemColors.Window), Color)
            If back.A > 0 Then
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, rc)
                End Using
            End If
            Dim img As Image = TryCast(Pick(st, bs, "BackgroundImage"), Image)
            If img IsNot Nothing Then
                Dim layout As ImageAlignEnum = CType(If(Pick(st, bs, "BackgroundImageLayout"), ImageAlignEnum.Tile), ImageAlignEnum)
                If layout = ImageAlignEnum.Stretch Then
                    g.DrawImage(img, rc)
                ElseIf layout = ImageAlignEnum.Tile Then
                    Using tb As New TextureBrush(img)
                        tb.TranslateTransform(rc.X, rc.Y)
                        g.FillRectangle(tb, rc)
                    End Using
                Else
                    Dim ix As Integer = If(layout = ImageAlignEnum.LeftCenter, rc.X, rc.X + (rc.Width - img.Width) \ 2)
                    g.DrawImage(img, ix, rc.Y + (rc.Height - img.Height) \ 2, img.Width, img.Height)
                End If
            End If
            Dim v As Object = Item(r, c)
            Dim text As String = If(v Is Nothing, "", v.ToString())
            If text <> "" Then
                Dim f As Font = If(TryCast(Pick(st, bs, "Font"), Font), Font)
                Dim fore As Color = CType(If(Pick(st, bs, "ForeColor"), SystemColors.WindowText), Color)
                Dim align As Object = Pick(st, bs, "TextAlign")
                Using sf As New StringFormat(), br As New SolidBrush(fore)
                    If align Is Nothing Then
                        sf.Alignment = If(Not TypeOf v Is String AndAlso IsNumeric(v), StringAlignment.Far, StringAlignment.Near)
                    Else
                        sf.Alignment = CType(CInt(align), StringAlignment) ' Left/Center/Right = Near/Center/Far
                    End If
                    sf.LineAlignment = StringAlignment.Center
                    If Not CBool(If(Pick(st, bs, "WordWrap"), False)) Then sf.FormatFlags = StringFormatFlags.NoWrap
                    g.DrawString(text, f, br, New RectangleF(rc.X + 2, rc.Y + 1, rc.Width - 4, rc.Height - 2), sf)
                End Using
            End If
            Using p As New Pen(If(isFixed, SystemColors.ControlDark, Color.FromArgb(208, 215, 229)))
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            End Using
        End Sub
    End Class

    Public Class C1FlexGrid
        Inherits C1FlexGridBase
    End Class

End Namespace
