' Stand-in for ComponentOne's C1.Win.C1TrueDBGrid: the editable grid C1TrueDBGrid, bound to a
' DataTable, and the pick-list C1TrueDBDropdown that a grid column opens. The grid is drawn and
' edited here (keyboard and mouse) and raises the grid events in the order a user causes them.
' Only the members that SellaTec calls are here; the designer-only ones are plain values.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Linq

Namespace C1.Win.C1TrueDBGrid

    Public Enum RowSizingEnum
        None
        AllRows
        IndividualRows
    End Enum

    Public Enum LineStyleEnum
        None
        [Single]
    End Enum

    Public Enum FlatModeEnum
        Standard
        Flat
    End Enum

    Public Enum AlignHorzEnum
        General
        Near
        Center
        Far
    End Enum

    Public Enum AlignVertEnum
        Top
        Center
        Bottom
    End Enum

    Public Enum TabActionEnum
        ControlNavigation
        ColumnNavigation
    End Enum

    Public Enum DirectionAfterEnterEnum
        MoveNone
        MoveRight
    End Enum

    Public Class Style
        Public Property HorizontalAlignment As AlignHorzEnum
        Public Property VerticalAlignment As AlignVertEnum
    End Class

    Public Class GridLines
        Public Property Color As Color
        Public Property Style As LineStyleEnum
    End Class

    Public Class PrintInfo
        Public Enum MeasurementDeviceEnum
            Screen
            Printer
        End Enum
        Public Property MeasurementDevice As MeasurementDeviceEnum
        Public Property MeasurementPrinterName As String
        Public Property PageSettings As Printing.PageSettings
    End Class

    Public Class PrintPreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double
    End Class

    Public Class ScrollBarInfo
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>A bound column: its caption, the current row's cell, its footer and pick-list.</summary>
    Public Class C1DataColumn
        Friend ReadOnly Owner As Object
        Friend ReadOnly Index As Integer
        Public Property Caption As String
        Public Property FooterText As String = ""
        Public Property DropDown As C1TrueDBDropdown
        Public Property NumberFormat As String

        Friend Sub New(ByVal owner As Object, ByVal index As Integer, ByVal caption As String)
            Me.Owner = owner
            Me.Index = index
            Me.Caption = caption
        End Sub

        Public Property Text As String
            Get
                If TypeOf Owner Is C1TrueDBGrid Then Return DirectCast(Owner, C1TrueDBGrid).CellText(Index)
                Return DirectCast(Owner, C1TrueDBDropdown).List.CellText(DirectCast(Owner, C1TrueDBDropdown).List.Current, Index)
            End Get
            Set(ByVal value As String)
                DirectCast(Owner, C1TrueDBGrid).SetCell(Index, value)
            End Set
        End Property

        Public Property Value As Object
            Get
                Return DirectCast(Owner, C1TrueDBGrid).CellValue(Index)
            End Get
            Set(ByVal value As Object)
                DirectCast(Owner, C1TrueDBGrid).SetCell(Index, value)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    Public Class C1DisplayColumn
        Public ReadOnly Property DataColumn As C1DataColumn
        Public Property Width As Integer = 80
        Public Property Visible As Boolean = True
        Public Property Locked As Boolean
        Public Property AllowFocus As Boolean = True
        Public Property AutoDropDown As Boolean
        Public Property AutoComplete As Boolean

        Friend Sub New(ByVal column As C1DataColumn)
            DataColumn = column
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return DataColumn.Caption
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return DataColumn.Caption
        End Function
    End Class

    ''' <summary>Columns by index, or by caption in any case.</summary>
    Public Class C1DataColumnCollection
        Friend ReadOnly List As New List(Of C1DataColumn)

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataColumn
            Get
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal caption As String) As C1DataColumn
            Get
                Return List(IndexOf(caption))
            End Get
        End Property

        Friend Function IndexOf(ByVal caption As String) As Integer
            For i As Integer = 0 To List.Count - 1
                If String.Equals(List(i).Caption, caption, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New ArgumentException("No column """ & caption & """")
        End Function
    End Class

    Public Class C1DisplayColumnCollection
        Friend ReadOnly List As New List(Of C1DisplayColumn)
        Private ReadOnly mColumns As C1DataColumnCollection

        Friend Sub New(ByVal columns As C1DataColumnCollection)
            mColumns = columns
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DisplayColumn
            Get
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal caption As String) As C1DisplayColumn
            Get
                Return List(mColumns.IndexOf(caption))
            End Get
        End Property
    End Class

    Public Class Split
        Public Property Caption As String = ""
        Public ReadOnly Property CaptionStyle As New Style
        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection

        Friend Sub New(ByVal columns As C1DisplayColumnCollection)
            DisplayColumns = columns
        End Sub
    End Class

    Public Class CancelEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class ColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As C1DisplayColumn
        Public Sub New(ByVal column As C1DisplayColumn)
            Me.Column = column
        End Sub
    End Class

    Public Class BeforeColEditEventArgs
        Inherits ColEventArgs
        Public Property Cancel As Boolean
        Public Sub New(ByVal column As C1DisplayColumn)
            MyBase.New(column)
        End Sub
    End Class

    Public Class BeforeColUpdateEventArgs
        Inherits ColEventArgs
        Public Property Cancel As Boolean
        Public ReadOnly Property OldValue As Object
        Public Sub New(ByVal column As C1DisplayColumn, ByVal oldValue As Object)
            MyBase.New(column)
            Me.OldValue = oldValue
        End Sub
    End Class

    Public Class RowColChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property LastRow As Integer
        Public Sub New(ByVal lastRow As Integer)
            Me.LastRow = lastRow
        End Sub
    End Class

    ''' <summary>
    ''' A pick-list for a grid column: the rows of a DataTable, shown under the cell being edited.
    ''' Its current row is the one picked, or the one whose first column holds the Text set into it.
    ''' </summary>
    Public Class C1TrueDBDropdown
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly List As New ListPopup
        Private ReadOnly mColumns As New C1DataColumnCollection
        Private ReadOnly mDisplay As New C1DisplayColumnCollection(mColumns)

        Public Event DropDownClose(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            List.Dock = DockStyle.Fill
            Controls.Add(List)
        End Sub

        ''' <summary>
        ''' These styling and layout properties are only stored; nothing here passes them to the
        ''' list, so it draws the same whatever they hold, unlike the library dropdown.
        ''' </summary>
        Public Property AllowColMove As Boolean
        Public Property AllowColSelect As Boolean
        Public Property AllowRowSizing As RowSizingEnum
        Public Property AlternatingRows As Boolean
        Public Property CaptionStyle As Style
        Public Property ColumnCaptionHeight As Integer
        Public Property ColumnFooterHeight As Integer
        Public Property ColumnSelectorStyle As Style
        Public Property EvenRowStyle As Style
        Public Property FetchRowStyles As Boolean
        Public Property FooterStyle As Style
        Public Property HeadingStyle As Style
        Public Property HighLightRowStyle As Style
        Public ReadOnly Property Images As New List(Of Image)
        Public Property OddRowStyle As Style
        Public Property PropBag As String
        Public Property RecordSelectorStyle As Style
        Public ReadOnly Property RowDivider As New GridLines
        Public Property RowSelectorStyle As Style
        Public Property RowSubDividerColor As Color
        Public Property ScrollTips As Boolean
        Public Property Style As Style
        Public Property UseCompatibleTextRendering As Boolean

        Public Property DataSource As Object
            Get
                Return List.Table
            End Get
            Set(ByVal value As Object)
                ' A source that is not a DataTable leaves the dropdown with no table and no
                ' columns, whereas the library binds DataViews, DataSets and other list sources.
                List.Table = TryCast(value, DataTable)
                List.Current = -1
                mColumns.List.Clear()
                mDisplay.List.Clear()
                If List.Table Is Nothing Then Return
                For Each c As DataColumn In List.Table.Columns
                    Dim dc As New C1DataColumn(Me, mColumns.List.Count, c.ColumnName)
                    mColumns.List.Add(dc)
                    mDisplay.List.Add(New C1DisplayColumn(dc) With {.Width = 100})
                Next
            End Set
        End Property

        Public ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection
            Get
                Return mDisplay
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetCurrentSelIndex() As Integer
            Return List.Current
        End Function

        ''' <summary>The current row's first column; setting it makes current the row that holds it.</summary>
        Public Overrides Property Text As String
            Get
                Return List.CellText(List.Current, 0)
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Dim r As Integer = List.Find(value, True)
                If r >= 0 Then List.Current = r
            End Set
        End Property

        Friend Sub Open(ByVal grid As Control, ByVal cell As Rectangle, ByVal text As String)
            List.Widths.Clear()
            For Each c As C1DisplayColumn In mDisplay.List
                List.Widths.Add(If(c.Visible, c.Width, 0))
            Next
            List.Current = List.Find(text, True)
            Dim host As Control = grid.FindForm()
            If host Is Nothing Then Return
            If Parent IsNot host Then Parent = host
            Dim p As Point = host.PointToClient(grid.PointToScreen(New Point(cell.Left, cell.Bottom)))
            Bounds = New Rectangle(p.X, p.Y, Math.Max(Width, 60), Math.Max(40, Math.Min(If(Height < 40, 200, Height), Math.Max(1, RowCount) * 17 + 2)))
            Visible = True
            BringToFront()
        End Sub

        Friend Sub Shut(ByVal picked As Boolean)
            Visible = False
            If picked Then RaiseEvent DropDownClose(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' An editable grid bound to a DataTable, with an add-new row under the last row and a footer
    ''' line. The user moves with the mouse, Tab, Enter and the arrow keys, types into a cell (F2
    ''' edits it, Backspace clears it, F4 opens its pick-list, Escape undoes the cell edit, then the
    ''' row's unwritten changes) and deletes a row with Delete.
    ''' </summary>
    Public Class C1TrueDBGrid
        Inherits Control
        Implements ISupportInitialize

        Private Const RowHeight As Integer = 18
        Private ReadOnly mColumns As New C1DataColumnCollection
        Private ReadOnly mDisplay As New C1DisplayColumnCollection(mColumns)
        Private ReadOnly mSplit As New Split(mDisplay)
        Private mTable As DataTable
        Private mRow, mCol, mTopRow, mLeftCol As Integer
        Private mPending As DataRow
        Private mRowOld As Object()
        Private mDirty, mEditing, mBusy As Boolean
        Private mEditText As String = ""
        Private mEditOld As Object
        Private mOpenDropDown As C1TrueDBDropdown

        Public Event BeforeColEdit(ByVal sender As Object, ByVal e As BeforeColEditEventArgs)
        Public Event BeforeColUpdate(ByVal sender As Object, ByVal e As BeforeColUpdateEventArgs)
        Public Event AfterColUpdate(ByVal sender As Object, ByVal e As ColEventArgs)
        Public Event AfterColEdit(ByVal sender As Object, ByVal e As ColEventArgs)
        Public Event BeforeUpdate(ByVal sender As Object, ByVal e As CancelEventArgs)
        Public Event AfterUpdate(ByVal sender As Object, ByVal e As EventArgs)
        Public Event BeforeDelete(ByVal sender As Object, ByVal e As CancelEventArgs)
        Public Event OnAddNew(ByVal sender As Object, ByVal e As EventArgs)
        Public Event RowColChange(ByVal sender As Object, ByVal e As RowColChangeEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.Selectable Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        ''' <summary>
        ''' AllowColMove, AlternatingRows, BorderStyle, FlatStyle, GroupByCaption, the print
        ''' settings and AllowArrows are only stored; nothing here reads them. Columns cannot be
        ''' dragged, rows are not striped, nothing prints, and the arrow keys move the cell whatever
        ''' AllowArrows holds. In the library grid these properties do take effect.
        ''' </summary>
        Public Property AllowColMove As Boolean
        Public Property AllowAddNew As Boolean
        Public Property AllowDelete As Boolean
        Public Property AllowUpdate As Boolean = True
        Public Property AllowArrows As Boolean = True
        Public Property AlternatingRows As Boolean
        Public Property BorderStyle As BorderStyle
        Public Property ColumnFooters As Boolean
        Public Property FlatStyle As FlatModeEnum
        Public Property GroupByCaption As String
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property PreviewInfo As New PrintPreviewInfo
        Public ReadOnly Property PrintInfo As New PrintInfo
        Public Property PropBag As String
        Public Property UseCompatibleTextRendering As Boolean
        Public Property WrapCellPointer As Boolean
        ''' <summary>
        ''' Both are only stored: the grid draws no scroll bars and scrolls only when the current
        ''' cell moves out of view, whereas the library grid shows scroll bars and lets the user
        ''' move them.
        ''' </summary>
        Public ReadOnly Property HScrollBar As New ScrollBarInfo
        Public ReadOnly Property VScrollBar As New ScrollBarInfo
        Public Property TabAction As TabActionEnum
        Public Property DirectionAfterEnter As DirectionAfterEnterEnum

        Public Property DataSource As Object
            Get
                Return mTable
            End Get
            Set(ByVal value As Object)
                CloseDropDown(False)
                ' Any source other than a DataTable leaves mTable empty and keeps the previous
                ' columns, so the grid shows no rows. The library grid binds DataViews, DataSets
                ' and other list sources.
                mTable = TryCast(value, DataTable)
                mRow = 0 : mCol = 0 : mTopRow = 0 : mLeftCol = 0
                mPending = Nothing : mDirty = False : mEditing = False
                If mTable IsNot Nothing Then
                    mColumns.List.Clear()
                    mDisplay.List.Clear()
                    For Each c As DataColumn In mTable.Columns
                        Dim dc As New C1DataColumn(Me, mColumns.List.Count, c.ColumnName)
                        mColumns.List.Add(dc)
                        mDisplay.List.Add(New C1DisplayColumn(dc))
                    Next
                End If
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        ''' <summary>
        ''' The index is ignored and every call returns the one split, whereas the library grid
        ''' keeps a collection of separate splits.
        ''' </summary>
        Public ReadOnly Property Splits(ByVal index As Integer) As Split
            Get
                Return mSplit
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                If mTable Is Nothing Then Return 0
                Return mTable.DefaultView.Count
            End Get
        End Property

        ''' <summary>The current row; RowCount is the add-new row.</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, mCol)
            End Set
        End Property

        Public ReadOnly Property Bookmark As Integer
            Get
                Return mRow
            End Get
        End Property

        Public Sub MoveLast()
            MoveTo(RowCount - 1, mCol)
        End Sub

        ''' <summary>The value of a row's cell under the caption.</summary>
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal caption As String) As Object
            Get
                Dim c As Integer = mColumns.IndexOf(caption)
                If row < RowCount Then Return mTable.DefaultView(row).Row(c)
                If mPending IsNot Nothing Then Return mPending(c)
                Return DBNull.Value
            End Get
        End Property

        Private ReadOnly Property MaxRow As Integer
            Get
                Return If(AllowAddNew, RowCount, Math.Max(0, RowCount - 1))
            End Get
        End Property

        Friend Function CellValue(ByVal col As Integer) As Object
            If mTable Is Nothing Then Return DBNull.Value
            If mRow < RowCount Then Return mTable.DefaultView(mRow).Row(col)
            If mPending IsNot Nothing Then Return mPending(col)
            Return DBNull.Value
        End Function

        ''' <summary>The display text: the edit text, or the value in the column's NumberFormat.</summary>
        Friend Function CellText(ByVal col As Integer) As String
            If mEditing AndAlso col = mCol Then Return mEditText
            Return Formatted(CellValue(col), col)
        End Function

        Private Function Formatted(ByVal v As Object, ByVal col As Integer) As String
            Dim format As String = mColumns(col).NumberFormat
            ' NumberFormat applies only to Decimal, Double and Integer values, read as a .NET
            ' format string. Dates, Long, Single and all other types show through
            ' Convert.ToString, whereas the library also applies NumberFormat to dates.
            If Not String.IsNullOrEmpty(format) AndAlso (TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Integer) Then
                Return DirectCast(v, IFormattable).ToString(format, CultureInfo.CurrentCulture)
            End If
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        Friend Sub SetCell(ByVal col As Integer, ByVal value As Object)
            If mTable Is Nothing Then Return
            If mEditing AndAlso col = mCol Then
                mEditText = Convert.ToString(value, CultureInfo.CurrentCulture)
            Else
                Dim v As Object = DBNull.Value
                If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso Not (TypeOf value Is String AndAlso CStr(value).Length = 0) Then
                    Try
                        v = Convert.ChangeType(value, mTable.Columns(col).DataType, CultureInfo.CurrentCulture)
                    Catch ex As Exception
                        v = DBNull.Value
                    End Try
                End If
                If mRow < RowCount Then
                    If Not mDirty Then mRowOld = mTable.DefaultView(mRow).Row.ItemArray
                    mTable.DefaultView(mRow).Row(col) = v
                Else
                    If mPending Is Nothing Then mPending = mTable.NewRow()
                    mPending(col) = v
                End If
                mDirty = True
            End If
            Invalidate()
        End Sub

        Private Shadows Function CanFocus(ByVal col As Integer) As Boolean
            Return col >= 0 AndAlso col < mDisplay.List.Count AndAlso mDisplay(col).Visible AndAlso mDisplay(col).AllowFocus
        End Function

        ' ---- editing ----

        Private Function BeginEdit(ByVal text As String) As Boolean
            If mEditing Then Return True
            If mTable Is Nothing OrElse Not CanFocus(mCol) OrElse mDisplay(mCol).Locked OrElse Not AllowUpdate Then Return False
            If mRow >= RowCount Then
                If Not AllowAddNew Then Return False
                If mPending Is Nothing Then
                    mPending = mTable.NewRow()
                    mDirty = True
                    RaiseEvent OnAddNew(Me, EventArgs.Empty)
                End If
            End If
            Dim e As New BeforeColEditEventArgs(mDisplay(mCol))
            RaiseEvent BeforeColEdit(Me, e)
            If e.Cancel Then Return False
            mEditOld = CellValue(mCol)
            mEditText = If(text, Convert.ToString(mEditOld, CultureInfo.CurrentCulture))
            mEditing = True
            If mColumns(mCol).DropDown IsNot Nothing AndAlso mDisplay(mCol).AutoDropDown Then OpenDropDown()
            Invalidate()
            Return True
        End Function

        ''' <summary>Ends the cell edit; False when BeforeColUpdate cancelled it.</summary>
        Private Function EndEdit() As Boolean
            If Not mEditing Then Return True
            CloseDropDown(mOpenDropDown IsNot Nothing AndAlso mOpenDropDown.List.Current >= 0)
            Dim col As C1DisplayColumn = mDisplay(mCol)
            If mEditText = Convert.ToString(mEditOld, CultureInfo.CurrentCulture) Then
                mEditing = False
                RaiseEvent AfterColEdit(Me, New ColEventArgs(col))
                Invalidate()
                Return True
            End If
            Dim e As New BeforeColUpdateEventArgs(col, mEditOld)
            RaiseEvent BeforeColUpdate(Me, e)
            mEditing = False
            If e.Cancel Then
                SetCell(mCol, mEditOld)
                Return False
            End If
            SetCell(mCol, mEditText)
            RaiseEvent AfterColUpdate(Me, New ColEventArgs(col))
            RaiseEvent AfterColEdit(Me, New ColEventArgs(col))
            Return True
        End Function

        Private Sub CancelEdit()
            CloseDropDown(False)
            mEditing = False
            Invalidate()
        End Sub

        ''' <summary>Undoes the current row's unwritten changes; an add-new row is dropped.</summary>
        Private Sub UndoRow()
            If Not mDirty Then Return
            If mPending IsNot Nothing Then
                mPending = Nothing
            ElseIf mRowOld IsNot Nothing Then
                mTable.DefaultView(mRow).Row.ItemArray = mRowOld
            End If
            mDirty = False
            Invalidate()
        End Sub

        Private Sub OpenDropDown()
            mOpenDropDown = mColumns(mCol).DropDown
            mOpenDropDown.Open(Me, CellBounds(mRow, mCol), mEditText)
            RemoveHandler mOpenDropDown.List.Picked, AddressOf DropDownPicked
            AddHandler mOpenDropDown.List.Picked, AddressOf DropDownPicked
        End Sub

        ''' <summary>Closes the open pick-list; a pick puts its first column in the cell.</summary>
        Private Sub CloseDropDown(ByVal picked As Boolean)
            If mOpenDropDown Is Nothing Then Return
            Dim dd As C1TrueDBDropdown = mOpenDropDown
            mOpenDropDown = Nothing
            RemoveHandler dd.List.Picked, AddressOf DropDownPicked
            If picked Then mEditText = dd.List.CellText(dd.List.Current, 0)
            dd.Shut(picked)
            Invalidate()
        End Sub

        Private Sub DropDownPicked(ByVal index As Integer)
            CloseDropDown(True)
            Focus()
        End Sub

        ' ---- moving ----

        ''' <summary>
        ''' Moves the current cell: ends the cell edit, and on leaving an edited row raises
        ''' BeforeUpdate and commits it. False when the move was refused.
        ''' </summary>
        Private Function MoveTo(ByVal row As Integer, ByVal col As Integer) As Boolean
            If mBusy Then Return False
            mBusy = True
            Try
                If Not EndEdit() Then Return False
                Dim lastRow As Integer = mRow, lastCol As Integer = mCol
                If row <> mRow AndAlso Not CommitRow() Then Return False
                If mTable IsNot Nothing AndAlso lastRow >= RowCount - 1 AndAlso row > lastRow Then row = Math.Max(row, RowCount)
                mRow = Math.Max(0, Math.Min(row, MaxRow))
                mCol = Math.Max(0, Math.Min(col, Math.Max(0, mColumns.List.Count - 1)))
                ScrollIntoView()
                Invalidate()
                If mRow <> lastRow OrElse mCol <> lastCol Then RaiseEvent RowColChange(Me, New RowColChangeEventArgs(lastRow))
                Return True
            Finally
                mBusy = False
            End Try
        End Function

        Private Function CommitRow() As Boolean
            If Not mDirty OrElse mTable Is Nothing Then Return True
            Dim e As New CancelEventArgs
            RaiseEvent BeforeUpdate(Me, e)
            If e.Cancel Then Return False
            If mPending IsNot Nothing Then
                mTable.Rows.Add(mPending)
                mPending = Nothing
            End If
            mDirty = False
            RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            Return True
        End Function

        Private Sub MoveNextCell(ByVal forward As Boolean)
            Dim c As Integer = mCol, r As Integer = mRow
            For i As Integer = 1 To mColumns.List.Count
                c += If(forward, 1, -1)
                If c >= mColumns.List.Count Then
                    If Not WrapCellPointer Then Return
                    c = 0 : r += 1
                ElseIf c < 0 Then
                    If Not WrapCellPointer OrElse r = 0 Then Return
                    c = mColumns.List.Count - 1 : r -= 1
                End If
                If CanFocus(c) Then Exit For
            Next
            MoveTo(r, c)
        End Sub

        Private Sub DeleteRow()
            If Not AllowDelete OrElse mEditing OrElse mRow >= RowCount Then Return
            Dim e As New CancelEventArgs
            RaiseEvent BeforeDelete(Me, e)
            If e.Cancel Then Return
            mTable.DefaultView(mRow).Row.Delete()
            mDirty = False
            mRow = Math.Min(mRow, MaxRow)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not mBusy Then
                mBusy = True
                Try
                    If EndEdit() Then CommitRow()
                Finally
                    mBusy = False
                End Try
            End If
            MyBase.OnLeave(e)
        End Sub

        ' ---- keyboard and mouse ----

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Tab, Keys.Enter, Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Escape, Keys.Delete, Keys.F2, Keys.F4
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse mTable Is Nothing Then Return
            Dim dd As C1TrueDBDropdown = mOpenDropDown
            Select Case e.KeyCode
                ' Tab always moves between cells, as with ColumnNavigation, because TabAction is
                ' never read here. In the library, ControlNavigation sends Tab on to the next
                ' control.
                Case Keys.Tab
                    MoveNextCell(Not e.Shift)
                Case Keys.Enter
                    If dd IsNot Nothing AndAlso dd.List.Current >= 0 Then
                        CloseDropDown(True)
                    ElseIf DirectionAfterEnter = DirectionAfterEnterEnum.MoveRight Then
                        MoveNextCell(True)
                    Else
                        EndEdit()
                    End If
                Case Keys.Down
                    If e.Alt OrElse dd IsNot Nothing Then
                        If dd Is Nothing Then
                            If BeginEdit(Nothing) AndAlso mOpenDropDown Is Nothing AndAlso mColumns(mCol).DropDown IsNot Nothing Then OpenDropDown()
                        Else
                            dd.List.Current += 1
                        End If
                    Else
                        MoveTo(mRow + 1, mCol)
                    End If
                Case Keys.Up
                    If dd IsNot Nothing Then dd.List.Current = Math.Max(0, dd.List.Current - 1) Else MoveTo(mRow - 1, mCol)
                Case Keys.Left
                    If Not mEditing Then MoveNextCell(False)
                Case Keys.Right
                    If Not mEditing Then MoveNextCell(True)
                Case Keys.F2
                    BeginEdit(Nothing)
                Case Keys.F4
                    If dd IsNot Nothing Then
                        CloseDropDown(False)
                    ElseIf mColumns(mCol).DropDown IsNot Nothing AndAlso BeginEdit(Nothing) AndAlso mOpenDropDown Is Nothing Then
                        OpenDropDown()
                    End If
                Case Keys.Escape
                    If mEditing Then CancelEdit() Else UndoRow()
                Case Keys.Delete
                    DeleteRow()
                Case Else
                    Return
            End Select
            e.Handled = True
            e.SuppressKeyPress = True
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse mTable Is Nothing Then Return
            If e.KeyChar = ChrW(8) Then
                If Not mEditing Then
                    BeginEdit("")
                ElseIf mEditText.Length > 0 Then
                    mEditText = mEditText.Substring(0, mEditText.Length - 1)
                End If
            ElseIf Not Char.IsControl(e.KeyChar) Then
                If mEditing Then
                    mEditText &= e.KeyChar
                ElseIf Not BeginEdit(e.KeyChar.ToString()) Then
                    Return
                End If
            Else
                Return
            End If
            If mOpenDropDown IsNot Nothing AndAlso mDisplay(mCol).AutoComplete Then mOpenDropDown.List.Current = mOpenDropDown.List.Find(mEditText, False)
            e.Handled = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim r, c As Integer
            If HitTest(e.Location, r, c) AndAlso CanFocus(c) Then MoveTo(r, c)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            BeginEdit(Nothing)
        End Sub

        ' ---- drawing ----

        Private ReadOnly Property TopOfRows As Integer
            Get
                Return If(mSplit.Caption.Length > 0, RowHeight, 0) + RowHeight
            End Get
        End Property

        Private ReadOnly Property VisibleRows As Integer
            Get
                Return Math.Max(1, (Height - TopOfRows - If(ColumnFooters, RowHeight, 0)) \ RowHeight)
            End Get
        End Property

        Private Sub ScrollIntoView()
            If mRow < mTopRow Then mTopRow = mRow
            If mRow >= mTopRow + VisibleRows Then mTopRow = mRow - VisibleRows + 1
            If mCol < mLeftCol Then mLeftCol = mCol
            While mLeftCol < mCol AndAlso ColumnLeft(mCol) + mDisplay(mCol).Width > Width
                mLeftCol += 1
            End While
        End Sub

        Private Function ColumnLeft(ByVal col As Integer) As Integer
            Dim x As Integer = 12
            For c As Integer = mLeftCol To col - 1
                If mDisplay(c).Visible Then x += mDisplay(c).Width
            Next
            Return x
        End Function

        Private Function CellBounds(ByVal row As Integer, ByVal col As Integer) As Rectangle
            Return New Rectangle(ColumnLeft(col), TopOfRows + (row - mTopRow) * RowHeight, mDisplay(col).Width, RowHeight)
        End Function

        Private Function HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            If mTable Is Nothing OrElse p.Y < TopOfRows Then Return False
            row = mTopRow + (p.Y - TopOfRows) \ RowHeight
            If row > MaxRow Then Return False
            For c As Integer = mLeftCol To mDisplay.List.Count - 1
                If Not mDisplay(c).Visible Then Continue For
                Dim b As Rectangle = CellBounds(row, c)
                If p.X >= b.Left AndAlso p.X < b.Right Then
                    col = c
                    Return True
                End If
            Next
            Return False
        End Function

        Private Function Shown(ByVal row As Integer, ByVal col As Integer) As String
            If row = mRow AndAlso col = mCol AndAlso mEditing Then Return mEditText & "|"
            Dim v As Object = If(row < RowCount, mTable.DefaultView(row).Row(col), If(mPending IsNot Nothing AndAlso row = mRow, mPending(col), DBNull.Value))
            Return Formatted(v, col)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim flags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine
            Dim y As Integer = 0
            If mSplit.Caption.Length > 0 Then
                g.FillRectangle(SystemBrushes.ActiveCaption, 0, 0, Width, RowHeight)
                TextRenderer.DrawText(g, mSplit.Caption, Font, New Rectangle(0, 0, Width, RowHeight), SystemColors.ActiveCaptionText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                y = RowHeight
            End If
            g.FillRectangle(SystemBrushes.Control, 0, y, Width, RowHeight)
            If mTable IsNot Nothing Then
                For c As Integer = mLeftCol To mDisplay.List.Count - 1
                    If Not mDisplay(c).Visible Then Continue For
                    Dim x As Integer = ColumnLeft(c)
                    If x > Width Then Exit For
                    TextRenderer.DrawText(g, mColumns(c).Caption, Font, New Rectangle(x, y, mDisplay(c).Width, RowHeight), SystemColors.ControlText, flags)
                    For r As Integer = mTopRow To Math.Min(MaxRow, mTopRow + VisibleRows - 1)
                        Dim b As Rectangle = CellBounds(r, c)
                        If r = mRow AndAlso c = mCol AndAlso Focused Then g.FillRectangle(If(mEditing, Brushes.LightYellow, SystemBrushes.Highlight), b)
                        TextRenderer.DrawText(g, Shown(r, c), Font, b, If(r = mRow AndAlso c = mCol AndAlso Focused AndAlso Not mEditing, SystemColors.HighlightText, ForeColor), flags)
                        g.DrawRectangle(Pens.LightGray, b)
                    Next
                    If ColumnFooters Then
                        Dim fb As New Rectangle(x, Height - RowHeight, mDisplay(c).Width, RowHeight)
                        g.FillRectangle(SystemBrushes.Control, fb)
                        TextRenderer.DrawText(g, mColumns(c).FooterText, Font, fb, SystemColors.ControlText, flags)
                    End If
                Next
                For r As Integer = mTopRow To Math.Min(MaxRow, mTopRow + VisibleRows - 1)
                    TextRenderer.DrawText(g, If(r = mRow, ">", If(r = RowCount, "*", "")), Font, New Rectangle(0, TopOfRows + (r - mTopRow) * RowHeight, 12, RowHeight), ForeColor, flags)
                Next
            End If
            g.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            ' The current cell starts on a column that can take the focus.
            If Not CanFocus(mCol) AndAlso Not mBusy Then
                Dim c As Integer = Enumerable.Range(0, mDisplay.List.Count).FirstOrDefault(AddressOf CanFocus)
                If CanFocus(c) Then MoveTo(mRow, c)
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
