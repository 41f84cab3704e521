' Stands in for the ActiveX tree control (SftTree): its rows, columns, drawing, in-place editing and events, behind the interface _DSftTree.
Imports System.Drawing
Imports System.Windows.Forms
Imports SftTree
Imports stdole

Namespace AxSftTree

    Public Class _DSftTreeEvents_ItemClickEvent
        Public index As Integer, colNum, areaType, button As Short
    End Class
    Public Class _DSftTreeEvents_AfterEditEvent
        Public index As Integer, colNum As Short, newString As String, cancel As Boolean
    End Class
    Public Class _DSftTreeEvents_CEKeyDownEvent
        Public key, shift As Short, index As Integer, colNum As Short
    End Class
    Public Class _DSftTreeEvents_KeyDownEvent
        Public keyCode, shift As Short
    End Class
    Public Class _DSftTreeEvents_MouseDownEvent
        Public x, y As Integer
    End Class
    Public Class _DSftTreeEvents_ToolTipCellEvent
        Public itemIndex As Integer, colNum As Short, text As String
    End Class
    Public Class _DSftTreeEvents_ToolTipColumnEvent
        Public colNum As Short, text As String
    End Class

    ''' <summary>A flat list of rows whose levels make the tree; every row holds its cells.</summary>
    Public Class SftTreeBase
        Inherits Control
        Implements _DSftTree

        Private Class Cell
            Public Text As String = "", ItemData As Integer, ItemDataString As String = ""
            Public Picture As StdPicture, Font As StdFont, ForeColor As Color = Color.Empty, BackColor As Color = Color.Empty
        End Class
        Private Class Row
            Public Level As Short, Expanded As Boolean = True, ItemData As Integer, ItemDataString As String = "", ItemDataTag As Object
            Public ItemPicture, LabelPicture As StdPicture, Cells As New List(Of Cell)
        End Class
        Private Class Column
            Public Text As String = "", Width As Single = 100, MinWidth As Single, Style As SftTreeColumnStyleConstants
        End Class
        ' The in-place editor takes the keys the tree's own key handling needs.
        Private Class EditBox
            Inherits TextBox
            Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
                Return True
            End Function
        End Class

        Public Event ItemClick As EventHandler(Of _DSftTreeEvents_ItemClickEvent)
        Public Event AfterEdit As EventHandler(Of _DSftTreeEvents_AfterEditEvent)
        Public Event CEKeyDown As EventHandler(Of _DSftTreeEvents_CEKeyDownEvent)
        Public Event KeyDownEvent As EventHandler(Of _DSftTreeEvents_KeyDownEvent)
        Public Event MouseDownEvent As EventHandler(Of _DSftTreeEvents_MouseDownEvent)
        Public Event ToolTipCell As EventHandler(Of _DSftTreeEvents_ToolTipCellEvent)
        Public Event ToolTipColumn As EventHandler(Of _DSftTreeEvents_ToolTipColumnEvent)
        Public Event ClickEvent As EventHandler

        Private ReadOnly Rows As New List(Of Row)
        Private ReadOnly Cols As New List(Of Column)
        Private Shared ReadOnly NoRow As New Row, NoCell As New Cell
        Private mShown As List(Of Integer)
        Private mSel, mEditRow As Row
        Private mEditCol As Short
        Private mEdit As EditBox
        Private mBulk As Boolean
        Private mDragCol As Integer = -1
        Private mTipKey As String
        Private ReadOnly mTip As New ToolTip
        Private WithEvents mV As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Private WithEvents mH As New HScrollBar With {.Dock = DockStyle.Bottom, .Visible = False}

        Public Property ItemEditFont As StdFont

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            Controls.Add(mV)
            Controls.Add(mH)
        End Sub

        ' ---- rows, cells and columns ----

        Private Function RowAt(ByVal i As Integer) As Row
            Return If(i >= 0 AndAlso i < Rows.Count, Rows(i), NoRow)
        End Function

        ' A write to a row that does not exist goes to a throw-away row.
        Private Function RowEdit(ByVal i As Integer) As Row
            Return If(i >= 0 AndAlso i < Rows.Count, Rows(i), New Row)
        End Function

        Private Function CellAt(ByVal i As Integer, ByVal c As Integer) As Cell
            Return CellIn(RowAt(i), c)
        End Function

        Private Shared Function CellIn(ByVal r As Row, ByVal c As Integer) As Cell
            Return If(c >= 0 AndAlso c < r.Cells.Count, r.Cells(c), NoCell)
        End Function

        Private Function CellEdit(ByVal i As Integer, ByVal c As Integer) As Cell
            If i < 0 OrElse i >= Rows.Count OrElse c < 0 Then Return New Cell
            If c >= Cols.Count Then ColEdit(c)
            Dim r = Rows(i)
            While r.Cells.Count <= c
                r.Cells.Add(New Cell)
            End While
            Invalidate()
            Return r.Cells(c)
        End Function

        ' Writing to a column past the last one adds the columns up to it.
        Private Function ColEdit(ByVal c As Integer) As Column
            If c < 0 Then Return New Column
            While Cols.Count <= c
                Cols.Add(New Column)
            End While
            Changed()
            Return Cols(c)
        End Function

        Private Function Lvl(ByVal i As Integer) As Integer
            Return If(i < 0, -1, RowAt(i).Level)
        End Function

        ' The last row of Index's subtree (Index -1 stands for the root above all rows).
        Private Function SubtreeEnd(ByVal i As Integer) As Integer
            Dim j = i + 1
            While j < Rows.Count AndAlso Rows(j).Level > Lvl(i)
                j += 1
            End While
            Return j - 1
        End Function

        Private Function Children(ByVal i As Integer) As List(Of Integer)
            Dim l As New List(Of Integer), m = Integer.MaxValue
            For j = i + 1 To SubtreeEnd(i)
                If Rows(j).Level <= m Then l.Add(j) : m = Rows(j).Level
            Next
            Return l
        End Function

        Private Function Shown() As List(Of Integer)
            If mShown Is Nothing Then
                mShown = New List(Of Integer)
                Dim hideBelow = Integer.MaxValue
                For j = 0 To Rows.Count - 1
                    If Rows(j).Level <= hideBelow Then
                        mShown.Add(j)
                        hideBelow = If(Rows(j).Expanded, Integer.MaxValue, Rows(j).Level)
                    End If
                Next
            End If
            Return mShown
        End Function

        Private Sub Changed()
            mShown = Nothing
            If Not mBulk Then UpdateBars() : Invalidate()
        End Sub

        Public ReadOnly Property ListCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public Property ListIndex As Integer
            Get
                Return If(mSel Is Nothing, -1, Rows.IndexOf(mSel))
            End Get
            Set(ByVal value As Integer)
                SelectRow(value)
            End Set
        End Property

        Public Property Columns As Integer
            Get
                Return Cols.Count
            End Get
            Set(ByVal value As Integer)
                If value < Cols.Count Then Cols.RemoveRange(value, Cols.Count - value)
                ColEdit(value - 1)
            End Set
        End Property

        Public WriteOnly Property BulkUpdate As Boolean
            Set(ByVal value As Boolean)
                mBulk = value
                Changed()
            End Set
        End Property

        Public Function AddItem(ByVal Text As String) As Integer Implements _DSftTree.AddItem
            Return InsertItem(Rows.Count, Text)
        End Function

        Public Function InsertItem(ByVal Index As Integer, ByVal Text As String) As Integer Implements _DSftTree.InsertItem
            If Index < 0 OrElse Index > Rows.Count Then Index = Rows.Count
            Rows.Insert(Index, New Row)
            CellEdit(Index, 0).Text = Text
            Changed()
            Return Index
        End Function

        Public Function RemoveItem(ByVal Index As Integer) As Integer Implements _DSftTree.RemoveItem
            If Index >= 0 AndAlso Index < Rows.Count Then Rows.RemoveAt(Index) : Changed()
            Return Rows.Count
        End Function

        Public Sub DeleteDependents(ByVal Index As Integer) Implements _DSftTree.DeleteDependents
            Rows.RemoveRange(Index + 1, SubtreeEnd(Index) - Index)
            Changed()
        End Sub

        Public Sub Clear() Implements _DSftTree.Clear
            EndEdit(False)
            Rows.Clear()
            mSel = Nothing
            Changed()
        End Sub

        Public Function get_ItemLevel(ByVal Index As Integer) As Short
            Return RowAt(Index).Level
        End Function

        Public Sub set_ItemLevel(ByVal Index As Integer, ByVal p1 As Short)
            RowEdit(Index).Level = p1
            Changed()
        End Sub

        ' DependentType 0 counts the direct dependents, any other value the whole subtree.
        Public Function get_DependentCount(ByVal Index As Integer, ByVal DependentType As Short) As Integer Implements _DSftTree.get_DependentCount
            Return If(DependentType = 0, Children(Index).Count, SubtreeEnd(Index) - Index)
        End Function

        Public Function FirstDependent(ByVal Index As Integer) As Integer Implements _DSftTree.get_FirstDependent
            Return If(SubtreeEnd(Index) > Index, Index + 1, -1)
        End Function

        Public Function LastDependent(ByVal Index As Integer) As Integer Implements _DSftTree.get_LastDependent
            Return If(SubtreeEnd(Index) > Index, SubtreeEnd(Index), -1)
        End Function

        Public Function NextSibling(ByVal Index As Integer) As Integer Implements _DSftTree.get_NextSibling
            Dim j = SubtreeEnd(Index) + 1
            Return If(j < Rows.Count AndAlso Rows(j).Level = Lvl(Index), j, -1)
        End Function

        Public Function Ctlget_Parent(ByVal Index As Integer) As Integer Implements _DSftTree.get_Parent
            For j = Index - 1 To 0 Step -1
                If Rows(j).Level < Lvl(Index) Then Return j
            Next
            Return -1
        End Function

        Public Function GetNextShown(ByVal Index As Integer) As Integer Implements _DSftTree.GetNextShown
            Dim p = Shown().BinarySearch(Index)
            p = If(p >= 0, p + 1, Not p)
            Return If(p < Shown().Count, Shown()(p), -1)
        End Function

        Public Function GetPrevShown(ByVal Index As Integer) As Integer Implements _DSftTree.GetPrevShown
            Dim p = Shown().BinarySearch(Index)
            p = If(p >= 0, p, Not p) - 1
            Return If(p >= 0, Shown()(p), -1)
        End Function

        ' Reorders Index's direct dependents, each with its subtree: type 10 by ItemDataString
        ' (the cell text where that is empty), any other type by the text of column ColNum.
        Public Function SortDependents(ByVal Index As Integer, ByVal ColNum As Short, ByVal SortType As SftTreeSortTypeConstants) As Boolean Implements _DSftTree.SortDependents
            Dim kids = Children(Index), last = SubtreeEnd(Index)
            If kids.Count = 0 Then Return True
            Dim blocks = kids.Select(Function(k, n) Rows.GetRange(k, If(n + 1 < kids.Count, kids(n + 1), last + 1) - k)).ToList()
            Dim key = Function(b As List(Of Row)) If(SortType = SftTreeSortTypeConstants.sftDependentOnly AndAlso b(0).ItemDataString <> "", b(0).ItemDataString, CellIn(b(0), ColNum).Text)
            Dim sorted = blocks.OrderBy(key, StringComparer.OrdinalIgnoreCase).SelectMany(Function(b) b).ToList()
            Rows.RemoveRange(kids(0), sorted.Count)
            Rows.InsertRange(kids(0), sorted)
            Changed()
            Return True
        End Function

        Public Function FindItemData(ByVal Index As Integer, ByVal ItemData As Integer) As Integer Implements _DSftTree.FindItemData
            For j = Math.Max(Index, 0) To Rows.Count - 1
                If Rows(j).ItemData = ItemData Then Return j
            Next
            Return -1
        End Function

        Public Function FindStringExact(ByVal Index As Integer, ByVal ColNum As Short, ByVal SearchString As String) As Integer Implements _DSftTree.FindStringExact
            For j = Math.Max(Index, 0) To Rows.Count - 1
                If CellAt(j, ColNum).Text = SearchString Then Return j
            Next
            Return -1
        End Function

        Public Function get_ItemData(ByVal Index As Integer) As Integer Implements _DSftTree.get_ItemData
            Return RowAt(Index).ItemData
        End Function

        Public Sub set_ItemData(ByVal Index As Integer, ByVal p1 As Integer) Implements _DSftTree.set_ItemData
            RowEdit(Index).ItemData = p1
        End Sub

        Public Function get_ItemDataString(ByVal Index As Integer) As String Implements _DSftTree.get_ItemDataString
            Return RowAt(Index).ItemDataString
        End Function

        Public Sub set_ItemDataString(ByVal Index As Integer, ByVal p1 As String) Implements _DSftTree.set_ItemDataString
            RowEdit(Index).ItemDataString = p1
        End Sub

        Public Function get_ItemDataTag(ByVal Index As Integer) As Object Implements _DSftTree.get_ItemDataTag
            Return RowAt(Index).ItemDataTag
        End Function

        Public Sub set_ItemDataTag(ByVal Index As Integer, ByVal p1 As Object) Implements _DSftTree.set_ItemDataTag
            RowEdit(Index).ItemDataTag = p1
        End Sub

        Public Function get_ItemExpand(ByVal Index As Integer) As Boolean Implements _DSftTree.get_ItemExpand
            Return RowAt(Index).Expanded
        End Function

        Public Sub set_ItemExpand(ByVal Index As Integer, ByVal p1 As Boolean) Implements _DSftTree.set_ItemExpand
            RowEdit(Index).Expanded = p1
            Changed()
        End Sub

        ' The item's picture as the Image it holds.
        Public Function get_ItemPicture(ByVal Index As Integer) As Image
            Return Img(RowAt(Index).ItemPicture)
        End Function

        Private Function ItemPicture(ByVal Index As Integer) As StdPicture Implements _DSftTree.get_ItemPicture
            ' This interface getter throws NotSupportedException in this stub, while the real
            ' control returns the item's picture through it; callers here have to use
            ' get_ItemPicture above, which hands back an Image instead of a StdPicture.
            Throw New NotSupportedException()
        End Function

        Public Sub set_ItemPicture(ByVal Index As Integer, ByVal p1 As StdPicture) Implements _DSftTree.set_ItemPicture
            RowEdit(Index).ItemPicture = p1
            Changed()
        End Sub

        Public Sub set_LabelPicture(ByVal Index As Integer, ByVal p1 As StdPicture) Implements _DSftTree.set_LabelPicture
            RowEdit(Index).LabelPicture = p1
            Changed()
        End Sub

        Public Function get_CellText(ByVal Index As Integer, ByVal ColNum As Short) As String Implements _DSftTree.get_CellText
            Return CellAt(Index, ColNum).Text
        End Function

        Public Sub set_CellText(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As String) Implements _DSftTree.set_CellText
            CellEdit(Index, ColNum).Text = If(p2, "")
        End Sub

        Public Function get_CellItemData(ByVal Index As Integer, ByVal ColNum As Short) As Integer Implements _DSftTree.get_CellItemData
            Return CellAt(Index, ColNum).ItemData
        End Function

        Public Sub set_CellItemData(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As Integer) Implements _DSftTree.set_CellItemData
            CellEdit(Index, ColNum).ItemData = p2
        End Sub

        Public Function get_CellItemDataString(ByVal Index As Integer, ByVal ColNum As Short) As String Implements _DSftTree.get_CellItemDataString
            Return CellAt(Index, ColNum).ItemDataString
        End Function

        Public Sub set_CellItemDataString(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As String) Implements _DSftTree.set_CellItemDataString
            CellEdit(Index, ColNum).ItemDataString = p2
        End Sub

        Public Sub set_CellForeColor(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As UInteger) Implements _DSftTree.set_CellForeColor
            CellEdit(Index, ColNum).ForeColor = ColorTranslator.FromOle(BitConverter.ToInt32(BitConverter.GetBytes(p2), 0))
        End Sub

        Public Sub set_CellBackColor(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As UInteger) Implements _DSftTree.set_CellBackColor
            CellEdit(Index, ColNum).BackColor = ColorTranslator.FromOle(BitConverter.ToInt32(BitConverter.GetBytes(p2), 0))
        End Sub

        Public Function get_CellFont(ByVal Index As Integer, ByVal ColNum As Short) As StdFont Implements _DSftTree.get_CellFont
            Return CellAt(Index, ColNum).Font
        End Function

        Public Sub set_CellFont(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As StdFont) Implements _DSftTree.set_CellFont
            CellEdit(Index, ColNum).Font = p2
        End Sub

        Public Sub set_CellPicture(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As StdPicture) Implements _DSftTree.set_CellPicture
            CellEdit(Index, ColNum).Picture = p2
        End Sub

        ' Only handle 0 (no picture) can be given: the control holds no picture handles.
        Public Sub set_CellPictureH(ByVal Index As Integer, ByVal ColNum As Short, ByVal p2 As Integer) Implements _DSftTree.set_CellPictureH
            If p2 <> 0 Then Throw New NotSupportedException()
            CellEdit(Index, ColNum).Picture = Nothing
        End Sub

        Public Sub set_ColumnText(ByVal ColNum As Short, ByVal p1 As String) Implements _DSftTree.set_ColumnText
            ColEdit(ColNum).Text = p1
        End Sub

        Public Sub set_ColumnWidth(ByVal ColNum As Short, ByVal p1 As Single) Implements _DSftTree.set_ColumnWidth
            ColEdit(ColNum).Width = p1
        End Sub

        Public Sub set_ColumnMinWidth(ByVal ColNum As Short, ByVal p1 As Single) Implements _DSftTree.set_ColumnMinWidth
            ColEdit(ColNum).MinWidth = p1
        End Sub

        Public Function get_ColumnStyle(ByVal ColNum As Short) As SftTreeColumnStyleConstants Implements _DSftTree.get_ColumnStyle
            Return If(ColNum >= 0 AndAlso ColNum < Cols.Count, Cols(ColNum).Style, 0)
        End Function

        Public Sub set_ColumnStyle(ByVal ColNum As Short, ByVal p1 As SftTreeColumnStyleConstants) Implements _DSftTree.set_ColumnStyle
            ColEdit(ColNum).Style = p1
        End Sub

        ' Header buttons never stay pressed here.
        Public Sub set_ColumnButtonRemainUp(ByVal ColNum As Short, ByVal p1 As Boolean) Implements _DSftTree.set_ColumnButtonRemainUp
            ColEdit(ColNum)
        End Sub

        ' Column -1 sizes every column to its header and cells.
        Public Sub MakeColumnOptimal(ByVal ColNum As Short) Implements _DSftTree.MakeColumnOptimal
            For c = If(ColNum < 0, 0, ColNum) To If(ColNum < 0, Cols.Count - 1, ColNum)
                Dim w = TextRenderer.MeasureText(Cols(c).Text, Font).Width
                For i = 0 To Rows.Count - 1
                    w = Math.Max(w, Parts(i, c, New Rectangle(0, 0, 0, RowH))(4).X + TextRenderer.MeasureText(CellAt(i, c).Text, FontOf(i, c)).Width)
                Next
                Cols(c).Width = Math.Max(w + 8, Cols(c).MinWidth)
            Next
            Changed()
        End Sub

        ' ---- expanding, selecting, scrolling ----

        ' Index -1 stands for every top-level row; Preserve keeps the dependents' own states.
        Public Sub Collapse(ByVal Index As Integer, ByVal Preserve As Boolean) Implements _DSftTree.Collapse
            Dim tops As New HashSet(Of Integer)(If(Index < 0, Children(-1), {Index}.ToList()))
            For j = Math.Max(Index, 0) To SubtreeEnd(Index)
                If tops.Contains(j) OrElse Not Preserve Then Rows(j).Expanded = False
            Next
            Changed()
        End Sub

        ' Depth expands every dependent; otherwise Preserve keeps their states, or they are collapsed.
        Public Sub Expand(ByVal Index As Integer, ByVal Preserve As Boolean, ByVal Depth As Boolean) Implements _DSftTree.Expand
            Dim tops As New HashSet(Of Integer)(If(Index < 0, Children(-1), {Index}.ToList()))
            For j = Math.Max(Index, 0) To SubtreeEnd(Index)
                If tops.Contains(j) OrElse Depth OrElse Not Preserve Then Rows(j).Expanded = tops.Contains(j) OrElse Depth
            Next
            Changed()
        End Sub

        Public Sub set_Selected(ByVal Index As Integer, ByVal p1 As Boolean) Implements _DSftTree.set_Selected
            If p1 Then
                SelectRow(Index)
            ElseIf Index = ListIndex Then
                SelectRow(-1)
            End If
        End Sub

        ' Selects the row and brings it into view, expanding its parents.
        Private Sub SelectRow(ByVal Index As Integer)
            mSel = If(Index >= 0 AndAlso Index < Rows.Count, Rows(Index), Nothing)
            If mSel IsNot Nothing Then MakeCellVisible(Index, -1)
            Invalidate()
        End Sub

        ' Column -1 leaves the horizontal position alone.
        Public Sub MakeCellVisible(ByVal Index As Integer, ByVal ColNum As Short) Implements _DSftTree.MakeCellVisible
            Dim p = Ctlget_Parent(Index)
            While p >= 0
                Rows(p).Expanded = True
                p = Ctlget_Parent(p)
            End While
            mShown = Nothing
            UpdateBars()
            p = Shown().IndexOf(Index)
            If p >= 0 AndAlso p < mV.Value Then SetBar(mV, p)
            If p >= mV.Value + PageRows() Then SetBar(mV, p - PageRows() + 1)
            If ColNum >= 0 AndAlso ColNum < Cols.Count Then
                If ColX(ColNum) < 0 OrElse ColX(ColNum) + ColW(ColNum) > ViewW() Then SetBar(mH, mH.Value + ColX(ColNum))
            End If
            Invalidate()
        End Sub

        Public Sub RecalcHorizontalExtent() Implements _DSftTree.RecalcHorizontalExtent
            UpdateBars()
        End Sub

        Private Sub RefreshTree() Implements _DSftTree.Refresh
            Refresh()
        End Sub

        Public Sub CancelMode() Implements _DSftTree.CancelMode
            Capture = False
            mDragCol = -1
        End Sub

        Private ReadOnly Property RowH As Integer
            Get
                Return Math.Max(Font.Height, 16) + 2
            End Get
        End Property

        Private ReadOnly Property HeadH As Integer
            Get
                Return Font.Height + 6
            End Get
        End Property

        Private Function ViewW() As Integer
            Return ClientSize.Width - If(mV.Visible, mV.Width, 0)
        End Function

        Private Function PageRows() As Integer
            Return Math.Max(1, (ClientSize.Height - HeadH - If(mH.Visible, mH.Height, 0)) \ RowH)
        End Function

        Private Function ColW(ByVal c As Integer) As Integer
            Return If((Cols(c).Style And SftTreeColumnStyleConstants.sftColumnStyleColumnHidden) <> 0, 0, Math.Max(0, CInt(Cols(c).Width)))
        End Function

        Private Function ColX(ByVal c As Integer) As Integer
            Dim x = -mH.Value
            For k = 0 To c - 1
                x += ColW(k)
            Next
            Return x
        End Function

        Private Shared Sub SetBar(ByVal b As ScrollBar, ByVal v As Integer)
            b.Value = Math.Max(0, Math.Min(v, b.Maximum - b.LargeChange + 1))
        End Sub

        Private Sub UpdateBars()
            Dim total = ColX(Cols.Count) + mH.Value
            ' Each bar's room changes the other's need, so the vertical one is decided again.
            mV.Visible = Shown().Count > PageRows()
            mH.Visible = total > ViewW()
            mV.Visible = Shown().Count > PageRows()
            mV.LargeChange = PageRows()
            mV.Maximum = Math.Max(0, Shown().Count - 1)
            mH.LargeChange = Math.Max(1, ViewW())
            mH.Maximum = Math.Max(0, total - 1)
            SetBar(mV, mV.Value)
            SetBar(mH, mH.Value)
        End Sub

        Private Sub Scrolled(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles mV.Scroll, mH.Scroll
            Invalidate()
            PlaceEditor()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateBars()
            PlaceEditor()
        End Sub

        ' ---- drawing ----

        Private Shared Function Img(ByVal p As StdPicture) As Image
            Dim o = TryCast(p, OlePicture)
            Return If(o Is Nothing, Nothing, o.Image)
        End Function

        Private Function FontOf(ByVal i As Integer, ByVal c As Integer) As Drawing.Font
            Dim o = TryCast(CellAt(i, c).Font, OleFont)
            Return If(o Is Nothing, Font, o.Font)
        End Function

        Private Shared Function PicRect(ByVal p As StdPicture, ByRef x As Integer, ByVal rc As Rectangle) As Rectangle
            Dim im = Img(p)
            If im Is Nothing Then Return Rectangle.Empty
            Dim h = Math.Min(im.Height, rc.Height - 2), w = im.Width * h \ Math.Max(1, im.Height)
            x += w + 2
            Return New Rectangle(x - w - 2, rc.Y + (rc.Height - h) \ 2, w, h)
        End Function

        ' The parts of a cell: expand mark, item picture, label picture, cell picture, text.
        Private Function Parts(ByVal i As Integer, ByVal c As Integer, ByVal rc As Rectangle) As Rectangle()
            Dim r = Rows(i), p(4) As Rectangle, x = rc.X + 2
            If c = 0 Then
                x += r.Level * 16
                If SubtreeEnd(i) > i Then p(0) = New Rectangle(x, rc.Y + (rc.Height - 9) \ 2, 9, 9)
                x += 14
                p(1) = PicRect(r.ItemPicture, x, rc)
                p(2) = PicRect(r.LabelPicture, x, rc)
            End If
            p(3) = PicRect(CellAt(i, c).Picture, x, rc)
            p(4) = New Rectangle(x, rc.Y, Math.Max(0, rc.Right - x), rc.Height)
            Return p
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics, rh = RowH, sh = Shown()
            Const flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
            For c = 0 To Cols.Count - 1
                If ColW(c) = 0 Then Continue For
                Dim hr As New Rectangle(ColX(c), 0, ColW(c), HeadH)
                ControlPaint.DrawButton(g, hr, ButtonState.Normal)
                TextRenderer.DrawText(g, Cols(c).Text, Font, Rectangle.Inflate(hr, -3, 0), SystemColors.ControlText, flags)
                For n = mV.Value To Math.Min(sh.Count - 1, mV.Value + PageRows())
                    Dim i = sh(n), cell = CellAt(i, c), sel = Rows(i) Is mSel
                    Dim rc As New Rectangle(hr.X, HeadH + (n - mV.Value) * rh, hr.Width, rh), p = Parts(i, c, rc)
                    Using b As New SolidBrush(If(sel, SystemColors.Highlight, If(cell.BackColor.IsEmpty, BackColor, cell.BackColor)))
                        g.FillRectangle(b, rc)
                    End Using
                    g.DrawLine(Pens.LightGray, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                    g.DrawLine(Pens.LightGray, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                    g.SetClip(rc)
                    If Not p(0).IsEmpty Then
                        g.DrawRectangle(Pens.Gray, p(0).X, p(0).Y, 8, 8)
                        g.DrawLine(Pens.Black, p(0).X + 2, p(0).Y + 4, p(0).X + 6, p(0).Y + 4)
                        If Not Rows(i).Expanded Then g.DrawLine(Pens.Black, p(0).X + 4, p(0).Y + 2, p(0).X + 4, p(0).Y + 6)
                    End If
                    Dim pics = {Rows(i).ItemPicture, Rows(i).LabelPicture, cell.Picture}
                    For k = 1 To 3
                        If Not p(k).IsEmpty Then g.DrawImage(Img(pics(k - 1)), p(k))
                    Next
                    TextRenderer.DrawText(g, cell.Text, FontOf(i, c), p(4), If(sel, SystemColors.HighlightText, If(cell.ForeColor.IsEmpty, ForeColor, cell.ForeColor)), flags)
                    g.ResetClip()
                Next
            Next
        End Sub

        ' ---- mouse, keys, tooltips ----

        ' The area under a point: -2 header, 1 expand mark, 4 item picture or indent, 0 label picture,
        ' 10 cell picture, 5 cell text; Index -1 when no row is there.
        Private Function AreaAt(ByVal pt As Point, ByRef Index As Integer, ByRef ColNum As Short) As Short
            Index = -1 : ColNum = -1
            For c = 0 To Cols.Count - 1
                If pt.X >= ColX(c) AndAlso pt.X < ColX(c) + ColW(c) Then ColNum = CShort(c)
            Next
            If pt.Y < HeadH Then Return -2
            Dim n = (pt.Y - HeadH) \ RowH + mV.Value
            If n >= Shown().Count OrElse ColNum < 0 Then Return 4
            Index = Shown()(n)
            Dim p = Parts(Index, ColNum, New Rectangle(ColX(ColNum), HeadH + (n - mV.Value) * RowH, ColW(ColNum), RowH))
            Dim areas = {1S, 4S, 0S, 10S}
            For k = 0 To 3
                If p(k).Contains(pt) Then Return areas(k)
            Next
            Return If(pt.X >= p(4).X, 5S, 4S)
        End Function

        ' The header border within 3 pixels of the point, or -1.
        Private Function BorderAt(ByVal pt As Point) As Integer
            For c = 0 To Cols.Count - 1
                If pt.Y < HeadH AndAlso ColW(c) > 0 AndAlso Math.Abs(pt.X - ColX(c) - ColW(c)) <= 3 Then Return c
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim i As Integer, c As Short, a = AreaAt(e.Location, i, c)
            mDragCol = BorderAt(e.Location)
            If a = -2 Then Return
            RaiseEvent MouseDownEvent(Me, New _DSftTreeEvents_MouseDownEvent With {.x = e.X, .y = e.Y})
            If a = 1 Then
                Rows(i).Expanded = Not Rows(i).Expanded
                Changed()
                Return
            End If
            PerformItemClick(i, c, a, If(e.Button = MouseButtons.Right, 2S, If(e.Button = MouseButtons.Middle, 4S, 1S)))
        End Sub

        ''' <summary>
        ''' A click on a cell's area as the mouse gives it (like Button.PerformClick): selects the row,
        ''' raises ClickEvent when the selection changed, then ItemClick. Button 1 is left, 2 right.
        ''' </summary>
        Public Sub PerformItemClick(ByVal index As Integer, ByVal colNum As Short, ByVal areaType As Short, Optional ByVal button As Short = 1)
            Dim old = mSel
            If index >= 0 AndAlso index < Rows.Count Then mSel = Rows(index) : Invalidate()
            If mSel IsNot old Then RaiseEvent ClickEvent(Me, EventArgs.Empty)
            RaiseEvent ItemClick(Me, New _DSftTreeEvents_ItemClickEvent With {.index = index, .colNum = colNum, .areaType = areaType, .button = button})
        End Sub

        ''' <summary>The text of the open in-place editor, Nothing when no cell is edited; setting it types into it.</summary>
        Public Property EditText() As String
            Get
                Return If(mEdit Is Nothing, Nothing, mEdit.Text)
            End Get
            Set(ByVal value As String)
                mEdit.Text = value
            End Set
        End Property

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mDragCol = -1
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mDragCol >= 0 Then
                Cols(mDragCol).Width = Math.Max(e.X - ColX(mDragCol), Cols(mDragCol).MinWidth)
                Changed()
                PlaceEditor()
                Return
            End If
            Cursor = If(BorderAt(e.Location) >= 0, Cursors.VSplit, Cursors.Default)
            Dim i As Integer, c As Short, a = AreaAt(e.Location, i, c), key = i & "," & c & "," & a
            If key = mTipKey Then Return
            mTipKey = key
            Dim text = ""
            If a = -2 AndAlso c >= 0 Then
                Dim t As New _DSftTreeEvents_ToolTipColumnEvent With {.colNum = c, .text = ""}
                RaiseEvent ToolTipColumn(Me, t)
                text = t.text
            ElseIf i >= 0 Then
                Dim t As New _DSftTreeEvents_ToolTipCellEvent With {.itemIndex = i, .colNum = c, .text = ""}
                RaiseEvent ToolTipCell(Me, t)
                text = t.text
            End If
            If text = "" Then mTip.Hide(Me) Else mTip.Show(text, Me, e.X, e.Y + 20)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            mTipKey = Nothing
            mTip.Hide(Me)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            SetBar(mV, mV.Value - Math.Sign(e.Delta) * 3)
            Invalidate()
            PlaceEditor()
        End Sub

        Private Shared Function ShiftOf(ByVal e As KeyEventArgs) As Short
            Return CShort(If(e.Shift, 1, 0) Or If(e.Control, 2, 0) Or If(e.Alt, 4, 0))
        End Function

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return Array.IndexOf({Keys.Up, Keys.Down, Keys.Left, Keys.Right}, keyData And Keys.KeyCode) >= 0 OrElse MyBase.IsInputKey(keyData)
        End Function

        ' KeyDownEvent comes first; a key code set to 0 there skips the tree's own handling.
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim a As New _DSftTreeEvents_KeyDownEvent With {.keyCode = CShort(e.KeyCode), .shift = ShiftOf(e)}
            RaiseEvent KeyDownEvent(Me, a)
            Dim sh = Shown(), n = sh.IndexOf(ListIndex), old = mSel
            Select Case a.keyCode
                Case Keys.Up : n -= 1
                Case Keys.Down : n += 1
                Case Keys.PageUp : n -= PageRows()
                Case Keys.PageDown : n += PageRows()
                Case Keys.Home : n = 0
                Case Keys.End : n = sh.Count - 1
                Case Keys.Left : Collapse(ListIndex, True) : Return
                Case Keys.Right : Expand(ListIndex, True, False) : Return
                Case Else : Return
            End Select
            e.Handled = True
            If sh.Count > 0 Then SelectRow(sh(Math.Max(0, Math.Min(n, sh.Count - 1))))
            If mSel IsNot old Then RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        ' ---- in-place editing ----

        Public Sub StartEdit(ByVal Index As Integer, ByVal ColNum As Short) Implements _DSftTree.StartEdit
            If Index < 0 OrElse Index >= Rows.Count OrElse ColNum < 0 OrElse Not EndEdit(True) Then Return
            MakeCellVisible(Index, ColNum)
            Dim f = TryCast(ItemEditFont, OleFont)
            mEditRow = Rows(Index)
            mEditCol = ColNum
            mEdit = New EditBox With {.Text = CellAt(Index, ColNum).Text, .Font = If(f Is Nothing, Font, f.Font), .BorderStyle = BorderStyle.FixedSingle}
            mEdit.Multiline = mEdit.Text.Contains(vbLf)
            AddHandler mEdit.KeyDown, AddressOf EditKeyDown
            AddHandler mEdit.LostFocus, AddressOf EditLostFocus
            PlaceEditor()
            Controls.Add(mEdit)
            mEdit.Focus()
            mEdit.SelectAll()
        End Sub

        Private Sub PlaceEditor()
            Dim n = Shown().IndexOf(Rows.IndexOf(mEditRow))
            If mEdit Is Nothing OrElse n < 0 Then Return
            Dim p = Parts(Rows.IndexOf(mEditRow), mEditCol, New Rectangle(ColX(mEditCol), HeadH + (n - mV.Value) * RowH, ColW(mEditCol), RowH))
            mEdit.Bounds = New Rectangle(p(4).X, p(4).Y, p(4).Width, If(mEdit.Multiline, RowH * 3, RowH))
        End Sub

        ' CEKeyDown comes first; a key set to 0 there is consumed. Enter ends the edit, Escape cancels it.
        Private Sub EditKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If sender IsNot mEdit Then Return
            Dim a As New _DSftTreeEvents_CEKeyDownEvent With {.key = CShort(e.KeyCode), .shift = ShiftOf(e), .index = Rows.IndexOf(mEditRow), .colNum = mEditCol}
            RaiseEvent CEKeyDown(Me, a)
            If a.key = Keys.Return Then EndEdit(True)
            If a.key = Keys.Escape Then EndEdit(False)
            Dim k As Keys = a.key
            e.SuppressKeyPress = k = 0 OrElse k = Keys.Return OrElse k = Keys.Escape OrElse k = Keys.Tab
            e.Handled = e.SuppressKeyPress
        End Sub

        ' A dialog that the AfterEdit handler shows takes the focus: that ends no second edit.
        Private Sub EditLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is mEdit AndAlso Not mInAfterEdit Then EndEdit(True)
        End Sub

        Private mInAfterEdit As Boolean

        ' With Validate, AfterEdit sees the old cell text; a cancel keeps the editor open,
        ' otherwise the event's newString goes into the cell.
        Public Function EndEdit(ByVal Validate As Boolean) As Boolean Implements _DSftTree.EndEdit
            If mEdit Is Nothing Then Return True
            If Validate AndAlso Rows.Contains(mEditRow) Then
                Dim a As New _DSftTreeEvents_AfterEditEvent With {.index = Rows.IndexOf(mEditRow), .colNum = mEditCol, .newString = mEdit.Text}
                mInAfterEdit = True
                Try
                    RaiseEvent AfterEdit(Me, a)
                Finally
                    mInAfterEdit = False
                End Try
                If a.cancel Then Return False
                set_CellText(Rows.IndexOf(mEditRow), mEditCol, a.newString)
            End If
            Dim old = mEdit, hadFocus = old.Focused
            mEdit = Nothing
            old.Visible = False
            ' The editor's own key handler may still be running: it goes away afterwards.
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf old.Dispose)) Else old.Dispose()
            If hadFocus Then Focus()
            Return True
        End Function

        ' ---- members of _DSftTree the add-in does not call ----

        Private Function get_ItemStatus(Index As Integer) As Boolean Implements _DSftTree.get_ItemStatus
            ' In this stub, this member and every one after it to the end of the class throws
            ' NotSupportedException, while the real control carries these calls out through the
            ' same interface.
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemStatus(Index As Integer, p1 As Boolean) Implements _DSftTree.set_ItemStatus
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnText(ColNum As Short) As String Implements _DSftTree.get_ColumnText
            Throw New NotSupportedException()
        End Function
        Private Function get_ColumnTextStyle(ColNum As Short) As SftTreeAlignConstants Implements _DSftTree.get_ColumnTextStyle
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnTextStyle(ColNum As Short, p1 As SftTreeAlignConstants) Implements _DSftTree.set_ColumnTextStyle
            Throw New NotSupportedException()
        End Sub
        Private Function get_List(Index As Integer, ColNum As Short) As String Implements _DSftTree.get_List
            Throw New NotSupportedException()
        End Function
        Private Sub set_List(Index As Integer, ColNum As Short, p2 As String) Implements _DSftTree.set_List
            Throw New NotSupportedException()
        End Sub
        Private Function get_TopParent(Index As Integer) As Integer Implements _DSftTree.get_TopParent
            Throw New NotSupportedException()
        End Function
        Private Function get_PrevSibling(Index As Integer) As Integer Implements _DSftTree.get_PrevSibling
            Throw New NotSupportedException()
        End Function
        Private Function get_LastSibling(Index As Integer) As Integer Implements _DSftTree.get_LastSibling
            Throw New NotSupportedException()
        End Function
        Private Function get_FirstSibling(Index As Integer) As Integer Implements _DSftTree.get_FirstSibling
            Throw New NotSupportedException()
        End Function
        Private Function get_CellForeColor(Index As Integer, ColNum As Short) As UInteger Implements _DSftTree.get_CellForeColor
            Throw New NotSupportedException()
        End Function
        Private Function get_CellBackColor(Index As Integer, ColNum As Short) As UInteger Implements _DSftTree.get_CellBackColor
            Throw New NotSupportedException()
        End Function
        Private Function get_CellSelectForeColor(Index As Integer, ColNum As Short) As UInteger Implements _DSftTree.get_CellSelectForeColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_CellSelectForeColor(Index As Integer, ColNum As Short, p2 As UInteger) Implements _DSftTree.set_CellSelectForeColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_CellSelectBackColor(Index As Integer, ColNum As Short) As UInteger Implements _DSftTree.get_CellSelectBackColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_CellSelectBackColor(Index As Integer, ColNum As Short, p2 As UInteger) Implements _DSftTree.set_CellSelectBackColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnWidth(ColNum As Short) As Single Implements _DSftTree.get_ColumnWidth
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemExpandAll(Index As Integer, p1 As Boolean) Implements _DSftTree.set_ItemExpandAll
            Throw New NotSupportedException()
        End Sub
        Private Function get_Selected(Index As Integer) As Boolean Implements _DSftTree.get_Selected
            Throw New NotSupportedException()
        End Function
        Private Function get_ItemDataFloat(Index As Integer) As Single Implements _DSftTree.get_ItemDataFloat
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemDataFloat(Index As Integer, p1 As Single) Implements _DSftTree.set_ItemDataFloat
            Throw New NotSupportedException()
        End Sub
        Private Sub IntegralHeight(Height As Single) Implements _DSftTree.IntegralHeight
            Throw New NotSupportedException()
        End Sub
        Private Function get_ItemShown(Index As Integer) As Boolean Implements _DSftTree.get_ItemShown
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemShown(Index As Integer, p1 As Boolean) Implements _DSftTree.set_ItemShown
            Throw New NotSupportedException()
        End Sub
        Private Function get_LabelPicture(Index As Integer) As StdPicture Implements _DSftTree.get_LabelPicture
            Throw New NotSupportedException()
        End Function
        Private Sub ClearLabelPictures() Implements _DSftTree.ClearLabelPictures
            Throw New NotSupportedException()
        End Sub
        Private Sub SelectRange(IndexStart As Integer, IndexEnd As Integer, Status As Boolean) Implements _DSftTree.SelectRange
            Throw New NotSupportedException()
        End Sub
        Private Function FindString(Index As Integer, ColNum As Short, SearchString As String) As Integer Implements _DSftTree.FindString
            Throw New NotSupportedException()
        End Function
        Private Function CalcOptimalColumnWidth(ColNum As Short) As Single Implements _DSftTree.CalcOptimalColumnWidth
            Throw New NotSupportedException()
        End Function
        Private Function get_CellPicture(Index As Integer, ColNum As Short) As StdPicture Implements _DSftTree.get_CellPicture
            Throw New NotSupportedException()
        End Function
        Private Function get_CellPictureAlign(Index As Integer, ColNum As Short) As SftTreeAlignConstants Implements _DSftTree.get_CellPictureAlign
            Throw New NotSupportedException()
        End Function
        Private Sub set_CellPictureAlign(Index As Integer, ColNum As Short, p2 As SftTreeAlignConstants) Implements _DSftTree.set_CellPictureAlign
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColHeaderEnabled(ColNum As Short) As Boolean Implements _DSftTree.get_ColHeaderEnabled
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColHeaderEnabled(ColNum As Short, p1 As Boolean) Implements _DSftTree.set_ColHeaderEnabled
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnButtonRemainUp(ColNum As Short) As Boolean Implements _DSftTree.get_ColumnButtonRemainUp
            Throw New NotSupportedException()
        End Function
        Private Function get_ColumnPicture(ColNum As Short) As StdPicture Implements _DSftTree.get_ColumnPicture
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnPicture(ColNum As Short, p1 As StdPicture) Implements _DSftTree.set_ColumnPicture
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnPictureAlign(ColNum As Short) As SftTreeAlignConstants Implements _DSftTree.get_ColumnPictureAlign
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnPictureAlign(ColNum As Short, p1 As SftTreeAlignConstants) Implements _DSftTree.set_ColumnPictureAlign
            Throw New NotSupportedException()
        End Sub
        Private Function HitTest(xPos As Single, yPos As Single) As Integer Implements _DSftTree.HitTest
            Throw New NotSupportedException()
        End Function
        Private Sub StartCombo(Index As Integer, ColNum As Short, Strings As String, Delim As String) Implements _DSftTree.StartCombo
            Throw New NotSupportedException()
        End Sub
        Private Sub MakeRowVisible(Index As Integer) Implements _DSftTree.MakeRowVisible
            Throw New NotSupportedException()
        End Sub
        Private Sub MakeColumnVisible(ColNum As Short) Implements _DSftTree.MakeColumnVisible
            Throw New NotSupportedException()
        End Sub
        Private Sub ClearCellPictures() Implements _DSftTree.ClearCellPictures
            Throw New NotSupportedException()
        End Sub
        Private Sub ClearRowHeaderPictures() Implements _DSftTree.ClearRowHeaderPictures
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowForeColor(Index As Integer) As UInteger Implements _DSftTree.get_RowForeColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowForeColor(Index As Integer, p1 As UInteger) Implements _DSftTree.set_RowForeColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowBackColor(Index As Integer) As UInteger Implements _DSftTree.get_RowBackColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowBackColor(Index As Integer, p1 As UInteger) Implements _DSftTree.set_RowBackColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowSelectBackColor(Index As Integer) As UInteger Implements _DSftTree.get_RowSelectBackColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowSelectBackColor(Index As Integer, p1 As UInteger) Implements _DSftTree.set_RowSelectBackColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowSelectForeColor(Index As Integer) As UInteger Implements _DSftTree.get_RowSelectForeColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowSelectForeColor(Index As Integer, p1 As UInteger) Implements _DSftTree.set_RowSelectForeColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowPicture(Index As Integer) As StdPicture Implements _DSftTree.get_RowPicture
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowPicture(Index As Integer, p1 As StdPicture) Implements _DSftTree.set_RowPicture
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowPictureAlign(Index As Integer) As SftTreeAlignConstants Implements _DSftTree.get_RowPictureAlign
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowPictureAlign(Index As Integer, p1 As SftTreeAlignConstants) Implements _DSftTree.set_RowPictureAlign
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowText(Index As Integer) As String Implements _DSftTree.get_RowText
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowText(Index As Integer, p1 As String) Implements _DSftTree.set_RowText
            Throw New NotSupportedException()
        End Sub
        Private Function CalcOptimalRowHeaderWidth() As Single Implements _DSftTree.CalcOptimalRowHeaderWidth
            Throw New NotSupportedException()
        End Function
        Private Sub MakeRowHeaderOptimal() Implements _DSftTree.MakeRowHeaderOptimal
            Throw New NotSupportedException()
        End Sub
        Private Function CopyItem(FromIndex As Integer, ToIndex As Integer) As Integer Implements _DSftTree.CopyItem
            Throw New NotSupportedException()
        End Function
        Private Function MoveItem(FromIndex As Integer, ToIndex As Integer) As Integer Implements _DSftTree.MoveItem
            Throw New NotSupportedException()
        End Function
        Private Function MoveItems(FromIndex As Integer, Count As Integer, ToIndex As Integer) As Integer Implements _DSftTree.MoveItems
            Throw New NotSupportedException()
        End Function
        Private Sub StartComboEdit(Index As Integer, ColNum As Short, Strings As String, Delim As String) Implements _DSftTree.StartComboEdit
            Throw New NotSupportedException()
        End Sub
        Private Function get_ListSelection1(Num As Integer) As Integer Implements _DSftTree.get_ListSelection1
            Throw New NotSupportedException()
        End Function
        Private Sub ClearItemPictures() Implements _DSftTree.ClearItemPictures
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnPictureH(ColNum As Short) As Integer Implements _DSftTree.get_ColumnPictureH
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnPictureH(ColNum As Short, p1 As Integer) Implements _DSftTree.set_ColumnPictureH
            Throw New NotSupportedException()
        End Sub
        Private Function get_CellPictureH(Index As Integer, ColNum As Short) As Integer Implements _DSftTree.get_CellPictureH
            Throw New NotSupportedException()
        End Function
        Private Function get_ItemPictureH(Index As Integer) As Integer Implements _DSftTree.get_ItemPictureH
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemPictureH(Index As Integer, p1 As Integer) Implements _DSftTree.set_ItemPictureH
            Throw New NotSupportedException()
        End Sub
        Private Function get_LabelPictureH(Index As Integer) As Integer Implements _DSftTree.get_LabelPictureH
            Throw New NotSupportedException()
        End Function
        Private Sub set_LabelPictureH(Index As Integer, p1 As Integer) Implements _DSftTree.set_LabelPictureH
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowPictureH(Index As Integer) As Integer Implements _DSftTree.get_RowPictureH
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowPictureH(Index As Integer, p1 As Integer) Implements _DSftTree.set_RowPictureH
            Throw New NotSupportedException()
        End Sub
        Private Function get_HitTestPix(xPosPix As Integer, yPosPix As Integer) As Integer Implements _DSftTree.get_HitTestPix
            Throw New NotSupportedException()
        End Function
        Private Function get_ItemExpandable(Index As Integer) As Boolean Implements _DSftTree.get_ItemExpandable
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemExpandable(Index As Integer, p1 As Boolean) Implements _DSftTree.set_ItemExpandable
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnSelectForeColor(ColNum As Short) As UInteger Implements _DSftTree.get_ColumnSelectForeColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnSelectForeColor(ColNum As Short, p1 As UInteger) Implements _DSftTree.set_ColumnSelectForeColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnSelectBackColor(ColNum As Short) As UInteger Implements _DSftTree.get_ColumnSelectBackColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnSelectBackColor(ColNum As Short, p1 As UInteger) Implements _DSftTree.set_ColumnSelectBackColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnForeColor(ColNum As Short) As UInteger Implements _DSftTree.get_ColumnForeColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnForeColor(ColNum As Short, p1 As UInteger) Implements _DSftTree.set_ColumnForeColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_ColumnBackColor(ColNum As Short) As UInteger Implements _DSftTree.get_ColumnBackColor
            Throw New NotSupportedException()
        End Function
        Private Sub set_ColumnBackColor(ColNum As Short, p1 As UInteger) Implements _DSftTree.set_ColumnBackColor
            Throw New NotSupportedException()
        End Sub
        Private Function get_ItemHeight(Optional Index As Object = Nothing) As Single Implements _DSftTree.get_ItemHeight
            Throw New NotSupportedException()
        End Function
        Private Function get_RealColumn(DispColNum As Short) As Short Implements _DSftTree.get_RealColumn
            Throw New NotSupportedException()
        End Function
        Private Function get_DisplayColumn(RealColumn As Short) As Short Implements _DSftTree.get_DisplayColumn
            Throw New NotSupportedException()
        End Function
        Private Sub MoveColumn(FromDisplayColumn As Short, ToDisplayColumn As Short) Implements _DSftTree.MoveColumn
            Throw New NotSupportedException()
        End Sub
        Private Function FindItemDataString(Index As Integer, ItemDataString As String) As Integer Implements _DSftTree.FindItemDataString
            Throw New NotSupportedException()
        End Function
        Private Function CopyItems(FromIndex As Integer, Count As Integer, ToIndex As Integer) As Integer Implements _DSftTree.CopyItems
            Throw New NotSupportedException()
        End Function
        Private Function CalcCellFromPosPix(xPosPix As Integer, yPosPix As Integer, ByRef Index As Integer, ByRef ColNum As Short) As Boolean Implements _DSftTree.CalcCellFromPosPix
            Throw New NotSupportedException()
        End Function
        Private Function CalcColumnFromPosPix(xPosPix As Integer, yPosPix As Integer, ByRef ColNum As Short) As Boolean Implements _DSftTree.CalcColumnFromPosPix
            Throw New NotSupportedException()
        End Function
        Private Function CalcIndexFromPosPix(xPosPix As Integer, yPosPix As Integer, ByRef Index As Integer, ByRef RowHeader As Boolean) As Boolean Implements _DSftTree.CalcIndexFromPosPix
            Throw New NotSupportedException()
        End Function
        Private Function GetCellPosPix(Index As Integer, ColNum As Short, ByRef LeftPix As Integer, ByRef TopPix As Integer, ByRef WidthPix As Integer, ByRef HeightPix As Integer, ByRef Span As Short) As Boolean Implements _DSftTree.GetCellPosPix
            Throw New NotSupportedException()
        End Function
        Private Function GetItemPosPix(Index As Integer, ByRef LeftPix As Integer, ByRef TopPix As Integer, ByRef WidthPix As Integer, ByRef HeightPix As Integer) As Boolean Implements _DSftTree.GetItemPosPix
            Throw New NotSupportedException()
        End Function
        Private Function GetHeaderPosPix(ColNum As Short, ByRef LeftPix As Integer, ByRef TopPix As Integer, ByRef WidthPix As Integer, ByRef HeightPix As Integer, ByRef Span As Short) As Boolean Implements _DSftTree.GetHeaderPosPix
            Throw New NotSupportedException()
        End Function
        Private Function CalcCellFromPos(xPos As Single, yPos As Single, ByRef Index As Integer, ByRef ColNum As Short) As Boolean Implements _DSftTree.CalcCellFromPos
            Throw New NotSupportedException()
        End Function
        Private Function CalcColumnFromPos(xPos As Single, yPos As Single, ByRef ColNum As Short) As Boolean Implements _DSftTree.CalcColumnFromPos
            Throw New NotSupportedException()
        End Function
        Private Function CalcIndexFromPos(xPos As Single, yPos As Single, ByRef Index As Integer, ByRef RowHeader As Boolean) As Boolean Implements _DSftTree.CalcIndexFromPos
            Throw New NotSupportedException()
        End Function
        Private Function GetCellPos(Index As Integer, ColNum As Short, ByRef Left As Single, ByRef Top As Single, ByRef Width As Single, ByRef Height As Single, ByRef Span As Short) As Boolean Implements _DSftTree.GetCellPos
            Throw New NotSupportedException()
        End Function
        Private Function GetHeaderPos(ColNum As Short, ByRef Left As Single, ByRef Top As Single, ByRef Width As Single, ByRef Height As Single, ByRef Span As Short) As Boolean Implements _DSftTree.GetHeaderPos
            Throw New NotSupportedException()
        End Function
        Private Function GetItemPos(Index As Integer, ByRef Left As Single, ByRef Top As Single, ByRef Width As Single, ByRef Height As Single) As Boolean Implements _DSftTree.GetItemPos
            Throw New NotSupportedException()
        End Function
        Private Function GetCellPicturePosPix(Index As Integer, ColNum As Short, ByRef LeftPix As Integer, ByRef TopPix As Integer, ByRef WidthPix As Integer, ByRef HeightPix As Integer) As Boolean Implements _DSftTree.GetCellPicturePosPix
            Throw New NotSupportedException()
        End Function
        Private Function GetCellPicturePos(Index As Integer, ColNum As Short, ByRef Left As Single, ByRef Top As Single, ByRef Width As Single, ByRef Height As Single) As Boolean Implements _DSftTree.GetCellPicturePos
            Throw New NotSupportedException()
        End Function
        Private Function GetCellTextPosPix(Index As Integer, ColNum As Short, ByRef LeftPix As Integer, ByRef TopPix As Integer, ByRef WidthPix As Integer, ByRef HeightPix As Integer) As Boolean Implements _DSftTree.GetCellTextPosPix
            Throw New NotSupportedException()
        End Function
        Private Function GetCellTextPos(Index As Integer, ColNum As Short, ByRef Left As Single, ByRef Top As Single, ByRef Width As Single, ByRef Height As Single) As Boolean Implements _DSftTree.GetCellTextPos
            Throw New NotSupportedException()
        End Function
        Private Sub GetSplitterPosPix(ByRef LeftPix As Integer, ByRef TopPix As Integer, ByRef WidthPix As Integer, ByRef HeightPix As Integer) Implements _DSftTree.GetSplitterPosPix
            Throw New NotSupportedException()
        End Sub
        Private Sub GetSplitterPos(ByRef Left As Single, ByRef Top As Single, ByRef Width As Single, ByRef Height As Single) Implements _DSftTree.GetSplitterPos
            Throw New NotSupportedException()
        End Sub
        Private Sub GetCellEditSelection(ByRef iStart As Integer, ByRef iEnd As Integer) Implements _DSftTree.GetCellEditSelection
            Throw New NotSupportedException()
        End Sub
        Private Sub SetCellEditSelection(iStart As Integer, iEnd As Integer) Implements _DSftTree.SetCellEditSelection
            Throw New NotSupportedException()
        End Sub
        Private Function get_ListSelection(Optional Num As Object = Nothing) As Integer Implements _DSftTree.get_ListSelection
            Throw New NotSupportedException()
        End Function
        Private Sub OLEDrag() Implements _DSftTree.OLEDrag
            Throw New NotSupportedException()
        End Sub
        Private Function get_ItemID(Index As Integer) As Integer Implements _DSftTree.get_ItemID
            Throw New NotSupportedException()
        End Function
        Private Function get_ItemIndex(ID As Integer) As Integer Implements _DSftTree.get_ItemIndex
            Throw New NotSupportedException()
        End Function
        Private Function get_ColumnMinWidth(ColNum As Short) As Single Implements _DSftTree.get_ColumnMinWidth
            Throw New NotSupportedException()
        End Function
        Private Function get_SelectionGroupStart(GroupIndex As Integer) As Integer Implements _DSftTree.get_SelectionGroupStart
            Throw New NotSupportedException()
        End Function
        Private Function get_SelectionGroupEnd(GroupIndex As Integer) As Integer Implements _DSftTree.get_SelectionGroupEnd
            Throw New NotSupportedException()
        End Function
        Private Sub SplitterResizeMode() Implements _DSftTree.SplitterResizeMode
            Throw New NotSupportedException()
        End Sub
        Private Sub MakeSplitterOptimal() Implements _DSftTree.MakeSplitterOptimal
            Throw New NotSupportedException()
        End Sub
        Private Function get_ItemDataObject(Index As Integer) As Object Implements _DSftTree.get_ItemDataObject
            Throw New NotSupportedException()
        End Function
        Private Sub set_ItemDataObject(Index As Integer, p1 As Object) Implements _DSftTree.set_ItemDataObject
            Throw New NotSupportedException()
        End Sub
        Private Sub VirtualCount(Items As Integer) Implements _DSftTree.VirtualCount
            Throw New NotSupportedException()
        End Sub
        Private Sub VirtualItemChanged(Index As Integer) Implements _DSftTree.VirtualItemChanged
            Throw New NotSupportedException()
        End Sub
        Private Sub VirtualPictures(ItemPic As StdPicture, CellPic As StdPicture, LabelPic As StdPicture, RowPic As StdPicture) Implements _DSftTree.VirtualPictures
            Throw New NotSupportedException()
        End Sub
        Private Function get_CellTextAlign(Index As Integer, ColNum As Short) As SftTreeAlignConstants Implements _DSftTree.get_CellTextAlign
            Throw New NotSupportedException()
        End Function
        Private Sub set_CellTextAlign(Index As Integer, ColNum As Short, p2 As SftTreeAlignConstants) Implements _DSftTree.set_CellTextAlign
            Throw New NotSupportedException()
        End Sub
        Private Function get_RowTextAlign(Index As Integer) As SftTreeAlignConstants Implements _DSftTree.get_RowTextAlign
            Throw New NotSupportedException()
        End Function
        Private Sub set_RowTextAlign(Index As Integer, p1 As SftTreeAlignConstants) Implements _DSftTree.set_RowTextAlign
            Throw New NotSupportedException()
        End Sub
        Private Sub GetCellColorSample(Index As Integer, ColNum As Short, ByRef Clr As UInteger, ByRef FrameClr As UInteger, ByRef WidthPix As Short, ByRef HeightPix As Short) Implements _DSftTree.GetCellColorSample
            Throw New NotSupportedException()
        End Sub
        Private Sub SetCellColorSample(Index As Integer, ColNum As Short, Clr As UInteger, FrameClr As UInteger, WidthPix As Short, HeightPix As Short) Implements _DSftTree.SetCellColorSample
            Throw New NotSupportedException()
        End Sub
        Private Sub GetCellPictureImage(Index As Integer, ColNum As Short, ByRef ImgListObj As Object, ByRef ImgIndex As Short) Implements _DSftTree.GetCellPictureImage
            Throw New NotSupportedException()
        End Sub
        Private Sub GetItemPictureImage(Index As Integer, ByRef ImgListObj As Object, ByRef ImgIndex As Short) Implements _DSftTree.GetItemPictureImage
            Throw New NotSupportedException()
        End Sub
        Private Sub SetCellPictureImage(Index As Integer, ColNum As Short, ImgListObj As Object, ImgIndex As Short) Implements _DSftTree.SetCellPictureImage
            Throw New NotSupportedException()
        End Sub
        Private Sub SetItemPictureImage(Index As Integer, ImgListObj As Object, ImgIndex As Short) Implements _DSftTree.SetItemPictureImage
            Throw New NotSupportedException()
        End Sub
        Private Sub SetRuntimeLicense(License As String, Key As Integer) Implements _DSftTree.SetRuntimeLicense
            Throw New NotSupportedException()
        End Sub
        Private Sub AboutBox() Implements _DSftTree.AboutBox
            Throw New NotSupportedException()
        End Sub

    End Class

End Namespace
