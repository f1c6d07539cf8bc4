' Stand-in for ComponentOne's C1.Win.C1List: the editable combo C1Combo, built on a TextBox with a
' drop-down list of its rows (ListPopup). Only the members that SellaTec calls are here; the
' designer-only ones are plain values.
Imports System.ComponentModel

Namespace C1.Win.C1List

    Public Enum LineStyleEnum
        None
        [Single]
    End Enum

    Public Enum DataModeEnum
        Normal
        AddItem
    End Enum

    Public Enum DropdownPositionEnum
        LeftDown
        RightDown
    End Enum

    Public Class GridLines
        Public Property Style As LineStyleEnum
        Public Property Color As Color
    End Class

    Public Class C1DisplayColumn
        Public Property Width As Integer = 100
    End Class

    Public Class Split
        Friend ReadOnly Columns As New List(Of C1DisplayColumn)
        Public ReadOnly Property DisplayColumns(ByVal index As Integer) As C1DisplayColumn
            Get
                Return Columns(index)
            End Get
        End Property
    End Class

    ''' <summary>A column of the picked row.</summary>
    Public Class C1DataColumn
        Private ReadOnly mOwner As C1Combo
        Private ReadOnly mIndex As Integer

        Friend Sub New(ByVal owner As C1Combo, ByVal index As Integer)
            mOwner = owner
            mIndex = index
        End Sub

        Public ReadOnly Property Value As Object
            Get
                If mOwner.SelectedIndex < 0 Then Return DBNull.Value
                Return mOwner.List.Table.Rows(mOwner.SelectedIndex)(mIndex)
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Convert.ToString(Value)
            End Get
        End Property
    End Class

    Public Class C1Combo
        Inherits TextBox
        Implements ISupportInitialize

        Friend ReadOnly List As New ListPopup
        Private mItems As New DataTable
        Private mSelected As Integer = -1
        Private ReadOnly mSplit As New Split
        Private mTyped As Boolean

        ''' <summary>Raised when the list closes, after a pick or not.</summary>
        Public Event Close(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            mItems.Columns.Add("Item", GetType(String))
            List.Table = mItems
            List.Visible = False
            AddHandler List.Picked, AddressOf Pick
        End Sub

        ''' <summary>
        ''' Of these, only AutoDropDown, DropDownWidth and DropdownPosition are read here.
        ''' AutoCompletion, AutoSelect, MaxDropDownItems, DataMode, EditorFont, EditorForeColor,
        ''' Caption and the rest are only stored, so setting them changes nothing, unlike in the
        ''' library combo.
        ''' </summary>
        Public Property AddItemSeparator As Char
        Public Property AutoCompletion As Boolean
        Public Property AutoDropDown As Boolean
        Public Property AutoSelect As Boolean
        Public Property Caption As String
        Public Property CaptionHeight As Integer
        Public Property ColumnCaptionHeight As Integer
        Public Property ColumnFooterHeight As Integer
        Public Property DataMode As DataModeEnum
        Public Property DeadAreaBackColor As Color
        Public Property EditorFont As Font
        Public Property EditorForeColor As Color
        Public ReadOnly Property Images As New List(Of Image)
        Public Property ItemHeight As Integer
        Public Property MatchEntryTimeout As Long
        Public Property MaxDropDownItems As Short
        Public Property MouseCursor As Cursor
        Public Property PropBag As String
        Public ReadOnly Property RowDivider As New GridLines
        Public Property RowSubDividerColor As Color
        Public Property DropDownWidth As Integer
        Public Property DropdownPosition As DropdownPositionEnum = DropdownPositionEnum.RightDown

        ''' <summary>The height of the open list.</summary>
        Public Shadows Property Height As Integer = 200

        ''' <summary>The edit box's colour.</summary>
        Public Property EditorBackColor As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return List.Table
            End Get
            Set(ByVal value As Object)
                ' A source that is not a DataTable, such as a DataView or a list, falls back here
                ' to the rows added by AddItem. The library combo binds any list source.
                List.Table = If(TryCast(value, DataTable), mItems)
                mSelected = -1
                mSplit.Columns.Clear()
                List.Widths.Clear()
                For c As Integer = 1 To List.Table.Columns.Count
                    mSplit.Columns.Add(New C1DisplayColumn)
                Next
            End Set
        End Property

        Public ReadOnly Property Splits(ByVal index As Integer) As Split
            Get
                Return mSplit
            End Get
        End Property

        Public ReadOnly Property Columns(ByVal index As Integer) As C1DataColumn
            Get
                Return New C1DataColumn(Me, index)
            End Get
        End Property

        ''' <summary>The row the user picked, or -1 until a pick.</summary>
        Public ReadOnly Property SelectedIndex As Integer
            Get
                Return mSelected
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

        ''' <summary>
        ''' The whole string goes into the one Item column because AddItemSeparator is never read
        ''' here, whereas the library splits the string at that separator into columns.
        ''' </summary>
        Public Sub AddItem(ByVal item As String)
            mItems.Rows.Add(item)
            If List.Table IsNot mItems Then DataSource = Nothing
        End Sub

        Public Sub ClearItems()
            mItems.Rows.Clear()
            mSelected = -1
        End Sub

        Private Sub OpenList()
            If List.Visible Then Return
            List.Widths.Clear()
            For Each c As C1DisplayColumn In mSplit.Columns
                List.Widths.Add(c.Width)
            Next
            If List.Widths.Count = 0 Then List.Widths.Add(Width)
            Dim w As Integer = If(DropDownWidth > 0, DropDownWidth, Math.Max(Width, 150))
            List.Current = If(mSelected >= 0, mSelected, List.Find(Text, True))
            List.ShowUnder(Me, ClientRectangle, w, Height, DropdownPosition = DropdownPositionEnum.LeftDown)
        End Sub

        Private Sub CloseList()
            If Not List.Visible Then Return
            List.Visible = False
            RaiseEvent Close(Me, EventArgs.Empty)
        End Sub

        Private Sub Pick(ByVal index As Integer)
            mSelected = index
            MyBase.Text = List.CellText(index, 0)
            SelectionStart = MyBase.Text.Length
            CloseList()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            If List.Visible AndAlso (keyData = Keys.Enter OrElse keyData = Keys.Escape) Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso e.KeyCode = Keys.Down) Then
                If List.Visible Then CloseList() Else OpenList()
                e.Handled = True
            ElseIf List.Visible AndAlso e.KeyCode = Keys.Down Then
                List.Current += 1
                e.Handled = True
            ElseIf List.Visible AndAlso e.KeyCode = Keys.Up Then
                List.Current = Math.Max(0, List.Current - 1)
                e.Handled = True
            ElseIf List.Visible AndAlso e.KeyCode = Keys.Enter Then
                If List.Current >= 0 Then Pick(List.Current) Else CloseList()
                e.SuppressKeyPress = True
            ElseIf List.Visible AndAlso e.KeyCode = Keys.Escape Then
                CloseList()
                e.SuppressKeyPress = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            mTyped = Not e.Handled AndAlso Not Char.IsControl(e.KeyChar)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            ' A text that no longer reads the picked row's first column leaves no row picked.
            If mSelected >= 0 AndAlso Not String.Equals(List.CellText(mSelected, 0).TrimEnd(), MyBase.Text.TrimEnd(), StringComparison.OrdinalIgnoreCase) Then mSelected = -1
            MyBase.OnTextChanged(e)
            If mTyped AndAlso (AutoDropDown OrElse List.Visible) Then
                OpenList()
                List.Current = List.Find(Text, False)
            End If
            mTyped = False
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            CloseList()
            MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            OpenList()
            MyBase.OnMouseDoubleClick(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
