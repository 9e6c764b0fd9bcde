' Stand-in for the ComponentOne FlexGrid for WinForms: an own-drawn grid (row 0 is the header, data
' rows start at 1, no fixed column) that holds, shows and edits the data the code puts in it.
Imports System.ComponentModel
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>
    ''' Cell values and per-cell styles are kept in GridRow arrays in the grid's row list, where
    ''' entry 0 is the header. RowCollection, ColumnCollection and CellRange all work on that list,
    ''' and changing a count resizes every row's arrays before Changed lays out the scroll bars and
    ''' repaints. Painting, hit-testing and editor placement all go through CellRect, which counts
    ''' visible columns from the horizontal scroll offset and rows from TopRow. Clicks and the
    ''' arrow, Tab and F2 keys move the current cell through Select or open an editor through
    ''' StartEdit. A TextBox, or a ComboBox of map texts, hands its value back through EndEdit,
    ''' which Select, scrolling, Sort, RemoveItem and a new DataSource call first so that a pending
    ''' edit ends before rows move or vanish.
    ''' </summary>
    Public Enum BorderStyleEnum
        None
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Enum KeyActionEnum
        None
        MoveAcross
    End Enum

    Public Enum AllowDraggingEnum
        Both
    End Enum

    Public Enum AllowSortingEnum
        SingleColumn
        None
    End Enum

    Public Enum DropModeEnum
        None
        Manual
    End Enum

    Public Enum TextAlignEnum
        General
        CenterCenter
    End Enum

    Public Enum ImageAlignEnum
        CenterCenter
    End Enum

    <Flags>
    Public Enum SortFlags
        Ascending = 1
        Descending = 2
    End Enum

    Public Class CellStyle
        Public Property DataType As Type
        ''' <summary>
        ''' BackColor and ForeColor are Friend here and are filled only from StyleInfo, while the
        ''' ComponentOne CellStyle exposes them, along with many more style settings, as public
        ''' settable properties.
        ''' </summary>
        Friend BackColor, ForeColor As Color
    End Class

    Public Class CellStyleCollection
        Private ReadOnly d As New Dictionary(Of String, CellStyle)

        ' An existing name gives back its style.
        Public Function Add(name As String) As CellStyle
            If Not d.ContainsKey(name) Then d(name) = New CellStyle
            Return d(name)
        End Function

        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Return If(d.ContainsKey(name), d(name), Nothing)
            End Get
        End Property
    End Class

    Public Structure CellRange
        Public r1 As Integer
        Friend c1, r2, c2 As Integer
        Friend g As C1FlexGrid

        Public Property Style As CellStyle
            Get
                Return g.rws(r1).S(c1)
            End Get
            Set(value As CellStyle)
                For r = r1 To r2
                    For c = c1 To c2
                        g.rws(r).S(c) = value
                    Next
                Next
                g.Invalidate()
            End Set
        End Property
    End Structure

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row, Col As Integer
        Public Cancel As Boolean
        Sub New(r As Integer, c As Integer)
            Row = r : Col = c
        End Sub
    End Class

    Public Class RangeEventArgs
        Inherits EventArgs
        Public ReadOnly NewRange As CellRange
        Sub New(rg As CellRange)
            NewRange = rg
        End Sub
    End Class

    Public Class SortColEventArgs
        Inherits EventArgs
    End Class

    Public Class Column
        Public Property Caption As String = ""
        Public Property DataType As Type
        Public Property Format As String = ""
        ' Key -> text: the cell stores the key and shows the text.
        Public Property DataMap As IDictionary
        Public Property Visible As Boolean = True
        Public Property TextAlign As TextAlignEnum
        Public Property ImageAlign As ImageAlignEnum
        ''' <summary>
        ''' Width is Friend here, so only AutoSizeCol changes it from the fixed 100, while the
        ''' ComponentOne Column exposes Width as a public settable property.
        ''' </summary>
        Friend Width As Integer = 100
    End Class

    Friend Class GridRow
        Friend V() As Object, S() As CellStyle
        Sub New(n As Integer)
            ReDim V(n - 1) : ReDim S(n - 1)
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly g As C1FlexGrid
        Public Property DefaultSize As Integer = 20
        Friend Sub New(grid As C1FlexGrid)
            g = grid
        End Sub

        Public Property Count As Integer
            Get
                Return g.rws.Count
            End Get
            Set(value As Integer)
                While g.rws.Count > Math.Max(value, 1)
                    g.rws.RemoveAt(g.rws.Count - 1)
                End While
                While g.rws.Count < value
                    g.rws.Add(New GridRow(g.Cols.Count))
                End While
                g.Changed()
            End Set
        End Property

        Public Sub Add()
            Count += 1
        End Sub

        Public Sub Remove(i As Integer)
            g.RemoveItem(i)
        End Sub
    End Class

    Public Class ColumnCollection
        Friend ReadOnly L As New List(Of Column)
        Private ReadOnly g As C1FlexGrid
        Friend Sub New(grid As C1FlexGrid)
            g = grid
        End Sub

        Default Public ReadOnly Property Item(i As Integer) As Column
            Get
                Return L(i)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return L.Count
            End Get
            Set(value As Integer)
                While L.Count > value
                    L.RemoveAt(L.Count - 1)
                End While
                While L.Count < value
                    L.Add(New Column)
                End While
                For Each r In g.rws
                    ReDim Preserve r.V(value - 1)
                    ReDim Preserve r.S(value - 1)
                Next
                g.Changed()
            End Set
        End Property
    End Class

    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly rws As New List(Of GridRow) From {New GridRow(0)}
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As New CellStyleCollection
        Public Property AllowEditing As Boolean = True
        Public Property VisualStyle As VisualStyle
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property KeyActionTab As KeyActionEnum
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowSorting As AllowSortingEnum
        ''' <summary>
        ''' This stub stores AllowFiltering, AllowDragging, VisualStyle and BorderStyle but never
        ''' reads them, so they change nothing on screen; the ComponentOne grid uses them to show
        ''' column filters, let the user drag rows and columns, and choose its look and border.
        ''' </summary>
        Public Property AllowFiltering As Boolean
        Public Event BeforeEdit(sender As Object, e As RowColEventArgs)
        Public Event AfterEdit(sender As Object, e As RowColEventArgs)
        Public Event AfterRowColChange(sender As Object, e As RangeEventArgs)
        Public Event AfterSort(sender As Object, e As SortColEventArgs)

        Private _row As Integer = -1, _col As Integer, nvis As Integer = 1
        Private _ds As Object, _si As String, _drop As DropModeEnum, sortCol As Integer = -1
        Private ReadOnly vs As New VScrollBar, hs As New HScrollBar
        Private ReadOnly tb As New TextBox, cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private edR As Integer = -1, edC As Integer, mapKeys As New List(Of Object)

        Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            StyleInfo = "Normal{BackColor:Window;ForeColor:WindowText;}Fixed{BackColor:Control;ForeColor:ControlText;}Highlight{BackColor:Highlight;ForeColor:HighlightText;}"
            For Each c As Control In {vs, hs, tb, cb}
                c.Visible = False
                Controls.Add(c)
            Next
            AddHandler vs.ValueChanged, Sub() ScrollMoved()
            AddHandler hs.ValueChanged, Sub() ScrollMoved()
            AddHandler tb.Leave, Sub() EndEdit(True, False)
            AddHandler cb.Leave, Sub() EndEdit(True, False)
            For Each ed As Control In {tb, cb}
                AddHandler ed.KeyDown, AddressOf EditorKeyDown
            Next
            AddHandler cb.DropDownClosed, Sub() BeginInvoke(New Action(Sub() EndEdit(True, True)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' "Count,Fixed,...": only the column count is read; these grids have no fixed column.
        Public WriteOnly Property ColumnInfo As String
            Set(value As String)
                Cols.Count = CInt(value.Split(","c)(0))
            End Set
        End Property

        ' Named styles: Name{BackColor:..;ForeColor:..;}...; other keys are ignored.
        Public Property StyleInfo As String
            Get
                Return _si
            End Get
            Set(value As String)
                _si = value
                For Each m As Match In Regex.Matches(If(value, ""), "(\w+)\{([^}]*)\}")
                    Dim st = Styles.Add(m.Groups(1).Value)
                    For Each kv In m.Groups(2).Value.Split(";"c)
                        Dim p = kv.Split(New Char() {":"c}, 2)
                        If p.Length < 2 Then Continue For
                        Dim col = Function() CType(New ColorConverter().ConvertFromInvariantString(p(1).Trim()), Color)
                        If p(0).Trim() = "BackColor" Then st.BackColor = col()
                        If p(0).Trim() = "ForeColor" Then st.ForeColor = col()
                    Next
                Next
                Invalidate()
            End Set
        End Property

        Public Property DropMode As DropModeEnum
            Get
                Return _drop
            End Get
            Set(value As DropModeEnum)
                _drop = value
                AllowDrop = (value = DropModeEnum.Manual)
            End Set
        End Property

        ' A DataTable is copied in: one column per field, one row per record. Nothing empties the grid.
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                EndEdit(False, False)
                ' The table is copied once, so later edits stay in the grid and never reach the
                ' DataTable, whereas the ComponentOne grid binds to the table and writes edits
                ' back to it.
                _ds = value
                Dim t = TryCast(value, DataTable), n = Cols.Count
                Cols.L.Clear()
                rws.RemoveRange(1, rws.Count - 1)
                If t Is Nothing Then
                    Cols.Count = n
                Else
                    For Each dc As DataColumn In t.Columns
                        Cols.L.Add(New Column With {.Caption = dc.ColumnName, .DataType = dc.DataType})
                    Next
                    Cols.Count = t.Columns.Count
                    For Each dr As DataRow In t.Rows
                        Dim gr As New GridRow(t.Columns.Count)
                        gr.V = dr.ItemArray.Select(Function(x) If(IsDBNull(x), Nothing, x)).ToArray()
                        rws.Add(gr)
                    Next
                End If
                _row = If(rws.Count > 1, 1, -1)
                _col = 0
                vs.Value = 1
                Changed()
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public Property TopRow As Integer
            Get
                Return If(vs.Visible, vs.Value, 1)
            End Get
            Set(value As Integer)
                vs.Value = Math.Max(1, Math.Min(value, vs.Maximum - vs.LargeChange + 1))
            End Set
        End Property

        Private Function CellType(r As Integer, c As Integer) As Type
            Return If(rws(r).S(c)?.DataType, Cols(c).DataType)
        End Function

        Private Shared Function Conv(v As Object, t As Type) As Object
            If v Is Nothing OrElse t Is Nothing OrElse t.IsInstanceOfType(v) Then Return v
            Try
                Return CTypeDynamic(v, t)
            Catch
                Return v
            End Try
        End Function

        Public Function GetData(r As Integer, c As Integer) As Object
            Return Conv(rws(r).V(c), CellType(r, c))
        End Function

        Public Sub SetData(r As Integer, c As Integer, v As Object)
            rws(r).V(c) = v
            Invalidate()
        End Sub

        Public Function GetDataDisplay(r As Integer, c As Integer) As String
            Dim v = GetData(r, c), col = Cols(c)
            If v Is Nothing Then Return ""
            If col.DataMap IsNot Nothing AndAlso col.DataMap.Contains(v) Then Return CStr(col.DataMap(v))
            If col.Format <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(col.Format, Nothing)
            Return CStr(v)
        End Function

        Public Function GetCellRange(r As Integer, c As Integer) As CellRange
            Return GetCellRange(r, c, r, c)
        End Function

        Public Function GetCellRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As CellRange
            Return New CellRange With {.r1 = r1, .c1 = c1, .r2 = r2, .c2 = c2, .g = Me}
        End Function

        ' Adds a row whose cells take the tab-separated parts of the text.
        Public Sub AddItem(s As String)
            Dim gr As New GridRow(Cols.Count), p = s.Split(ControlChars.Tab)
            Array.Copy(p, gr.V, Math.Min(p.Length, Cols.Count))
            rws.Add(gr)
            Changed()
        End Sub

        Public Sub RemoveItem(i As Integer)
            EndEdit(False, False)
            rws.RemoveAt(i)
            If _row >= rws.Count Then _row = If(rws.Count > 1, rws.Count - 1, -1)
            Changed()
        End Sub

        Public Overloads Sub [Select](r As Integer, c As Integer)
            EndEdit(True, False)
            Dim changedCell = r <> _row OrElse c <> _col
            _row = r : _col = c
            If r > 0 AndAlso r < TopRow Then TopRow = r
            If r >= TopRow + nvis Then TopRow = r - nvis + 1
            If hs.Visible AndAlso c >= 0 Then
                Dim rc = CellRect(r, c)
                If rc.Right > hs.Width Then hs.Value = Math.Min(hs.Maximum, hs.Value + rc.Right - hs.Width)
                If rc.X < 0 Then hs.Value = Math.Max(0, hs.Value + rc.X)
            End If
            Invalidate()
            If changedCell Then RaiseEvent AfterRowColChange(Me, New RangeEventArgs(GetCellRange(r, c)))
        End Sub

        ' Sorts the data rows by columns c1..c2; cell styles stay where they are.
        Public Sub Sort(flags As SortFlags, c1 As Integer, c2 As Integer)
            EndEdit(True, False)
            Dim sign = If(flags.HasFlag(SortFlags.Descending), -1, 1)
            Dim cmp = Comparer(Of Object()).Create(
                Function(a, b)
                    For c = c1 To c2
                        Dim x = Conv(a(c), Cols(c).DataType), y = Conv(b(c), Cols(c).DataType), k As Integer
                        Try
                            k = Comparer.Default.Compare(x, y)
                        Catch
                            k = String.Compare(CStr(x), CStr(y))
                        End Try
                        If k <> 0 Then Return k * sign
                    Next
                    Return 0
                End Function)
            Dim vals = rws.Skip(1).Select(Function(x) x.V).OrderBy(Function(v) v, cmp).ToList()
            For i = 0 To vals.Count - 1
                rws(i + 1).V = vals(i)
            Next
            Invalidate()
            RaiseEvent AfterSort(Me, New SortColEventArgs)
        End Sub

        Public Sub AutoSizeCols()
            For c = 0 To Cols.Count - 1
                AutoSizeCol(c)
            Next
        End Sub

        Public Sub AutoSizeCol(c As Integer)
            Dim w = TextRenderer.MeasureText(Cols(c).Caption, Font).Width
            For r = 1 To rws.Count - 1
                w = Math.Max(w, TextRenderer.MeasureText(GetDataDisplay(r, c), Font).Width)
            Next
            Cols(c).Width = w + If(Cols(c).DataMap Is Nothing, 8, 24)
            Changed()
        End Sub

        Private Function VisCols() As List(Of Integer)
            Return Enumerable.Range(0, Cols.Count).Where(Function(i) Cols(i).Visible).ToList()
        End Function

        Private Function CellRect(r As Integer, c As Integer) As Rectangle
            Dim x = -If(hs.Visible, hs.Value, 0), h = Rows.DefaultSize
            For Each i In VisCols()
                If i = c Then Return New Rectangle(x, If(r = 0, 0, (r - TopRow + 1) * h), Cols(i).Width, h)
                x += Cols(i).Width
            Next
            Return Rectangle.Empty
        End Function

        ' Lays out the scroll bars for the rows and columns there are, then repaints.
        Friend Sub Changed()
            Dim h = Rows.DefaultSize, clientW = ClientSize.Width, clientH = ClientSize.Height
            Dim tw = VisCols().Sum(Function(i) Cols(i).Width)
            Dim vN = rws.Count * h > clientH, hN = tw > clientW - If(vN, vs.Width, 0)
            If hN AndAlso Not vN Then vN = rws.Count * h > clientH - hs.Height
            Dim dw = clientW - If(vN, vs.Width, 0), dh = clientH - If(hN, hs.Height, 0)
            nvis = Math.Max(1, dh \ h - 1)
            vs.SetBounds(dw, 0, vs.Width, dh)
            hs.SetBounds(0, dh, dw, hs.Height)
            vs.Maximum = Math.Max(1, rws.Count - 1) : vs.Minimum = 1 : vs.LargeChange = nvis
            vs.Value = If(vN, Math.Min(vs.Value, Math.Max(1, vs.Maximum - nvis + 1)), 1)
            hs.Maximum = tw : hs.LargeChange = Math.Max(1, dw)
            hs.Value = If(hN, Math.Min(hs.Value, Math.Max(0, tw - dw)), 0)
            vs.Visible = vN : hs.Visible = hN
            Invalidate()
        End Sub

        Private Sub ScrollMoved()
            EndEdit(True, False)
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim nrm = Styles("Normal"), h = Rows.DefaultSize
            e.Graphics.Clear(nrm.BackColor)
            For r = 0 To rws.Count - 1
                If r > 0 AndAlso r < TopRow Then Continue For
                If r > 0 AndAlso (r - TopRow + 1) * h > Height Then Exit For
                For Each c In VisCols()
                    Dim rc = CellRect(r, c), v = If(r = 0, Nothing, GetData(r, c))
                    Dim st = If(r = 0, Styles("Fixed"), If(r = _row AndAlso c = _col, Styles("Highlight"), If(rws(r).S(c), nrm)))
                    Using b As New SolidBrush(If(st.BackColor.IsEmpty, nrm.BackColor, st.BackColor))
                        e.Graphics.FillRectangle(b, rc)
                    End Using
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                    Dim fl = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or
                        If(Cols(c).TextAlign = TextAlignEnum.CenterCenter, TextFormatFlags.HorizontalCenter,
                           If(TypeOf v Is ValueType AndAlso IsNumeric(v), TextFormatFlags.Right, TextFormatFlags.Left))
                    TextRenderer.DrawText(e.Graphics, If(r = 0, Cols(c).Caption, GetDataDisplay(r, c)), Font, Rectangle.Inflate(rc, -3, 0),
                                          If(st.ForeColor.IsEmpty, nrm.ForeColor, st.ForeColor), fl)
                Next
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If e.Button <> MouseButtons.Left Then Return
            EndEdit(True, False)
            Dim r = If(e.Y < Rows.DefaultSize, 0, TopRow + e.Y \ Rows.DefaultSize - 1)
            If r >= rws.Count Then Return
            For Each c In VisCols()
                If Not CellRect(r, c).Contains(e.Location) Then Continue For
                If r = 0 Then
                    If AllowSorting = AllowSortingEnum.None Then Return
                    Dim fl = If(sortCol = c, SortFlags.Descending, SortFlags.Ascending)
                    sortCol = If(sortCol = c, -1, c)
                    Sort(fl, c, c)
                ElseIf r = _row AndAlso c = _col Then
                    StartEdit(Nothing)
                Else
                    [Select](r, c)
                End If
                Return
            Next
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If vs.Visible Then TopRow -= Math.Sign(e.Delta) * 3
        End Sub

        Protected Overrides Function IsInputKey(k As Keys) As Boolean
            Return k = Keys.Up OrElse k = Keys.Down OrElse k = Keys.Left OrElse k = Keys.Right OrElse
                (k = Keys.Tab AndAlso KeyActionTab = KeyActionEnum.MoveAcross) OrElse MyBase.IsInputKey(k)
        End Function

        ' The KeyDown event comes first; a handler that sets Handled (SuppressKeyPress) stops the move.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _row < 1 Then Return
            Dim v = VisCols(), i = v.IndexOf(_col), r = _row
            Select Case e.KeyCode
                Case Keys.Up : r -= 1
                Case Keys.Down : r += 1
                Case Keys.Left : i -= 1
                Case Keys.Right : i += 1
                Case Keys.Tab
                    i += 1
                    If i >= v.Count Then r += 1 : i = 0
                Case Keys.F2 : StartEdit(Nothing) : Return
                Case Else : Return
            End Select
            If r >= 1 AndAlso r < rws.Count AndAlso i >= 0 AndAlso i < v.Count Then [Select](r, v(i))
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Not e.Handled AndAlso Not Char.IsControl(e.KeyChar) Then StartEdit(e.KeyChar.ToString())
        End Sub

        ' Opens the editor on the current cell (a list of the map's texts for a DataMap column) unless
        ' BeforeEdit cancels.
        Private Sub StartEdit(typed As String)
            If Not AllowEditing OrElse edR >= 0 OrElse _row < 1 OrElse _row >= rws.Count Then Return
            Dim a As New RowColEventArgs(_row, _col)
            RaiseEvent BeforeEdit(Me, a)
            If a.Cancel Then Return
            edR = _row : edC = _col
            Dim map = Cols(edC).DataMap, ed As Control = tb
            If map IsNot Nothing Then
                ed = cb
                cb.Items.Clear() : mapKeys.Clear()
                For Each de As DictionaryEntry In map
                    mapKeys.Add(de.Key) : cb.Items.Add(de.Value)
                Next
                cb.SelectedIndex = mapKeys.IndexOf(GetData(edR, edC))
            Else
                tb.Text = If(typed, CStr(If(GetData(edR, edC), "")))
            End If
            ed.Font = Font
            ed.Bounds = CellRect(edR, edC)
            ed.Visible = True
            ed.Focus()
            If ed Is tb Then tb.Select(tb.TextLength, 0) Else cb.DroppedDown = True
        End Sub

        ' Stores the edited text in the cell's type (a map key for a DataMap column), then raises
        ' AfterEdit. A text that does not convert leaves the cell as it was.
        Private Sub EndEdit(commit As Boolean, refocus As Boolean)
            If edR < 0 Then Return
            Dim r = edR, c = edC, t = CellType(r, c), v As Object = Nothing
            edR = -1
            If commit Then
                Try
                    If cb.Visible Then
                        commit = cb.SelectedIndex >= 0
                        If commit Then v = mapKeys(cb.SelectedIndex)
                    ElseIf tb.Text = "" Then
                        v = If(t Is Nothing OrElse t Is GetType(String), "", Nothing)
                    Else
                        v = If(t Is Nothing, tb.Text, CTypeDynamic(tb.Text, t))
                    End If
                Catch
                    commit = False
                End Try
            End If
            If refocus Then Focus()
            tb.Visible = False : cb.Visible = False
            If commit Then
                SetData(r, c, v)
                RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
            End If
        End Sub

        ' Enter ends the edit, Escape drops it, Tab ends it and moves on as a Tab on the grid does.
        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyData <> Keys.Enter AndAlso e.KeyData <> Keys.Escape AndAlso e.KeyData <> Keys.Tab Then Return
            e.SuppressKeyPress = True
            EndEdit(e.KeyData <> Keys.Escape, True)
            If e.KeyData = Keys.Tab Then OnKeyDown(New KeyEventArgs(Keys.Tab))
        End Sub

    End Class

End Namespace
