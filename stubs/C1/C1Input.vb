' Stand-in for ComponentOne's C1.Win.C1Input: C1TextBox and the date box C1DateEdit, built on a
' TextBox. Only the members that SellaTec calls are here; the designer-only ones are plain values.
Imports System.ComponentModel
Imports System.Globalization

Namespace C1.Win.C1Input

    Public Enum FormatTypeEnum
        DefaultFormat
    End Enum

    <Flags>
    Public Enum FormatInfoInheritFlags
        None = 0
    End Enum

    Public Class FormatInfo
        Public Property FormatType As FormatTypeEnum
        Public Property Inherit As FormatInfoInheritFlags
    End Class

    Public Class DropDownCalendar
        Public Property DayNameLength As Integer
    End Class

    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public Property FormatType As FormatTypeEnum
        Public Property ImagePadding As Padding
        Public Property ImageTransparentColor As Color

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A date box. Value is a Date, or DBNull when the box is empty or holds no date; a Date or a
    ''' date text set into it shows in the culture's short date form.
    ''' </summary>
    Public Class C1DateEdit
        Inherits C1TextBox

        Public Property AllowSpinLoop As Boolean
        Public ReadOnly Property Calendar As New DropDownCalendar

        Public Property Value As Object
            Get
                Dim d As Date
                If Date.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d.Date
                Return DBNull.Value
            End Get
            Set(ByVal v As Object)
                If v Is Nothing OrElse IsDBNull(v) OrElse TypeOf v Is String AndAlso CStr(v).Trim().Length = 0 Then
                    Text = ""
                ElseIf TypeOf v Is Date Then
                    Text = CDate(v).ToString("d", CultureInfo.CurrentCulture)
                Else
                    Text = Date.Parse(v.ToString(), CultureInfo.CurrentCulture).ToString("d", CultureInfo.CurrentCulture)
                End If
            End Set
        End Property
    End Class
End Namespace
