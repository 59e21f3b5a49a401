' Receives spot listings from the page in WebView2 one field per message, files each field into
' parallel per-spot arrays indexed by icount2, and lets SearchAlert2 compare each new spot against
' the enabled rows of the alert rule grid. MessageReceived fills the arrays. SearchAlert2 later
' reads and partly clears them, so the two share the icount1/icount2 cursors and the strXxxSpot
' arrays. A spot that TaskDateTimeNow2 reports as new is appended to the spot log. A spot that
' passes every field test of a rule is prepended to the alert list and highlighted, and can
' trigger blinking, sound, a balloon tip and LineNotify.
Option Explicit On

Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Net.Http.Headers
Imports Microsoft.Web.WebView2

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


    '***** 検索設定の最大数の定数です。*****

    '***** Spot Watcher/All Alert, Call My Alertの読込みの定数です。

    Private Sub MessageReceived(sender As Object, args As Microsoft.Web.WebView2.Core.CoreWebView2WebMessageReceivedEventArgs) Handles WebView2Main.WebMessageReceived

        ' Each message carries exactly one field value as text; the page sends fields in a fixed
        ' order, and the position is tracked only by icount1.
        Dim strTryGet As String = args.TryGetWebMessageAsString()

        ' The page sends this exact string when the search returns no rows; alerting is switched
        ' off and the access timer stopped so no further polling happens until the user restarts.
        If strTryGet = "該 当 な し" Then
            Me.RadioButtonAlertOff.Checked = True
            TimerUnenableAccessSite.Enabled = False
            MsgBox("検索結果が該当なしです。続けるには再スタートしてください。", MsgBoxStyle.Critical, "検索エラー")
            Exit Sub
        End If

        ' icount1 selects the target array: 1 date, 2 time, 3 callsign spotted, 4 operation mode,
        ' 5 frequency, 6 QTH, 7 QTH name, 8 mode, 9 distance, 10 comments, 11 spotter callsign, 12
        ' spotter QTH. A missing or extra message shifts every later field into the wrong array;
        ' values outside 1..12 store nothing.
        Select Case icount1
            Case 1
                strDateSpot(icount2) = strTryGet
                ' Raised as soon as the first field of a spot arrives, before the rest of the
                ' record is complete.
                PvBlUnenableAccessSite = True
                icount1 += 1
            Case 2
                strTimeSpot(icount2) = strTryGet
                icount1 += 1
            Case 3
                strCallsignToSpot(icount2) = strTryGet
                icount1 += 1
            Case 4
                strOperationModeSpot(icount2) = strTryGet
                icount1 += 1
            Case 5
                strFreqSpot(icount2) = strTryGet
                icount1 += 1
            Case 6
                strQthSpot(icount2) = strTryGet
                icount1 += 1
            Case 7
                strQthNameSpot(icount2) = strTryGet
                icount1 += 1
            Case 8
                strModeSpot(icount2) = strTryGet
                icount1 += 1
            Case 9
                strDistanceSpot(icount2) = strTryGet
                icount1 += 1
            Case 10
                strCommentsSpot(icount2) = strTryGet
                icount1 += 1
            Case 11
                strCallSignFromSpot(icount2) = strTryGet
                icount1 += 1
            Case 12
                strQthFromSpot(icount2) = strTryGet
                icount1 += 1
        End Select

        ' After the twelfth field icount1 equals 13. icount1 does not move past 13, so each later
        ' message stores nothing but still advances icount2. icount2 stops at SPOT_WATCHER_ARRAY,
        ' which keeps it inside the arrays.
        If icount1 = 13 Then

            ' The bound matches the 0 To SPOT_WATCHER_ARRAY loop in SearchAlert2, so every slot
            ' written here is one that the search visits.
            If icount2 < FormMain.SPOT_WATCHER_ARRAY Then
                icount2 += 1
            End If

        End If

    End Sub


    ''' <summary>
    ''' Walks every spot slot once, asking TaskDateTimeNow2 whether the slot holds a new spot, then
    ''' tests each new spot against every alert rule row in order until a disabled row with an empty
    ''' callsign ends the list.
    ''' </summary>
    Private Sub SearchAlert2()

        ' blHitAlertNow makes the "no update" title appear at most once per call, and it stops
        ' later stale slots from overwriting an "update" title set by an earlier new spot.
        Dim blHitAlertNow As Boolean
        Dim blHitCompletion As Boolean
        Dim intLen As Integer
        Dim strLine As String

        ' blHitAlertList is inverted: True means the rule failed at least one field for the
        ' current spot, and a rule hits only while it stays False. It is reset here and again
        ' for each rule when a new spot is checked.
        For i As Integer = 0 To FormMain.SET_ALERT_ARRAY
            blHitAlertList(i) = False
        Next

        ' The loop covers slot indexes 0 through SPOT_WATCHER_ARRAY inclusive, the same range that
        ' MessageReceived can fill.
        For i As Integer = 0 To FormMain.SPOT_WATCHER_ARRAY

            If TaskDateTimeNow2(strDateSpot(i), strTimeSpot(i), strCallsignToSpot(i), i) = False Then

                ' Only the first stale slot sets the title; it is not reset when a later new spot
                ' changes the title.
                If blHitAlertNow = False Then

                    blHitAlertNow = True
                    Me.Text = ""
                    Me.Text = PvStrAppName & "  " & Now & " (更新情報なし)"
                    FormMini.Text = Date.Now.ToString("HH:mm:ss") & " (更新なし)"

                End If

            ElseIf TaskDateTimeNow2(strDateSpot(i), strTimeSpot(i), strCallsignToSpot(i), i) = True Then
                ' The flag is set True for every new spot and set back to False later in this pass
                ' when that spot hits a rule.
                PvBlSearchFinished = True

                Me.Text = ""
                Me.Text = PvStrAppName & "  " & Now & " (更新情報あり)"
                FormMini.Text = Date.Now.ToString("HH:mm:ss") & " (更新あり)"

                ' New spots are appended at the bottom of the log, which is the reverse of the
                ' alert list, where new hits go on top.
                If RichTextBoxSpotInfo.TextLength = 0 Then
                    RichTextBoxSpotInfo.Text = strTimeSpot(i) &
                        " | " & strCallsignToSpot(i) & " | " & strFreqSpot(i) & " (" & strModeSpot(i) & ") | " & strQthNameSpot(i) & _
                        " [" & strQthSpot(i) & " ]"

                ElseIf RichTextBoxSpotInfo.TextLength > 0 Then

                    ' The Static value carries over between calls but is overwritten before each
                    ' use, so it serves only as a temporary copy of the current text.
                    Static StaticStrSpotInfo As String

                    StaticStrSpotInfo = RichTextBoxSpotInfo.Text
                    RichTextBoxSpotInfo.Clear()
                    RichTextBoxSpotInfo.Text = StaticStrSpotInfo & vbCrLf & strTimeSpot(i) & _
                        " | " & strCallsignToSpot(i) & " | " & strFreqSpot(i) & " (" & strModeSpot(i) & ") | " & strQthNameSpot(i) & _
                        " [" & strQthSpot(i) & " ]"

                    ' Placing the caret at the end and scrolling keeps the newest spot line in
                    ' view.
                    RichTextBoxSpotInfo.SelectionStart = RichTextBoxSpotInfo.TextLength
                    RichTextBoxSpotInfo.Select()
                    RichTextBoxSpotInfo.ScrollToCaret()
                End If

                ' These keep the callsign and slot index of the last new spot processed in this
                ' pass.
                PvStrPastCallsignTo = strCallsignToSpot(i)
                PvIntCountArray = i

                dtDateTime = dateTimeSpot
                blHitAlertNow = True

                '値がSET_ALERT_ARRAY以下でstrCallsignTo(intArray) = ""を空値にすると繰返し解除とする
                For intArray As Integer = 0 To FormMain.SET_ALERT_ARRAY
                    ' Each rule's failure flag is cleared here so that results from the previous
                    ' spot do not carry over.
                    blHitAlertList(intArray) = False

                    ' Cell 0 of each grid row is the rule's enable checkbox; a disabled row is
                    ' marked as failing so it can never produce a hit.
                    If DataGridViewSetAlertList.Rows(intArray).Cells(0).Value = False Then

                        ' In VB an empty string also compares equal to Nothing, so a disabled row
                        ' with a blank callsign ends the scan and later rows are not examined for
                        ' this spot.
                        If intArray <= FormMain.SET_ALERT_ARRAY And strCallsignTo(intArray) = Nothing Then Exit For

                        blHitAlertList(intArray) = True

                    ElseIf DataGridViewSetAlertList.Rows(intArray).Cells(0).Value = True Then


                        ' Every text field test is a case-insensitive substring search, and "ALL"
                        ' skips the test. Because IndexOf of an empty string returns 0, a blank
                        ' rule field also matches any spot.
                        If strCallsignTo(intArray) = "ALL" Or _
                            strCallsignToSpot(i).IndexOf(strCallsignTo(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Then

                            blCallsignTo(intArray) = True
                        ElseIf strCallsignToSpot(i).IndexOf(strCallsignTo(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Then
                            blHitAlertList(intArray) = True
                        End If


                        ' Named bands are matched with patterns on the spot frequency, written in
                        ' comma-grouped kHz. For example, "1.9M" accepts "1,8xx" or "1,9xx", and
                        ' "3.5M" accepts 3,5xx through 3,8xx.
                        Select Case strFreq(intArray)
                            Case "ALL"
                                blFreq(intArray) = True
                            Case "1.9M"
                                If Regex.IsMatch(strFreqSpot(i), "^1,[8-9]") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "3.5M"
                                If Regex.IsMatch(strFreqSpot(i), "^3,[5-8]") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "28M"
                                If Regex.IsMatch(strFreqSpot(i), "^2[8-9],") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "50M"
                                ' For example, "50M" accepts "50,100.0" through "53,xxx" but
                                ' rejects "54,000.0".
                                If Regex.IsMatch(strFreqSpot(i), "^5[0-3],") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "144M"
                                ' The "144M" and "430M" patterns need the comma straight after the
                                ' MHz digits, so "145,000.0" passes for 144M, while "14,074.0"
                                ' fails because it has a comma in third place.
                                If Regex.IsMatch(strFreqSpot(i), "^14[4-5],") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "430M"
                                If Regex.IsMatch(strFreqSpot(i), "^43[0-9],") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "1.2G"
                                ' With comma-grouped kHz, a 1.2 GHz spot such as "1,295,000.0"
                                ' passes. "1,8xx" kHz for 1.9M cannot match, because its third
                                ' character is not 2.
                                If Regex.IsMatch(strFreqSpot(i), "^1,2[6-9}][0-9],") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case "2.4G"
                                ' For example, "2,400,050.0" passes; the pattern accepts only
                                ' 2,400,xxx through 2,449,xxx.
                                If Regex.IsMatch(strFreqSpot(i), "^2,4[0-4][0-9],") = True Then
                                    blFreq(intArray) = True
                                Else
                                    blHitAlertList(intArray) = True
                                End If
                            Case Else
                                ' Other rule texts are matched at the start of the frequency, so
                                ' "7," matches "7,074.0" but not a 437 MHz spot "437,100.0".
                                If strFreqSpot(i).StartsWith(strFreq(intArray), System.StringComparison.OrdinalIgnoreCase) Then
                                    blFreq(intArray) = True
                                ElseIf Not strFreqSpot(i).StartsWith(strFreq(intArray), System.StringComparison.OrdinalIgnoreCase) Then
                                    blHitAlertList(intArray) = True
                                End If
                        End Select


                        ' A rule's QTH text passes if it appears in either the spot's QTH code or
                        ' its QTH name. The ElseIf marks a failure only when both searches
                        ' returned -1.
                        If strQthName(intArray) = "ALL" Or _
                            strQthSpot(i).IndexOf(strQthName(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Or _
                            strQthNameSpot(i).IndexOf(strQthName(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Then

                            blQthName(intArray) = True

                        ElseIf strQthSpot(i).IndexOf(strQthName(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Or _
                            strQthNameSpot(i).IndexOf(strQthName(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Then

                            blHitAlertList(intArray) = True
                        End If

                        ' The mode text is matched against the reported mode (strModeSpot), not
                        ' the operation mode received in field 4.
                        If strMode(intArray) = "ALL" Or _
                            strModeSpot(i).IndexOf(strMode(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Then


                            blMode(intArray) = True
                        ElseIf strModeSpot(i).IndexOf(strMode(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Then

                            blHitAlertList(intArray) = True
                        End If

                        If strComments(intArray) = "ALL" Or _
                            strCommentsSpot(i).IndexOf(strComments(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Then

                            blComments(intArray) = True
                        ElseIf strCommentsSpot(i).IndexOf(strComments(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Then

                            blHitAlertList(intArray) = True
                        End If

                        ' A rule's spotter text passes if it appears in either the spotter
                        ' callsign or the spotter QTH. As with QTH, it fails only when neither
                        ' field contains it.
                        If strCallSignFrom(intArray) = "ALL" Or _
                            strCallSignFromSpot(i).IndexOf(strCallSignFrom(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Or _
                            strQthFromSpot(i).IndexOf(strCallSignFrom(intArray), System.StringComparison.OrdinalIgnoreCase) <> -1 Then

                            blCallSignFrom(intArray) = True

                        ElseIf strCallSignFromSpot(i).IndexOf(strCallSignFrom(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Or _
                            strQthFromSpot(i).IndexOf(strCallSignFrom(intArray), System.StringComparison.OrdinalIgnoreCase) = -1 Then

                            blHitAlertList(intArray) = True
                        End If

                        ' The hit decision rests only on blHitAlertList. A rule hits when none of
                        ' the five field tests set it to True.
                        If blHitAlertList(intArray) = False Then

                            ' blHitCompletion limits each spot to one alert entry and one set of
                            ' notifications, even when several rules match it; later matching
                            ' rules skip this block.
                            If blHitCompletion = False Then

                                TimerHitAlertListBlink.Enabled = True


                                ' This marks the spot slot as a hit. The mark is not cleared in
                                ' this method.
                                blHitSpot(i) = True

                                Static StaticStrAlertList As String

                                ' New hits are prepended, so the newest is on top. PvStrAlertSpot,
                                ' the "date time | " prefix, is later used to find every line from
                                ' this same timestamp.
                                If RichTextBoxAlertList.TextLength = 0 Then
                                    RichTextBoxAlertList.Text = strDateSpot(i) & " " & strTimeSpot(i) & _
                                        " | " & strCallsignToSpot(i) & " | " & strFreqSpot(i) & _
                                        " | " & strQthNameSpot(i) & " [" & strQthSpot(i) & " ] (" & strModeSpot(i) & ")" & _
                                        " | " & strCommentsSpot(i) & " | " & strCallSignFromSpot(i) & " [" & strQthFromSpot(i) & " ]"

                                    StaticStrAlertList = RichTextBoxAlertList.Text

                                    PvStrAlertSpot = strDateSpot(i) & " " & strTimeSpot(i) & " | "

                                ElseIf RichTextBoxAlertList.TextLength > 0 Then

                                    StaticStrAlertList = RichTextBoxAlertList.Text
                                    RichTextBoxAlertList.Clear()

                                    RichTextBoxAlertList.Text = strDateSpot(i) & " " & strTimeSpot(i) & _
                                        " | " & strCallsignToSpot(i) & " | " & strFreqSpot(i) & _
                                        " | " & strQthNameSpot(i) & " [" & strQthSpot(i) & " ] (" & strModeSpot(i) & ")" & _
                                        " | " & strCommentsSpot(i) & " | " & strCallSignFromSpot(i) & " [" & strQthFromSpot(i) & " ]" & vbCrLf & _
                                        StaticStrAlertList

                                    PvStrAlertSpot = strDateSpot(i) & " " & strTimeSpot(i) & " | "

                                End If

                                ' Recoloring starts from an all-white background. Then each line
                                ' containing the current timestamp prefix is tinted: yellow on odd
                                ' lines, aqua on even lines, so adjacent hits from one timestamp
                                ' stay distinguishable.
                                Dim intLineCount As Integer = RichTextBoxAlertList.Lines.Length

                                RichTextBoxAlertList.SelectAll()
                                RichTextBoxAlertList.SelectionBackColor = Color.White
                                RichTextBoxAlertList.SelectionLength = 0

                                For intLine As Integer = 1 To intLineCount

                                    If intLine Mod 2 = 0 Then

                                        intLen += strLine.Length + 1

                                        strLine = RichTextBoxAlertList.Lines(intLine - 1)

                                        RichTextBoxAlertList.SelectionLength = 0
                                        RichTextBoxAlertList.SelectionStart = intLen
                                        RichTextBoxAlertList.SelectionLength = strLine.Length
                                        If strLine.IndexOf(PvStrAlertSpot, System.StringComparison.OrdinalIgnoreCase) <> -1 Then

                                            RichTextBoxAlertList.SelectionBackColor = Color.Aqua

                                        ElseIf strLine.IndexOf(PvStrAlertSpot, System.StringComparison.OrdinalIgnoreCase) = -1 Then

                                            RichTextBoxAlertList.SelectionBackColor = Color.White

                                        End If

                                    ElseIf intLine Mod 2 <> 0 Then

                                        If intLine = 1 Then

                                            intLen = 0

                                        ElseIf intLine > 1 Then

                                            intLen += strLine.Length + 1

                                        End If

                                        strLine = RichTextBoxAlertList.Lines(intLine - 1)

                                        ' Odd lines are selected and colored only when they
                                        ' contain the prefix; odd lines without it keep the white
                                        ' set by SelectAll.
                                        If strLine.IndexOf(PvStrAlertSpot, System.StringComparison.OrdinalIgnoreCase) <> -1 Then

                                            RichTextBoxAlertList.SelectionLength = 0
                                            RichTextBoxAlertList.SelectionStart = intLen
                                            RichTextBoxAlertList.SelectionLength = strLine.Length

                                            If strLine.IndexOf(PvStrAlertSpot, System.StringComparison.OrdinalIgnoreCase) <> -1 Then
                                                RichTextBoxAlertList.SelectionBackColor = Color.Yellow
                                            ElseIf strLine.IndexOf(PvStrAlertSpot, System.StringComparison.OrdinalIgnoreCase) = -1 Then
                                                RichTextBoxAlertList.SelectionBackColor = Color.White
                                            End If

                                        End If

                                    End If

                                Next

                                ' The sound checkbox gates all audio. Each radio option enables a
                                ' timer rather than playing sound directly.
                                If DialogSettings.CheckBoxSelectedSound.Checked = True Then

                                    If DialogSettings.RadioButtonAlertAlermSound.Checked = True Then

                                        TimerAlertAlermSound.Enabled = True
                                    ElseIf DialogSettings.RadioButtonAlertSound.Checked = True Then

                                        TimerAlertSound.Enabled = True
                                    ElseIf DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = True Then

                                        ' The combined option enables TimerAlertAlermSound, the
                                        ' same timer as the alarm-only option.
                                        TimerAlertAlermSound.Enabled = True
                                    End If

                                End If


                                If DialogSettings.CheckBoxAlertBaloonTip.Checked = True Then
                                    NotifyIconAlert.BalloonTipTitle = ALERT_FOR_JCLUSTER_TITLE
                                    NotifyIconAlert.BalloonTipText = strCallsignToSpot(i) & "  " & strFreqSpot(i) & " (" & strModeSpot(i) & ")  " & strQthNameSpot(i)
                                    ' The argument is the requested display time in milliseconds;
                                    ' the tip shows the callsign, frequency, mode and QTH name of
                                    ' the hit.
                                    NotifyIconAlert.ShowBalloonTip(300)

                                End If

                                If DialogSettings.CheckBoxAlertLineNotify.Checked = True Then

                                    Dim data As String = ALERT_FOR_JCLUSTER_TITLE &
                                        vbCrLf & strCallsignToSpot(i) & "  " & strFreqSpot(i) & " (" & strModeSpot(i) & ")  " & strQthNameSpot(i)


                                    ' The message sent through LineNotify is the alert title
                                    ' followed by one summary line for the spot.
                                    LineNotify(data)

                                End If

                                blHitCompletion = True

                                Me.Text = ""
                                Me.Text = PvStrAppName & "  " & Now & " (Hitしました！)"
                                FormMini.Text = Date.Now.ToString("HH:mm:ss") & " (Hit!)"

                            End If

                            ' This runs for every matching rule, including those that were skipped
                            ' by blHitCompletion, so any hit leaves PvBlSearchFinished False for
                            ' the pass.
                            PvBlSearchFinished = False

                        End If

                    End If

                Next intArray

                ' Clearing the guard after the rule loop lets the next new spot in this pass raise
                ' its own alert.
                If blHitCompletion = True Then

                    blHitCompletion = False

                End If

                ' Clears date, time and callsign of this spot's slot only, so the later new spots
                ' of the same pass are still checked.
                strDateSpot(i) = Nothing
                strTimeSpot(i) = Nothing
                strCallsignToSpot(i) = Nothing

            Else
                ' This is reached only when TaskDateTimeNow2 returns neither False nor True across
                ' its two calls for the slot.
                MsgBox("正しくデータ取得ができません。", MsgBoxStyle.Critical, "例外エラー")

            End If

        Next i

    End Sub

End Class
