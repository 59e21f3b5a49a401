' On each TimerTaskSpot2 tick, runs TaskSpot2, then re-enables the timer afterwards.
Option Strict On

Partial Public Class FormMain

    Private Async Sub TimerTaskSpot2_Tick(sender As Object, e As EventArgs) Handles TimerTaskSpot2.Tick
        TaskSpot2()
        TimerTaskSpot2.Enabled = True
    End Sub

End Class
