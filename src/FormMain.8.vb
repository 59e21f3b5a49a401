Imports Microsoft
Imports Microsoft.Web.WebView2.Core

Partial Public Class FormMain

    Private STaskRunning As Boolean

    Private Async Sub TimerTaskSpot_Tick(sender As Object, e As EventArgs) Handles TimerTaskSpot.Tick

        Dim erreur As String = ""

        ' Skips this tick while an earlier one is still running, so reads never overlap.
        If STaskRunning Then Exit Sub
        STaskRunning = True

        Dim no As Boolean
        ' NewSpot is captured before ReadSpots runs.
        no = NewSpot

        If Not ReadSpots(erreur, Now) Then
        Else
            If no = True Then
                Me.BeginInvoke(Sub() TextBoxRXFreq_TextChanged(Nothing, Nothing))
                Call ShowNewSpot()
            End If
        End If

        STaskRunning = False

    End Sub

End Class
