' Shows a month calendar in a window that shrinks to fit it and closes as soon as the user picks a
' date. Callers set the start date through one of the Init properties before showing it, then read
' IsDateSelect and a SelectDate property after it closes. Both SelectDate properties return an
' empty value unless a date was picked.
Imports Norroto.West.Core.Utility

Namespace Norroto.West.Core
Public Class CalendarWindow
    Inherits Forms.FormExBase

    Private _isDateSelect As Boolean = False

    Public WriteOnly Property InitDateToDate() As Date
        Set(ByVal value As Date)
            myCalendar.SetDate(value)
        End Set
    End Property

    Public WriteOnly Property InitDateToString() As String
        Set(ByVal value As String)
            ' Slashes are stripped before the text goes to SharedFormat.DateYmdF, and the result
            ' must parse with Convert.ToDateTime or the setter throws.
            Me.myCalendar.SetDate(Convert.ToDateTime(SharedFormat.DateYmdF(Replace(value, "/", ""))))

        End Set
    End Property

    Public ReadOnly Property IsDateSelect() As Boolean
        Get
            Return _isDateSelect
        End Get
    End Property


    Public ReadOnly Property SelectDateToDate() As Date
        Get
            If _isDateSelect = False Then
                ' Nothing here yields the default Date value, not a null.
                Return Nothing
            End If
            Return myCalendar.SelectionStart
        End Get
    End Property

    Public ReadOnly Property SelectDateToString() As String
        Get
            If _isDateSelect = False Then
                Return ""
            End If

            Return myCalendar.SelectionStart.ToString("yyyy/MM/dd")
        End Get
    End Property

    Private Sub CalendarWindow_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Shrinks the window by the gap between its client area and the calendar, so the client
        ' area ends up exactly the calendar's size.
        Me.Height -= (Me.ClientSize.Height - myCalendar.Height)
        Me.Width -= (Me.ClientSize.Width - myCalendar.Width)
    End Sub

    Private Sub myCalendar_DateSelected(sender As Object, e As System.Windows.Forms.DateRangeEventArgs) Handles myCalendar.DateSelected
        _isDateSelect = True
        Me.Close()
    End Sub

End Class
End Namespace
