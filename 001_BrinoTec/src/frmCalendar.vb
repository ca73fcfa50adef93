''' <summary>
''' Lets the user pick a date. The caller may set SelectedDate beforehand; on load the calendar
''' shows it, or today if it falls before MinDate. SelectedDate then follows the end of the
''' calendar's selection, and OK stores it once more before closing.
''' </summary>
Public Class frmCalendar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private _SelectedDate As System.DateTime
    Public Property SelectedDate() As System.DateTime
        Get
            Return _SelectedDate
        End Get
        Set(ByVal Value As System.DateTime)
            _SelectedDate = Value
        End Set

    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        _SelectedDate = Me.MonthCalendar1.SelectionEnd
        Me.Close()
    End Sub

    Private Sub frmCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An unset DateTime holds its minimum value, which lies below MinDate, so the calendar
        ' opens on today.
        If _SelectedDate < Me.MonthCalendar1.MinDate Then
            Me.MonthCalendar1.SetDate(System.DateTime.Today)
        Else
            Me.MonthCalendar1.SetDate(_SelectedDate)
        End If
    End Sub


    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' Updated on every change, so the last selection is kept even when the form closes without
        ' OK.
        _SelectedDate = e.End
    End Sub
End Class
