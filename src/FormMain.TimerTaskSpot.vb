' Polls on each tick for the flag a web message sets when reading finishes; once it is set, the
' flag is cleared, both spot timers stop, the alert-list timer starts and the alert search runs.
Imports Microsoft
Imports Microsoft.Web.WebView2.Core

Partial Public Class FormMain

    ''' <summary>
    ''' Set while a tick is being handled, so ticks never overlap.
    ''' </summary>
    Private STaskRunning As Boolean

    Private Async Sub TimerTaskSpot_Tick(sender As Object, e As EventArgs) Handles TimerTaskSpot.Tick

        Dim strError As String = ""

        If STaskRunning Then Exit Sub
        STaskRunning = True

        Dim blNewSpot As Boolean
        ' The read-complete flag is captured before ReadSpots clears it.
        blNewSpot = blStartWebMessageReceived

        If Not ReadSpots(strError, Now) Then
        Else
            If blNewSpot = True Then
                ' Runs once for each finished read.
                Call SearchAlertSel()
            End If
        End If

        STaskRunning = False

    End Sub

    ''' <summary>
    ''' TaskSpot2の読込が終わっていれば読込を止めて次の巡回(TimerSetAlertList)を始め、Trueを返す。
    ''' 読込中はFalseを返す。
    ''' </summary>
    Private Function ReadSpots(ByRef strError As String, dtRead As Date) As Boolean
        If blStartWebMessageReceived = False Then Return False
        blStartWebMessageReceived = False
        ' Clearing the flag first and stopping both timers means a finished read is handled only
        ' once.
        TimerTaskSpot2.Enabled = False
        TimerTaskSpot.Enabled = False
        TimerSetAlertList.Enabled = True
        Return True
    End Function

End Class
