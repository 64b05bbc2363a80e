' Shows a notice that closes itself: loading arms a timer with the chosen duration, and its first
' tick stops the timer and closes the form.
Imports System.Windows.Forms
Public Class F_AutoCloseMessage
    Private _durationTime As Integer = 2000
    ''' <summary>
    ''' Only takes effect if set before the form loads.
    ''' </summary>
    Public WriteOnly Property DURATION_TIME() As Integer
        Set(ByVal value As Integer)
            _durationTime = value
        End Set
    End Property
    Private Sub F_AutoCloseMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The notice closes DURATION_TIME milliseconds (two seconds unless set) after it loads.
            tmSleep.Interval = _durationTime

            tmSleep.Start()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub tmSleep_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmSleep.Tick
        Try
            ' A zero or negative duration makes the Interval setter throw, so the timer never
            ' starts.
            tmSleep.Stop()

            Me.Close()
        Catch ex As Exception

        End Try
    End Sub
End Class
