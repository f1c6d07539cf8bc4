' Stand-in for ComponentOne's WinForms controls: the drop-down list that C1Combo and
' C1TrueDBDropdown show. It draws the rows of a DataTable in columns and reports a pick.
Namespace C1.Win

    ''' <summary>
    ''' Rows come from Table and column pixel widths from Widths, where a missing width counts as
    ''' 100 and one of zero or less hides its column. Setting Current clamps it to -1..Count-1 and
    ''' shifts mTop, the first row drawn, to keep the highlight in view. ShowUnder moves the list
    ''' onto the anchor's form below the cell, and a click sets Current and raises Picked.
    ''' </summary>
    Friend Class ListPopup
        Inherits Control

        Private Const RowHeight As Integer = 17
        Friend Table As DataTable
        Friend Widths As New List(Of Integer)
        Private mCurrent As Integer = -1
        Private mTop As Integer

        Friend Event Picked(ByVal index As Integer)

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            BackColor = Color.White
            Font = New Font("Microsoft Sans Serif", 8.25!)
        End Sub

        Friend ReadOnly Property Count As Integer
            Get
                If Table Is Nothing Then Return 0
                Return Table.Rows.Count
            End Get
        End Property

        ''' <summary>The highlighted row, or -1.</summary>
        Friend Property Current As Integer
            Get
                Return mCurrent
            End Get
            Set(ByVal value As Integer)
                mCurrent = Math.Max(-1, Math.Min(value, Count - 1))
                Dim shown As Integer = Math.Max(1, Height \ RowHeight)
                If mCurrent >= 0 AndAlso mCurrent < mTop Then mTop = mCurrent
                If mCurrent >= mTop + shown Then mTop = mCurrent - shown + 1
                Invalidate()
            End Set
        End Property

        Friend Function CellText(ByVal row As Integer, ByVal col As Integer) As String
            If row < 0 OrElse row >= Count OrElse col >= Table.Columns.Count Then Return ""
            Return Convert.ToString(Table.Rows(row)(col))
        End Function

        ''' <summary>The first row whose first column starts with the text (any case), or -1.</summary>
        Friend Function Find(ByVal text As String, ByVal whole As Boolean) As Integer
            If text Is Nothing OrElse text.Length = 0 Then Return -1
            For r As Integer = 0 To Count - 1
                Dim cell As String = CellText(r, 0).TrimEnd()
                If whole Then
                    If String.Equals(cell, text.TrimEnd(), StringComparison.OrdinalIgnoreCase) Then Return r
                ElseIf cell.StartsWith(text, StringComparison.OrdinalIgnoreCase) Then
                    Return r
                End If
            Next
            Return -1
        End Function

        Friend Sub ShowUnder(ByVal anchor As Control, ByVal cell As Rectangle, ByVal width As Integer, ByVal height As Integer, ByVal alignRight As Boolean)
            Dim host As Control = anchor.FindForm()
            If host Is Nothing Then Return
            If Parent IsNot host Then Parent = host
            Dim p As Point = host.PointToClient(anchor.PointToScreen(New Point(If(alignRight, cell.Right - width, cell.Left), cell.Bottom)))
            Bounds = New Rectangle(p.X, p.Y, width, Math.Max(RowHeight, Math.Min(height, Math.Max(1, Count) * RowHeight + 2)))
            Visible = True
            BringToFront()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
            For r As Integer = mTop To Count - 1
                Dim y As Integer = 1 + (r - mTop) * RowHeight
                If y > Height Then Exit For
                If r = mCurrent Then e.Graphics.FillRectangle(SystemBrushes.Highlight, 1, y, Width - 2, RowHeight)
                Dim x As Integer = 2
                For c As Integer = 0 To Table.Columns.Count - 1
                    Dim w As Integer = If(c < Widths.Count, Widths(c), 100)
                    If w <= 0 Then Continue For
                    TextRenderer.DrawText(e.Graphics, CellText(r, c), Font, New Rectangle(x, y, w - 2, RowHeight), If(r = mCurrent, SystemColors.HighlightText, ForeColor), TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    x += w
                Next
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim r As Integer = mTop + (e.Y - 1) \ RowHeight
            If r >= 0 AndAlso r < Count Then
                Current = r
                RaiseEvent Picked(r)
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            mTop = Math.Max(0, Math.Min(Count - 1, mTop - Math.Sign(e.Delta) * 3))
            Invalidate()
        End Sub
    End Class
End Namespace
