' Stand-in for the Janus controls, written for this project: a small replacement on standard WinForms controls, not the vendor's code.
Imports System.Collections.ObjectModel

Namespace Janus.Windows.GridEX

    Public Enum InheritableBoolean
        [False] = 2 ' 0 (unnamed) = default (editable)
    End Enum
    Public Enum FilterMode
        Automatic = 1
    End Enum
    Public Enum VisualStyle
        Objects = 1
    End Enum
    Public Enum GridEXBuiltInText
        GroupByBoxInfo = 1
    End Enum
    Public Enum EditType
        CheckBox = 1 ' 0 (unnamed) = text box
    End Enum

    Public Class GridEXVisualStyleAreas
        Public Property CheckBoxStyle As VisualStyle
    End Class

    ''' <summary>A column: bound (Prop, from RetrieveStructure) or unbound; an unbound check box is the row selector.
    ''' Caption, Width and AllowSize are read when the grid creates its DataGridView column (on Add or a move).</summary>
    Public Class GridEXColumn
        Friend Col As DataGridViewColumn, Prop As PropertyDescriptor, Grid As GridEX
        Public Property Key As String
        Public Property Caption As String
        Public Property Width As Integer = 100
        Public Property AllowSize As Boolean = True
        Public Property UseHeaderSelector As Boolean
        Public Property ActAsSelector As Boolean
        Public Property DataTypeCode As TypeCode
        Public Property EditType As EditType

        Friend ReadOnly Property IsSelector As Boolean
            Get
                Return Prop Is Nothing AndAlso (ActAsSelector OrElse EditType = EditType.CheckBox)
            End Get
        End Property
        Friend Function ValueOf(item As Object, checked As Boolean) As Object
            Return If(IsSelector, checked, If(Prop Is Nothing, Nothing, Prop.GetValue(item)))
        End Function

        ''' <summary>Display position (setting it rebuilds the grid's columns in the new order).</summary>
        Public Property Position As Integer
            Get
                Return If(Grid Is Nothing, -1, Grid.Order.IndexOf(Me))
            End Get
            Set(value As Integer)
                If Grid IsNot Nothing Then Grid.MoveColumn(Me, value)
            End Set
        End Property
    End Class

    Public Class GridEXColumnCollection
        Inherits KeyedCollection(Of String, GridEXColumn)
        Private ReadOnly mGrid As GridEX

        Friend Sub New(grid As GridEX)
            mGrid = grid
        End Sub
        Protected Overrides Function GetKeyForItem(item As GridEXColumn) As String
            Return item.Key
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As GridEXColumn)
            SyncLock mGrid.Lock
                MyBase.InsertItem(index, item)
            End SyncLock
            mGrid.Attach(item)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Me(index)
            SyncLock mGrid.Lock
                MyBase.RemoveItem(index)
            End SyncLock
            mGrid.Detach(item)
        End Sub
        Protected Overrides Sub ClearItems()
            While Count > 0
                RemoveItem(Count - 1)
            End While
        End Sub
    End Class

    Public Class GridEXTable
        Public ReadOnly Property Columns As GridEXColumnCollection
        Friend Sub New(grid As GridEX)
            Columns = New GridEXColumnCollection(grid)
        End Sub
    End Class

    Public Class GridEXCell
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Text As String
        Friend Sub New(value As Object)
            Me.Value = value
            Text = If(value Is Nothing, "", Convert.ToString(value))
        End Sub
    End Class

    ''' <summary>A snapshot of one bound item and its tick, taken by GetRows (safe on any thread).</summary>
    Public Class GridEXRow
        Private ReadOnly mCols As GridEXColumn(), mItem As Object, mChecked As Boolean
        Friend Sub New(cols As GridEXColumn(), item As Object, checked As Boolean)
            mCols = cols : mItem = item : mChecked = checked
        End Sub
        Public ReadOnly Property Cells(key As String) As GridEXCell
            Get
                For Each c In mCols
                    If c.Key = key Then Return New GridEXCell(c.ValueOf(mItem, mChecked))
                Next
                Throw New ArgumentException("The grid has no column '" & key & "'.")
            End Get
        End Property
    End Class

    ''' <summary>The DataGridView inside GridEX. Mono's FirstDisplayedScrollingRowIndex only stores a number,
    ''' so the first shown row is worked out from the pixel offset and set through the scroll bar.</summary>
    Friend Class InnerGrid
        Inherits DataGridView

        Friend Property TopRow As Integer
            Get
                Dim y = 0
                For Each r As DataGridViewRow In Rows
                    If r.Visible Then y += r.Height
                    If y > VerticalScrollingOffset Then Return Math.Max(0, Math.Min(r.Index, Rows.Count - DisplayedRowCount(False)))
                Next
                Return 0
            End Get
            Set(value As Integer)
                If Rows.Count = 0 Then Return
                value = Math.Max(0, Math.Min(value, Rows.Count - 1))
                Try
                    FirstDisplayedScrollingRowIndex = value
                Catch ex As InvalidOperationException ' not laid out yet
                End Try
                If TopRow = value OrElse Not VerticalScrollBar.Visible Then Return
                Dim y = Rows.Cast(Of DataGridViewRow)().Take(value).Where(Function(r) r.Visible).Sum(Function(r) r.Height)
                VerticalScrollBar.Value = Math.Max(VerticalScrollBar.Minimum, Math.Min(y, VerticalScrollBar.Maximum))
                OnResize(EventArgs.Empty) ' Mono re-reads the scroll bar here and raises Scroll
            End Set
        End Property
    End Class

    ''' <summary>A grid on a DataGridView: one row per item of the bound list, filled by value (binding again reloads).</summary>
    Public Class GridEX
        Inherits UserControl
        Implements ISupportInitialize
        Friend ReadOnly Lock As New Object, Order As New List(Of GridEXColumn)
        Private ReadOnly mDgv As New InnerGrid With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .BackgroundColor = SystemColors.Window, .VirtualMode = True}
        Private ReadOnly mTable As GridEXTable
        Private ReadOnly mTexts As New Dictionary(Of GridEXBuiltInText, String)
        Private ReadOnly mChecked As New List(Of Boolean)
        Private mItems As Object() = {}, mSource As Object, mMember As String, mAllChecked As Boolean, mQuiet As Integer

        Public Shadows Event Scroll As EventHandler
        Public Property AllowEdit As InheritableBoolean
        Public Property FilterMode As FilterMode
        Public Property ScrollBarWidth As Integer
        Public ReadOnly Property VisualStyleAreas As New GridEXVisualStyleAreas
        Public ReadOnly Property Tables As ReadOnlyCollection(Of GridEXTable)

        Public Sub New()
            mTable = New GridEXTable(Me)
            Tables = New ReadOnlyCollection(Of GridEXTable)({mTable})
            Controls.Add(mDgv)
            AddHandler mDgv.Scroll, Sub(s, e) If mQuiet = 0 Then RaiseEvent Scroll(Me, EventArgs.Empty)
            AddHandler mDgv.CellMouseClick, AddressOf CellClick
            AddHandler mDgv.CellMouseDoubleClick, AddressOf CellClick ' the second click of a quick pair
            AddHandler mDgv.CellValueNeeded, AddressOf CellValueNeeded
            AddHandler mDgv.CellValuePushed, AddressOf CellValuePushed
            AddHandler mDgv.CellPainting, AddressOf CellPainting
            AddHandler mDgv.ColumnHeaderMouseClick, AddressOf HeaderClick
            AddHandler mDgv.ColumnHeaderMouseDoubleClick, AddressOf HeaderClick
        End Sub
        Public Property BuiltInTexts(kind As GridEXBuiltInText) As String
            Get
                Return If(mTexts.ContainsKey(kind), mTexts(kind), Nothing)
            End Get
            Set(value As String)
                mTexts(kind) = value
            End Set
        End Property

        ''' <summary>First displayed row; setting it clamps and never throws.</summary>
        Public Property VerticalScrollPosition As Integer
            Get
                Return mDgv.TopRow
            End Get
            Set(value As Integer)
                mDgv.TopRow = value
            End Set
        End Property

        ''' <summary>Binds (or re-binds) a list; the same list bound again reloads its rows and keeps the ticks.</summary>
        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            Dim list = TryCast(ListBindingHelper.GetList(dataSource, dataMember), IEnumerable)
            Dim items = If(list Is Nothing, New Object() {}, list.Cast(Of Object)().ToArray())
            SyncLock Lock
                If dataSource IsNot mSource OrElse dataMember <> mMember Then mChecked.Clear() : mAllChecked = False
                mSource = dataSource : mMember = dataMember : mItems = items
                If mChecked.Count > items.Length Then mChecked.RemoveRange(items.Length, mChecked.Count - items.Length)
                mChecked.AddRange(Enumerable.Repeat(False, items.Length - mChecked.Count))
            End SyncLock
            FillRows()
        End Sub

        ''' <summary>Rebuilds the columns: one per public property of the bound items.</summary>
        Public Sub RetrieveStructure()
            Quietly(Sub()
                        mTable.Columns.Clear()
                        If mSource Is Nothing Then Return
                        For Each p As PropertyDescriptor In ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(mSource, mMember))
                            mTable.Columns.Add(New GridEXColumn With {.Key = p.Name, .Caption = p.DisplayName, .Prop = p})
                        Next
                    End Sub)
        End Sub
        Public Sub AutoSizeColumns()
            For Each c In Order
                If c.AllowSize Then mDgv.AutoResizeColumn(c.Col.Index, DataGridViewAutoSizeColumnMode.AllCells)
            Next
        End Sub
        Public Function GetRows() As GridEXRow()
            SyncLock Lock
                Dim cols = mTable.Columns.ToArray()
                Return mItems.Select(Function(item, i) New GridEXRow(cols, item, mChecked(i))).ToArray()
            End SyncLock
        End Function
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
        Friend Sub Attach(c As GridEXColumn)
            c.Grid = Me
            Order.Add(c)
            AddColumn(c)
            FillRows()
        End Sub
        Friend Sub Detach(c As GridEXColumn)
            c.Width = c.Col.Width
            mDgv.Columns.Remove(c.Col)
            Order.Remove(c)
            c.Col = Nothing : c.Grid = Nothing
            If mDgv.Columns.Count = 0 Then mDgv.Rows.Clear()
        End Sub

        ''' <summary>Moves a column by re-creating all DataGridView columns in order (Mono's DisplayIndex is unreliable).</summary>
        Friend Sub MoveColumn(c As GridEXColumn, position As Integer)
            Order.Remove(c)
            Order.Insert(Math.Max(0, Math.Min(position, Order.Count)), c)
            Quietly(Sub()
                        mDgv.Columns.Clear()
                        For Each x In Order
                            x.Width = x.Col.Width
                            AddColumn(x)
                        Next
                        FillRows()
                    End Sub)
        End Sub

        ''' <summary>Rebuilds without raising Scroll, and without the DataGridView jumping to its current cell.</summary>
        Private Sub Quietly(work As Action)
            mQuiet += 1
            Try
                mDgv.CurrentCell = Nothing
                work()
            Finally
                mQuiet -= 1
            End Try
        End Sub
        Private Sub AddColumn(c As GridEXColumn)
            c.Col = If(c.IsSelector OrElse c.EditType = EditType.CheckBox, CType(New DataGridViewCheckBoxColumn(), DataGridViewColumn), New DataGridViewTextBoxColumn())
            c.Col.Tag = c
            c.Col.ReadOnly = c.IsSelector OrElse (AllowEdit = InheritableBoolean.False OrElse c.Prop Is Nothing OrElse c.Prop.IsReadOnly)
            If c.Prop IsNot Nothing Then c.Col.ValueType = c.Prop.PropertyType
            c.Col.Name = c.Key
            c.Col.HeaderText = If(c.IsSelector AndAlso c.UseHeaderSelector, "", c.Caption)
            c.Col.Width = c.Width
            c.Col.Resizable = If(c.AllowSize, DataGridViewTriState.True, DataGridViewTriState.False)
            c.Col.SortMode = DataGridViewColumnSortMode.NotSortable ' rows follow the list order
            mDgv.Columns.Add(c.Col)
        End Sub
        Private Sub FillRows() ' virtual mode: the cells read the items through CellValueNeeded
            Quietly(Sub() mDgv.RowCount = If(mDgv.Columns.Count = 0, 0, mItems.Length))
            mDgv.Invalidate()
        End Sub
        Private Function Column(e As DataGridViewCellValueEventArgs) As GridEXColumn
            Return If(e.RowIndex < mItems.Length, TryCast(mDgv.Columns(e.ColumnIndex).Tag, GridEXColumn), Nothing)
        End Function
        Private Sub CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim c = Column(e)
            If c IsNot Nothing Then e.Value = c.ValueOf(mItems(e.RowIndex), mChecked(e.RowIndex))
        End Sub
        Private Sub CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim c = Column(e)
            If c Is Nothing Then Return
            If c.IsSelector Then
                SyncLock Lock
                    mChecked(e.RowIndex) = CBool(If(e.Value, False))
                End SyncLock
                mDgv.InvalidateCell(e.ColumnIndex, e.RowIndex)
            ElseIf c.Prop IsNot Nothing AndAlso Not c.Prop.IsReadOnly Then
                c.Prop.SetValue(mItems(e.RowIndex), e.Value)
            End If
        End Sub

        Private Function SelectorAt(columnIndex As Integer) As GridEXColumn
            Dim c = If(columnIndex < 0, Nothing, TryCast(mDgv.Columns(columnIndex).Tag, GridEXColumn))
            Return If(c IsNot Nothing AndAlso c.IsSelector, c, Nothing)
        End Function
        Private Sub CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim c = SelectorAt(e.ColumnIndex), b = e.CellBounds
            If e.RowIndex <> -1 OrElse c Is Nothing OrElse Not c.UseHeaderSelector Then Return
            e.PaintBackground(b, False)
            ControlPaint.DrawCheckBox(e.Graphics, b.X + (b.Width - 13) \ 2, b.Y + (b.Height - 13) \ 2, 13, 13,
                                      If(mAllChecked, ButtonState.Checked, ButtonState.Normal))
            e.Handled = True
        End Sub

        ''' <summary>The selector column is read-only in the DataGridView (under Mono its check-box editing loses
        ''' every other click), so a click on a cell toggles the tick here, whatever AllowEdit says.</summary>
        Private Sub CellClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.RowIndex < 0 OrElse e.Button <> MouseButtons.Left OrElse SelectorAt(e.ColumnIndex) Is Nothing Then Return
            Dim cell = mDgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
            cell.Value = Not CBool(If(cell.Value, False))
        End Sub

        ''' <summary>A click on the selector's header ticks or unticks every row.</summary>
        Private Sub HeaderClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            Dim c = SelectorAt(e.ColumnIndex)
            If c Is Nothing OrElse Not c.UseHeaderSelector Then Return
            SyncLock Lock
                mAllChecked = Not mAllChecked
                For i = 0 To mChecked.Count - 1
                    mChecked(i) = mAllChecked
                Next
            End SyncLock
            mDgv.Invalidate()
        End Sub
    End Class

End Namespace
