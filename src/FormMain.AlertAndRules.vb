' Manages the alert side of the main form: the list of up to twenty hit conditions, the alert
' on/off switch, the checks that decide whether a spot counts as a new hit, and outgoing
' notifications. ButtonSet_Click, ButtonDelete_Click and ButtonAllDelete_Click first force the
' alert off, then change the grid, whose rows always fill from the top because deletes shift later
' rows up. Turning the alert on requires at least one ticked row, resets dtDateTime and
' PvIntAlertSel, and starts TimerSetAlertList. TaskDateTimeNow1 and TaskDateTimeNow2 compare each
' spot's time with dtDateTime, which both radio handlers reset so the next comparison starts from
' the current time.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'LINE NotifyのアドレスはApp.configのLineNotifyUrl、既定は実サービス
    Private Shared ReadOnly LINE_NOTIFY_URL As String = If(System.Configuration.ConfigurationManager.AppSettings("LineNotifyUrl"), "https://notify-api.line.me/api/notify")

    ''' <summary>
    ''' Sends the message as a form-encoded POST with the token from the settings dialog as a bearer
    ''' credential; the False argument to Open makes the request synchronous, so Send blocks the
    ''' caller until the server answers.
    ''' </summary>
    Private Sub LineNotify(message As String)
        Dim token As String = DialogSettings.TextBoxLineNotifyToken.Text
        Dim lineNotify As Object = CreateObject("MSXML2.XMLHTTP")
        lineNotify.Open("POST", LINE_NOTIFY_URL, False)
        lineNotify.setRequestHeader("Authorization", "Bearer " & token)
        lineNotify.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        ' UrlEncode escapes the text so characters such as "&" or "=" cannot split the form field;
        ' for example "a&b c" is sent as "a%26b+c".
        lineNotify.Send("message=" & WebUtility.UrlEncode(message))
    End Sub

    ''' <summary>
    ''' Returns the HTTP status of a request to url. HttpWebRequest throws a WebException for error
    ''' statuses, so the Catch recovers the code from the attached response and rethrows only when
    ''' there is no response at all, such as a name-resolution failure or timeout.
    ''' </summary>
    Private Function GetStatusCode(url As String) As HttpStatusCode
        Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        Dim response As HttpWebResponse = Nothing

        Try
            response = CType(request.GetResponse(), HttpWebResponse)
            Return response.StatusCode
        Catch ex As WebException
            response = CType(ex.Response, HttpWebResponse)
            If response IsNot Nothing Then
                Return response.StatusCode
            Else
                Throw
            End If
        Finally
            ' Runs on both the success and the error path, so the connection is released whichever
            ' response was obtained.
            If response IsNot Nothing Then
                response.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clearing DefaultWebProxy is process-wide, so every later WebRequest in the program also
    ''' bypasses any proxy, not just this check.
    ''' </summary>
    Private Sub PvCheckHttpStatus(url As String)
        ' プロキシの設定を無視
        WebRequest.DefaultWebProxy = Nothing

        ' Any exception rethrown by GetStatusCode is not caught here and reaches the caller.
        Dim statusCode As Integer = GetStatusCode(url)

        ' ステータスコードが 400 番台の場合、エラーコードを表示する
        If statusCode >= 400 Then
            ' The test catches 5xx codes as well as 4xx, so for example 503 also switches the
            ' alert off; checking Off runs RadioButtonAlertOff_CheckedChanged, which stops
            ' TimerTaskSpot.
            RadioButtonAlertOff.Checked = True
            MsgBox("J-Clusterサイトにアクセスできません。", vbCritical, "エラーコード:" & statusCode)
        End If
    End Sub
    Private Sub SearchAlertSel()
        ' The two searches take turns, one per call. Any value other than 0 or 1 runs neither
        ' search. Switching the alert on resets the value to 0, so SearchAlert always runs first.
        Select Case PvIntAlertSel
            Case 0
                SearchAlert()
                PvIntAlertSel = 1
            Case 1
                SearchAlert2()
                PvIntAlertSel = 0
        End Select
    End Sub

    ''' <summary>
    ''' The body is empty, so a call has no effect.
    ''' </summary>
    Private Sub TaskWebView1()

    End Sub

    ''' <summary>
    ''' Returns True when a spot should count as a new hit. Besides the result it writes shared
    ''' fields: the formatted last-hit strings and dateTimeSpot, which holds the parsed spot time
    ''' after the call.
    ''' </summary>
    Private Function TaskDateTimeNow1(strDate As String, strTime As String, strCallsign As String, intCountArray As Integer) As Boolean
        If dtDateTime.ToString("yyyy/MM/dd HH:mm:ss") = "0001/01/01 00:00:00" Then dtDateTime = DateTime.Now   '0001/01/01 00:00:00の判定(ロード直後の条件判断で異常が起きる為)
        ' Both strings come from the reference time, not from the spot being checked.
        strTimeLastHitYearMonth = dtDateTime.ToString("yyyy/MM/dd")
        strTimeLastHitMinSec = dtDateTime.ToString("HH:mm:ss")

        ' strTime is expected as hours and minutes only, so "12:34" becomes "12:34:00"; every
        ' parsed spot time therefore has zero seconds.
        Dim inputDateTime As String = strDate & " " & strTime & ":00"
        Dim format As String = "yyyy/MM/dd HH:mm:ss"
        ' The result of TryParseExact is ignored. On a malformed date or time dateTimeSpot becomes
        ' DateTime.MinValue, which is earlier than any reference time, so the past branch returns
        ' False.
        DateTime.TryParseExact(inputDateTime, format, Nothing, Globalization.DateTimeStyles.AssumeLocal, dateTimeSpot)

        '同一Freq呼び出し信とのヒットは鳴らさない(前回のヒット時間を更新する必要あり) 
        If strCallsign = "" Then Return False
        ' Equality needs an exact tick match; a reference just taken from DateTime.Now almost
        ' never equals a parsed spot time, since the latter always has zero seconds.
        If dtDateTime = dateTimeSpot Then
            'Freqが同じ場合
            If PvStrPastCallsignTo = strCallsign Then '次の検索までのFreq(Callsign)が前回と全く同じであれば、同じFreq呼信はリセットされるまで一環して鳴らさない
                Return False
                'Freqが異なる場合
            ElseIf PvStrPastCallsignTo <> strCallsign And intCountArray > PvIntCountArray Then '上から下に増え且つ現在の時刻と同じ場合
                Return True
            ElseIf PvStrPastCallsignTo <> strCallsign And intCountArray = SPOT_WATCHER_ARRAY Then '上から下に増え且つ現在の時刻と同じ場合
                Return True
            End If
            '時刻が未来の場合
        ElseIf dtDateTime < dateTimeSpot Then
            ' A spot later than the reference, for example 12:35:00 against 12:34:10, is always a
            ' hit, whatever the callsign.
            Return True
            '時刻が過去の場合
        ElseIf dtDateTime > dateTimeSpot Then
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same logic as TaskDateTimeNow1, writing the same shared fields, so whichever runs last
    ''' decides dateTimeSpot and the last-hit strings; a change to one should normally be made to
    ''' both.
    ''' </summary>
    Private Function TaskDateTimeNow2(strDate As String, strTime As String, strCallsign As String, intCountArray As Integer) As Boolean
        If dtDateTime.ToString("yyyy/MM/dd HH:mm:ss") = "0001/01/01 00:00:00" Then dtDateTime = DateTime.Now   '0001/01/01 00:00:00の判定(ロード直後の条件判断で異常が起きる為)
        strTimeLastHitYearMonth = dtDateTime.ToString("yyyy/MM/dd")
        strTimeLastHitMinSec = dtDateTime.ToString("HH:mm:ss")
        Dim inputDateTime As String = strDate & " " & strTime & ":00"
        Dim format As String = "yyyy/MM/dd HH:mm:ss"
        DateTime.TryParseExact(inputDateTime, format, Nothing, Globalization.DateTimeStyles.AssumeLocal, dateTimeSpot)

        '同一Freq呼び出し信とのヒットは鳴らさない(前回のヒット時間を更新する必要あり) 
        If strCallsign = "" Then Return False
        If dtDateTime = dateTimeSpot Then
            'Freqが同じ場合
            If PvStrPastCallsignTo = strCallsign Then '次の検索までのFreq(Callsign)が前回と全く同じであれば、同じFreq呼信はリセットされるまで一環して鳴らさない
                Return False
                'Freqが異なる場合
            ElseIf PvStrPastCallsignTo <> strCallsign And intCountArray > PvIntCountArray Then '上から下に増え且つ現在の時刻と同じ場合
                Return True
            ElseIf PvStrPastCallsignTo <> strCallsign And intCountArray = SPOT_WATCHER_ARRAY Then '上から下に増え且つ現在の時刻と同じ場合
                Return True
            End If
            '時刻が未来の場合
        ElseIf dtDateTime < dateTimeSpot Then
            Return True
            '時刻が過去の場合
        ElseIf dtDateTime > dateTimeSpot Then
            Return False
        End If
    End Function

    ''' <summary>
    ''' End stops the process even if a FormClosing handler cancelled the close, so nothing after
    ''' Close has a chance to keep the application running.
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了XToolStripMenuItem.Click
        '今後の用心の為の簡単なクローズ実行
        Me.Close()
        'クローズに失敗した時は無視して+データなどは完全破棄
        End
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so the dtDateTime reset at the end
    ''' runs either way, while the block only runs when Off becomes selected.
    ''' </summary>
    Private Sub RadioButtonAlertOff_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlertOff.CheckedChanged
        If RadioButtonAlertOff.Checked = True Then
            ' CoreWebView2 must already be initialised here.
            If bl2ndTask = True Then WebView2Main.CoreWebView2.Navigate("file://" & System.Windows.Forms.Application.StartupPath & "/html/temp.html")
            ' Stopping TimerTaskSpot halts the periodic spot checks; the two list radio buttons
            ' are re-enabled because the On handler disabled them.
            TimerTaskSpot.Enabled = False
            RadioButtonNew25.Enabled = True
            RadioButtonSpecialStation25.Enabled = True

            PvBlUnenableAccessSite = False
            TimerUnenableAccessSite.Enabled = False
        End If
        ' Nothing sets dtDateTime to DateTime.MinValue, which TaskDateTimeNow1 and
        ' TaskDateTimeNow2 replace with DateTime.Now on their next call.
        dtDateTime = Nothing
    End Sub

    ''' <summary>
    ''' Switching on is refused unless some row's checkbox in column 0 is ticked; a cell that was
    ''' never set counts as unticked.
    ''' </summary>
    Private Sub RadioButtonAlertOn_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlertOn.CheckedChanged
        If RadioButtonAlertOn.Checked = True Then
            Dim bldatacheck As Boolean
            For intArray As Integer = 0 To SET_ALERT_ARRAY
                If DataGridViewSetAlertList.Rows(intArray).Cells(0).Value = True Then
                    bldatacheck = True
                    Exit For
                End If
            Next
            ' Setting Off runs its handler, which also clears dtDateTime and stops TimerTaskSpot.
            If bldatacheck = False Then
                RadioButtonAlertOn.Checked = False
                RadioButtonAlertOff.Checked = True
            Else
                ' The list selection stays locked while alerts run, so the set of conditions being
                ' watched cannot be switched mid-run.
                RadioButtonNew25.Enabled = False
                RadioButtonSpecialStation25.Enabled = False

                dtDateTime = Nothing
                'WebView21st(総務省)の起動 
                PvIntAlertSel = 0
                ' Starting TimerSetAlertList is the last step, after the reference time and search
                ' order have been reset.
                TimerSetAlertList.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the condition grid before loading options. Column 0 is the tick box; ColumnCount = 8
    ''' then adds text columns 1 to 7, which ButtonSet_Click fills as: marker, callsign to,
    ''' frequency, QTH name, mode, comment, callsign from.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeAsync()
        '初期起動時にWebView2の初期化

        Dim ColumnCheck As New DataGridViewCheckBoxColumn
        DataGridViewSetAlertList.Columns.Add(ColumnCheck)
        DataGridViewSetAlertList.ColumnCount = 8
        ' Twenty rows, indices 0 to 19. The loops and the bl arrays that run to SET_ALERT_ARRAY rely
        ' on this count.
        DataGridViewSetAlertList.RowCount = 20
        For intArray As Integer = 0 To SET_ALERT_ARRAY
            DataGridViewSetAlertList.Rows(intArray).Cells(1).Value = My.Resources.hit_blank '右マーク
        Next
        ' Showing then hiding FormMini creates it and runs its Load once while keeping it out of
        ' view.
        FormMini.Show()
        FormMini.Visible = False
        PlLoadOptions()
        ' Keeps the caption as it stands when loading finishes.
        PvStrAppName = Me.Text

    End Sub

    ''' <summary>
    ''' Adds a new condition, or, when PvBlEditAlertNow is set, overwrites every selected row with
    ''' the current inputs. Any empty input is stored as the literal "ALL".
    ''' </summary>
    Private Sub ButtonSet_Click(sender As Object, e As EventArgs) Handles ButtonSet.Click
        ' Switching alerts off first runs the Off handler, which stops TimerTaskSpot before the
        ' grid changes.
        If RadioButtonAlertOn.Checked Then
            RadioButtonAlertOff.Checked = True
        End If

        ' Because rows fill from the top, a callsign in the last row means all twenty slots are
        ' taken; a Nothing or empty cell compares equal to Nothing here and counts as free.
        ' Editing is still allowed when the list is full.
        If DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(2).Value <> Nothing And PvBlEditAlertNow = False Then
            MsgBox("すでに" & 20 & "件登録済みです。", vbCritical, "登録エラー")
            Exit Sub
        End If
        Select Case PvBlEditAlertNow
            Case True
                If PvBlEditAlertNow = True Then
                    ' Marks the indices of the selected rows so the loop below can visit them in
                    ' order; only whole-row selections appear in SelectedRows.
                    Dim bl(SET_ALERT_ARRAY) As Boolean
                    For Each row As DataGridViewRow In DataGridViewSetAlertList.SelectedRows
                        bl(row.Index) = True
                    Next
                    For intSelAry As Integer = 0 To SET_ALERT_ARRAY
                        If bl(intSelAry) = True Then
                            If Me.TextBoxCallsignTo.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(2).Value = "ALL"
                            ElseIf Not Me.TextBoxCallsignTo.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(2).Value = TextBoxCallsignTo.Text
                            End If
                            If Me.ComboBoxFreq.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(3).Value = "ALL"
                            ElseIf Not Me.ComboBoxFreq.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(3).Value = ComboBoxFreq.Text
                            End If
                            If Me.TextBoxQthName.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(4).Value = "ALL"
                            ElseIf Not Me.TextBoxQthName.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(4).Value = TextBoxQthName.Text
                            End If
                            If Me.ComboBoxMode.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(5).Value = "ALL"
                            ElseIf Not Me.ComboBoxMode.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(5).Value = ComboBoxMode.Text
                            End If
                            If Me.TextBoxComment.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(6).Value = "ALL"
                            ElseIf Not Me.TextBoxComment.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(6).Value = TextBoxComment.Text
                            End If
                            If Me.TextBoxCallsignFrom.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(7).Value = "ALL"
                            ElseIf Not Me.TextBoxCallsignFrom.Text = "" Then
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(7).Value = TextBoxCallsignFrom.Text
                            End If
                        End If
                    Next
                    ' Edit mode lasts for a single Set; the next Set adds a new row unless edit
                    ' mode is entered again.
                    PvBlEditAlertNow = False
                End If
            Case Else
                ' Writes into the first row whose callsign-to cell is empty and then stops: with
                ' rows 0 to 2 filled, the new condition lands in row 3. Column 0 is not written,
                ' so a new row starts unticked and does not count when alerts are switched on.
                For intSelAry As Integer = 0 To SET_ALERT_ARRAY
                    If DataGridViewSetAlertList.Rows(intSelAry).Cells(2).Value = "" Then
                        If Me.TextBoxCallsignTo.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(2).Value = "ALL"
                        ElseIf Not Me.TextBoxCallsignTo.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(2).Value = TextBoxCallsignTo.Text
                        End If
                        If Me.ComboBoxFreq.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(3).Value = "ALL"
                        ElseIf Not Me.ComboBoxFreq.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(3).Value = ComboBoxFreq.Text
                        End If
                        If Me.TextBoxQthName.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(4).Value = "ALL"
                        ElseIf Not Me.TextBoxQthName.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(4).Value = TextBoxQthName.Text
                        End If
                        If Me.ComboBoxMode.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(5).Value = "ALL"
                        ElseIf Not Me.ComboBoxMode.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(5).Value = ComboBoxMode.Text
                        End If
                        If Me.TextBoxComment.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(6).Value = "ALL"
                        ElseIf Not Me.TextBoxComment.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(6).Value = TextBoxComment.Text
                        End If
                        If Me.TextBoxCallsignFrom.Text = "" Then
                            DataGridViewSetAlertList.Rows(intSelAry).Cells(7).Value = "ALL"
                            Exit For
                        ElseIf Not Me.TextBoxCallsignFrom.Text = "" Then
                            ' The enclosing ElseIf already guarantees a non-empty value, so only
                            ' the Else branch can run.
                            If Me.TextBoxCallsignFrom.Text = "" Then
                                Exit For
                            Else
                                DataGridViewSetAlertList.Rows(intSelAry).Cells(7).Value = TextBoxCallsignFrom.Text
                                Exit For
                            End If
                        End If
                    End If
                Next
        End Select

        ' When the box is ticked, the inputs are cleared so the next condition starts blank.
        If CheckBoxClearAllSet.Checked = True Then
            TextBoxCallsignTo.Text = ""
            ComboBoxFreq.Text = ""
            TextBoxQthName.Text = ""
            ComboBoxMode.Text = ""
            TextBoxComment.Text = ""
            TextBoxCallsignFrom.Text = ""
        End If
        ' The list is saved under a tag chosen by the selected list type; if neither radio button
        ' is checked, nothing is saved.
        If RadioButtonNew25.Checked Then
            PvSaveCsvFile("END_SAVE_NEW25")
        ElseIf RadioButtonSpecialStation25.Checked Then
            PvSaveCsvFile("END_SAVE_SP25")
        End If
        ' Returns focus to the first input, ready for the next entry.
        TextBoxCallsignTo.Select()
    End Sub

    ''' <summary>
    ''' Removes the selected rows and shifts later rows up, keeping filled rows contiguous from row
    ''' 0, the rule ButtonSet_Click relies on. Unlike ButtonSet_Click, nothing is saved to CSV here.
    ''' </summary>
    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        ' With twenty rows, row i+1 is copied into row i for i up to 18, so row 19 is the last
        ' source row.
        Const DELETE_LINE_NO_MAX As Integer = 18

        Dim bl(SET_ALERT_ARRAY) As Boolean
        If RadioButtonAlertOn.Checked Then
            RadioButtonAlertOff.Checked = True
        End If
        For Each row As DataGridViewRow In DataGridViewSetAlertList.SelectedRows
            bl(row.Index) = True
        Next
        ' Working from the bottom keeps the marks valid: rows above the one being removed do not
        ' move, and bl is shifted together with the grid. For rows 3 and 5 selected, row 5 goes
        ' first (rows 6 to 19 move up to 5 to 18), then row 3, leaving two empty rows at the
        ' bottom.
        For intSelAry As Integer = SET_ALERT_ARRAY To 0 Step -1
            If bl(intSelAry) = True Then
                ' Row 0 and the middle rows use the same shift; only the start index differs.
                If intSelAry = 0 Then
                    For intAlertListDno As Integer = 0 To DELETE_LINE_NO_MAX
                        bl(intAlertListDno) = bl(intAlertListDno + 1)
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(0).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(0).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(1).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(1).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(2).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(2).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(3).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(3).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(4).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(4).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(5).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(5).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(6).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(6).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(7).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(7).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(0).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(1).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(2).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(3).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(4).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(5).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(6).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(7).Value = Nothing
                        bl(intAlertListDno + 1) = False
                    Next
                ElseIf intSelAry > 0 And intSelAry < SET_ALERT_ARRAY Then
                    For intAlertListDno As Integer = intSelAry To DELETE_LINE_NO_MAX
                        bl(intAlertListDno) = bl(intAlertListDno + 1)
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(0).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(0).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(1).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(1).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(2).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(2).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(3).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(3).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(4).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(4).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(5).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(5).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(6).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(6).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno).Cells(7).Value = DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(7).Value
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(0).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(1).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(2).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(3).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(4).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(5).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(6).Value = Nothing
                        DataGridViewSetAlertList.Rows(intAlertListDno + 1).Cells(7).Value = Nothing
                        bl(intAlertListDno + 1) = False
                    Next
                ElseIf intSelAry = SET_ALERT_ARRAY Then
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(0).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(1).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(2).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(3).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(4).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(5).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(6).Value = Nothing
                    DataGridViewSetAlertList.Rows(SET_ALERT_ARRAY).Cells(7).Value = Nothing
                    bl(SET_ALERT_ARRAY) = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks for confirmation, switches alerts off, then empties all twenty rows.
    ''' </summary>
    Private Sub ButtonAllDelete_Click(sender As Object, e As EventArgs) Handles ButtonAllDelete.Click
        If MsgBox("ヒット条件全てを削除しますか ？", vbYesNo + vbQuestion, "Confirmation") = vbYes Then
            If RadioButtonAlertOn.Checked Then
                RadioButtonAlertOff.Checked = True
            End If

            For intArrayNo As Integer = 0 To SET_ALERT_ARRAY
                ' The tick box is set to False rather than Nothing; emptied callsign cells count
                ' as free slots for ButtonSet_Click.
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(0).Value = False
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(1).Value = Nothing
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(2).Value = Nothing
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(3).Value = Nothing
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(4).Value = Nothing
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(5).Value = Nothing
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(6).Value = Nothing
                DataGridViewSetAlertList.Rows(intArrayNo).Cells(7).Value = Nothing
            Next
        End If
    End Sub

End Class
