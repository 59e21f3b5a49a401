' Checks newly fetched cluster spots against the alert list in the grid and reacts when a spot
' matches. TimerSetAlertList_Tick copies each grid row into per-row criteria arrays, turning some
' band labels into frequency prefixes, and then points WebView2Main at a dashboard page.
' WebView2Main_NavigationCompleted counts completions and starts TimerTaskSpot2 on every second
' one. SearchAlert walks the spot slots, lists each new spot, and checks it against every enabled
' row. On a spot's first matching row it adds a highlighted history line, plays a sound, and shows
' a balloon or sends a LINE message. The row arrays, indexed 0 to SET_ALERT_ARRAY, must be filled
' by the timer before SearchAlert reads them, and the grid must hold that many rows.
Imports System.Text.RegularExpressions
Imports Microsoft.Web.WebView2.Core


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ' 自動アラートサーチ用アラートリスト変数 SET_ALERT_ARRAY=配列の上限 (20個)

    ' アラートヒットフラグ

    ' 配列ビット用フラグ

    ' ワイド配列スポット情報

    ' アラートビープ音連続発生防止のためのフラグ

    Private Sub SearchAlert()
        ' Static locals keep their value between calls, but each one here is reassigned before it
        ' is read, so it only holds the old text while a box is rebuilt.
        Static StaticStrSpotInfo As String
        Static StaticStrAlertList As String
        ' Limits the hit actions to one per spot: it is set by the first matching row and cleared
        ' after the row loop.
        Dim blHitOnce As Boolean
        ' Once set, by either branch, the "no update" title is not written again in this call, so
        ' a slot that is not new cannot overwrite the "update" title that an earlier new spot set.
        Dim blHitTweet As Boolean
        Dim ii As Integer = 0
        Dim count As Integer
        ' A 1-based line counter for the history highlighting pass.
        Dim ch As Integer
        ' アラートリストヒットフラグクリア
        For ii = 0 To SET_ALERT_ARRAY
            ' Resets every row flag before any spot is checked. The row loop below also resets
            ' each row it reaches, but it can stop early.
            blHitAlertList(ii) = False
        Next

        ' JClusterスポット情報を照合する ワイドスポット情報を回してスポット情報が
        ' アラートリストと一致するか確認する

        ' 最新の情報をサーチする場合情報を取得してまだ表示していないデータが対象◆20210101
        For ii = 0 To SPOT_WATCHER_ARRAY

            ' TaskDateTimeNow1 decides whether slot ii holds a spot that has not been shown yet.
            ' It is called a second time in the ElseIf, so the error branch at the end runs only
            ' when the two calls give different answers.
            If Not TaskDateTimeNow1(strDateSpot(ii), strTimeSpot(ii), strCallsignToSpot(ii), ii) Then


                ' スポット情報がまだ入ってないときは処理しない◆20210101
                If blHitTweet = False Then 'これを追加してリロード時に更新情報ないアナウンス差し込み
                    blHitTweet = True 'これを追加してリロード時に更新情報ないアナウンス差し込み
                    Text = ""
                    Text = PvStrAppName & "  " & Now & " (更新情報なし)"
                    FormMini.Text = DateTime.Now.ToString("HH:mm:ss") & " (更新なし)"
                End If

            ElseIf TaskDateTimeNow1(strDateSpot(ii), strTimeSpot(ii), strCallsignToSpot(ii), ii) Then

                ' The last new spot processed sets this value: True here, and False again if one
                ' of its rows hits.
                PvBlSearchFinished = True 'サーチ終了後に自動モード実行後の実行周期をコントロールしてる

                Text = ""
                Text = PvStrAppName & "  " & Now & " (更新情報あり)"
                FormMini.Text = DateTime.Now.ToString("HH:mm:ss") & " (更新あり)"

                ' Spots are added at the bottom with the caret scrolled to the end, so the newest
                ' spot stays in view. The alert history below instead puts the newest line at the
                ' top.
                If Me.RichTextBoxSpotInfo.TextLength = 0 Then
                    Me.RichTextBoxSpotInfo.Text = Me.strTimeSpot(ii) & " | " & Me.strCallsignToSpot(ii) & " | " & Me.strFreqSpot(ii) & " (" & Me.strModeSpot(ii) & ") | " & Me.strQthNameSpot(ii) & " [" & Me.strQthSpot(ii) & " ]"
                ElseIf Me.RichTextBoxSpotInfo.TextLength > 0 Then
                    StaticStrSpotInfo = RichTextBoxSpotInfo.Text
                    Me.RichTextBoxSpotInfo.Clear()
                    Me.RichTextBoxSpotInfo.Text = StaticStrSpotInfo & vbCrLf & Me.strTimeSpot(ii) & " | " & Me.strCallsignToSpot(ii) & " | " & Me.strFreqSpot(ii) & " (" & Me.strModeSpot(ii) & ") | " & Me.strQthNameSpot(ii) & " [" & Me.strQthSpot(ii) & " ]"

                    RichTextBoxSpotInfo.SelectionStart = RichTextBoxSpotInfo.TextLength
                    RichTextBoxSpotInfo.Select()
                    RichTextBoxSpotInfo.ScrollToCaret()
                End If

                ' Keeps the callsign and slot index of the last new spot in the form's shared
                ' state.
                PvStrPastCallsignTo = strCallsignToSpot(ii) 'tweetがあったときにコールサインを記録
                PvIntCountArray = ii
                dtDateTime = dateTimeSpot

                blHitTweet = True 'ツイートがひかかってブロックに入った

                'JCluster スポット情報と照合する アラートリスト(配列)を回してスポット情報がアラートリストにあるか確認する
                For count = 0 To SET_ALERT_ARRAY
                    ' The flag is inverted: False means the row still matches, and every failed
                    ' criterion sets it to True. The row counts as a hit only if all six checks
                    ' leave it False.
                    blHitAlertList(count) = False
                    ' チェックボックスがfalseならアラートとしない 空行の場合ループを抜ける
                    If DataGridViewSetAlertList.Rows(count).Cells(0).Value = False Then

                        ' The count test always holds inside this loop, so only the callsign
                        ' decides. An unchecked row with no callsign ends the row scan for this
                        ' spot. An unchecked row with a callsign is just marked as no hit.
                        If count <= SET_ALERT_ARRAY And
                        strCallsignTo(count) = Nothing Then
                            Exit For
                        Else
                            blHitAlertList(count) = True
                        End If
                    ElseIf DataGridViewSetAlertList.Rows(count).Cells(0).Value = True Then
                        ' ********************************************************************************
                        ' アラート検索のコールサインvsスポット情報
                        If strCallsignTo(count) = "ALL" Or strCallsignToSpot(ii).IndexOf(strCallsignTo(count), StringComparison.OrdinalIgnoreCase) <> -1 Then
                            ' "ALL" or any case-insensitive substring of the spotted callsign
                            ' counts as a match, so "ja1" matches "JA1ABC".
                            blCallsignTo(count) = True
                        ElseIf strCallsignToSpot(ii).IndexOf(strCallsignTo(count), StringComparison.OrdinalIgnoreCase) = -1 Then
                            blHitAlertList(count) = True
                        End If

                        ' アラート検索の周波数vsスポット情報 ◆20210102
                        ' 周波数は全て文字列として格納されている
                        Select Case strFreq(count)
                            ' The spot frequency is kHz text with comma thousands separators, so
                            ' each band label is matched against the leading digits of that text.
                            Case "ALL"
                                blFreq(count) = True
                            Case "1.9M"
                                ' "1,910.0" matches the 1,800 to 1,999 range. "1,296,000.0" does
                                ' not, because its third character is 2.
                                If Regex.IsMatch(strFreqSpot(ii), "^1,[8-9]") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "3.5M"
                                ' Covers 3,500 to 3,899 kHz, for example "3,573.0".
                                If Regex.IsMatch(strFreqSpot(ii), "^3,[5-8]") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "28M"
                                ' Covers 28,000 to 29,999 kHz. The comma in third place keeps
                                ' "2,4..." from matching.
                                If Regex.IsMatch(strFreqSpot(ii), "^2[8-9],") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "50M"
                                ' Covers 50,000 to 53,999 kHz.
                                If Regex.IsMatch(strFreqSpot(ii), "^5[0-3],") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "144M"
                                ' Covers 144,000 to 145,999 kHz.
                                If Regex.IsMatch(strFreqSpot(ii), "^14[4-5],") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "430M"
                                ' Covers 430,000 to 439,999 kHz.
                                If Regex.IsMatch(strFreqSpot(ii), "^43[0-9],") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "1.2G"
                                ' Targets 1,260,000 to 1,299,999 kHz. For example "1,295,000.0"
                                ' gives "1,2" + "9" + "5" + ",".
                                If Regex.IsMatch(strFreqSpot(ii), "^1,2[6-9}][0-9],") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            Case "2.4G"
                                ' Covers 2,400,000 to 2,449,999 kHz.
                                If Regex.IsMatch(strFreqSpot(ii), "^2,4[0-4][0-9],") = True Then
                                    blFreq(count) = True
                                Else
                                    blHitAlertList(count) = True
                                End If
                            ' Any other band arrives already turned into a prefix such as "7," or
                            ' "14," by TimerSetAlertList_Tick. It is matched at the start of the
                            ' frequency text.
                            Case Else
                                ' The prefix ends with a comma, so "14," matches "14,074.0" but
                                ' not "144,174.0".
                                If strFreqSpot(ii).StartsWith(strFreq(count), StringComparison.OrdinalIgnoreCase) Then
                                    blFreq(count) = True
                                ElseIf Not strFreqSpot(ii).StartsWith(strFreq(count), StringComparison.OrdinalIgnoreCase) Then
                                    blHitAlertList(count) = True
                                End If
                        End Select

                        ' アラート検索のQTH名vsスポット情報
                        'Version2からスポット情報にQTH名が表示されるようになった
                        If strQthName(count) = "ALL" Or
                        strQthSpot(ii).IndexOf(strQthName(count), StringComparison.OrdinalIgnoreCase) <> -1 Or
                        strQthNameSpot(ii).IndexOf(strQthName(count), StringComparison.OrdinalIgnoreCase) <> -1 Then
                            ' The QTH criterion is looked for in both the QTH code and the QTH
                            ' name of the spot, so either one is enough.
                            blQthName(count) = True
                        ElseIf strQthSpot(ii).IndexOf(strQthName(count), StringComparison.OrdinalIgnoreCase) = -1 Or
                            strQthNameSpot(ii).IndexOf(strQthName(count), StringComparison.OrdinalIgnoreCase) = -1 Then
                            ' This branch is reached only when neither field contains the text, so
                            ' the Or condition is always true here.
                            blHitAlertList(count) = True
                        End If

                        ' アラート検索のmodeVSスポット情報 ALLも含む
                        If strMode(count) = "ALL" Or strModeSpot(ii).IndexOf(strMode(count), StringComparison.OrdinalIgnoreCase) <> -1 Then
                            ' This is a substring match, so "FT" matches both "FT8" and "FT4".
                            blMode(count) = True
                        ElseIf strModeSpot(ii).IndexOf(strMode(count), StringComparison.OrdinalIgnoreCase) = -1 Then
                            blHitAlertList(count) = True
                        End If

                        ' アラート検索のコメントVSスポット情報 ALLも含む
                        If strComments(count) = "ALL" Or strCommentsSpot(ii).IndexOf(strComments(count), StringComparison.OrdinalIgnoreCase) <> -1 Then
                            ' The comment criterion is also a case-insensitive substring of the
                            ' spot's comment text.
                            blComments(count) = True
                        ElseIf strCommentsSpot(ii).IndexOf(strComments(count), StringComparison.OrdinalIgnoreCase) = -1 Then
                            blHitAlertList(count) = True
                        End If

                        ' アラート検索のあらかじめサーチコールサインVSスポット情報 ◆20110828 
                        ' ALLも含む　◆20111011
                        If strCallSignFrom(count) = "ALL" Or
                        strCallSignFromSpot(ii).IndexOf(strCallSignFrom(count), StringComparison.OrdinalIgnoreCase) <> -1 Or
                        strQthFromSpot(ii).IndexOf(strCallSignFrom(count), StringComparison.OrdinalIgnoreCase) <> -1 Then
                            ' The "from" criterion is looked for in both the spotter's callsign
                            ' and the spotter's QTH.
                            blCallSignFrom(count) = True
                        ElseIf strCallSignFromSpot(ii).IndexOf(strCallSignFrom(count), StringComparison.OrdinalIgnoreCase) = -1 Or
                            strQthFromSpot(ii).IndexOf(strCallSignFrom(count), StringComparison.OrdinalIgnoreCase) = -1 Then
                            blHitAlertList(count) = True
                        End If

                        ' ********************************************************************************

                        'ヒット判定 blHitAlertListがFalseのままならヒットと判定する
                        If blHitAlertList(count) = False Then

                            ' アラート時処理はじめ↓↓↓ ヒットした時のアクション
                            'これ↓でONOFFして二度鳴り問題を回避
                            If blHitOnce = False Then
                                'アラートスポット青点滅スタート
                                TimerHitAlertListBlink.Enabled = True
                                ' Marks this spot slot as hit. This is separate from the per-row
                                ' flags, which are cleared on the next search.
                                blHitSpot(ii) = True
                                'アラートスポットの履歴を上に表示 ◆20120229 
                                If RichTextBoxAlertList.TextLength = 0 Then
                                    ' Each history line has date, time, callsign, frequency, QTH
                                    ' name and code, mode, comment and spotter. PvStrAlertSpot
                                    ' keeps the "date time | " prefix that the highlighting pass
                                    ' looks for.
                                    RichTextBoxAlertList.Text = strDateSpot(ii) & " " & strTimeSpot(ii) & " | " & strCallsignToSpot(ii) & " | " & strFreqSpot(ii) & " | " & strQthNameSpot(ii) & " [" & strQthSpot(ii) & " ] (" & strModeSpot(ii) & ") | " & strCommentsSpot(ii) & " | " & strCallSignFromSpot(ii) & " [" & strQthFromSpot(ii) & " ]"

                                    StaticStrAlertList = RichTextBoxAlertList.Text
                                    PvStrAlertSpot = strDateSpot(ii) & " " & strTimeSpot(ii) & " | "

                                ElseIf RichTextBoxAlertList.TextLength > 0 Then

                                    StaticStrAlertList = RichTextBoxAlertList.Text
                                    RichTextBoxAlertList.Clear()
                                    RichTextBoxAlertList.Text = strDateSpot(ii) & " " & strTimeSpot(ii) & " | " & strCallsignToSpot(ii) & " | " & strFreqSpot(ii) & " | " & strQthNameSpot(ii) & " [" & strQthSpot(ii) & " ] (" & strModeSpot(ii) & ") | " & strCommentsSpot(ii) & " | " & strCallSignFromSpot(ii) & " [" & strQthFromSpot(ii) & " ]" & vbCrLf & StaticStrAlertList
                                    PvStrAlertSpot = strDateSpot(ii) & " " & strTimeSpot(ii) & " | "

                                End If

                                ' RichTextBox HitAlert(色付け)
                                'まず背景を全部白にもどす
                                Dim lineCount As Integer = RichTextBoxAlertList.Lines.Length
                                ' Each colouring pass starts from an all-white background, so only
                                ' lines with the current prefix stay highlighted.
                                Dim position As Integer
                                Dim line As String
                                RichTextBoxAlertList.SelectAll()
                                RichTextBoxAlertList.SelectionBackColor = Color.White
                                RichTextBoxAlertList.SelectionLength = 0

                                For ch = 1 To lineCount
                                    If ch Mod 2 = 0 Then '偶数行
                                        ' Even lines add the length of the line before, which the
                                        ' previous odd step set, and are then coloured Aqua on a
                                        ' match or reset to White.
                                        position += line.Length + 1
                                        line = RichTextBoxAlertList.Lines(ch - 1)
                                        RichTextBoxAlertList.SelectionLength = 0 'ジャンプ
                                        RichTextBoxAlertList.SelectionStart = position 'position が初期化されていないと落ちる
                                        RichTextBoxAlertList.SelectionLength = line.Length
                                        If line.IndexOf(PvStrAlertSpot, StringComparison.OrdinalIgnoreCase) <> -1 Then
                                            RichTextBoxAlertList.SelectionBackColor = Color.Aqua
                                        ElseIf line.IndexOf(PvStrAlertSpot, StringComparison.OrdinalIgnoreCase) = -1 Then
                                            RichTextBoxAlertList.SelectionBackColor = Color.White
                                        End If
                                    ElseIf ch Mod 2 Then '奇数行
                                        If ch = 1 Then
                                            position = 0
                                        ElseIf ch > 1 Then
                                            position += line.Length + 1 '前の行情報を足す
                                        End If
                                        line = RichTextBoxAlertList.Lines(ch - 1)
                                        If line.IndexOf(PvStrAlertSpot, StringComparison.OrdinalIgnoreCase) <> -1 Then
                                            RichTextBoxAlertList.SelectionLength = 0 'ジャンプ
                                            RichTextBoxAlertList.SelectionStart = position
                                            RichTextBoxAlertList.SelectionLength = line.Length
                                            If line.IndexOf(PvStrAlertSpot, StringComparison.OrdinalIgnoreCase) <> -1 Then
                                                RichTextBoxAlertList.SelectionBackColor = Color.Yellow
                                            ElseIf line.IndexOf(PvStrAlertSpot, StringComparison.OrdinalIgnoreCase) = -1 Then
                                                RichTextBoxAlertList.SelectionBackColor = Color.White
                                            End If
                                        End If
                                    End If
                                    ' Clears the selection after each line so the caret holds no
                                    ' selected text when the loop ends.
                                    RichTextBoxAlertList.SelectionLength = 0
                                Next ch
                                ' The combined alarm-and-sound option enables only
                                ' TimerAlertAlermSound here, the same as the alarm-only option.
                                If DialogSettings.CheckBoxSelectedSound.Checked = True Then
                                    If DialogSettings.RadioButtonAlertAlermSound.Checked = True Then
                                        TimerAlertAlermSound.Enabled = True 'ダイアログサウンド有効
                                    ElseIf DialogSettings.RadioButtonAlertSound.Checked = True Then
                                        TimerAlertSound.Enabled = True 'ダイアログサウンド有効
                                    ElseIf DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = True Then
                                        TimerAlertAlermSound.Enabled = True
                                    End If
                                End If
                                ' The balloon and the LINE message use the same summary of
                                ' callsign, frequency, mode and QTH name.
                                If DialogSettings.CheckBoxAlertBaloonTip.Checked = True Then 'バルーンTip通知
                                    NotifyIconAlert.BalloonTipTitle = ALERT_FOR_JCLUSTER_TITLE
                                    NotifyIconAlert.BalloonTipText = strCallsignToSpot(ii) & "  " & strFreqSpot(ii) & " (" & strModeSpot(ii) & ")  " & strQthNameSpot(ii)
                                    NotifyIconAlert.ShowBalloonTip(300)
                                End If
                                If DialogSettings.CheckBoxAlertLineNotify.Checked = True Then
                                    LineNotify(ALERT_FOR_JCLUSTER_TITLE & vbCrLf & strCallsignToSpot(ii) & "  " & strFreqSpot(ii) & " (" & strModeSpot(ii) & ")  " & strQthNameSpot(ii))
                                End If
                                ' Later matching rows for this spot skip the actions, but they
                                ' still set PvBlSearchFinished to False.
                                blHitOnce = True
                                Text = ""
                                Text = PvStrAppName & "  " & Now & " (Hitしました！)"
                                FormMini.Text = DateTime.Now.ToString("HH:mm:ss") & " (Hit!)"
                            End If
                            ' アラート時処理おわり↑↑↑

                            PvBlSearchFinished = False 'サーチ終了後に自動モード実行後の実行周期をコントロールしてる
                        End If
                    End If

                Next count

                ' Clears the flag so the next new spot can alert again.
                If blHitOnce = True Then
                    blHitOnce = False
                End If

                'ワイドスポット情報クリア
                ' Only this spot's slot is cleared, so the later new spots of the fetch are still
                ' checked.
                strDateSpot(ii) = Nothing
                ' Only date, time and callsign are cleared. The other fields of the slot keep
                ' their text until they are overwritten.
                strTimeSpot(ii) = Nothing
                strCallsignToSpot(ii) = Nothing
            Else
                ' Shown when the two TaskDateTimeNow1 calls for this slot disagree.
                MsgBox("正しくデータ取得ができません。", MsgBoxStyle.Critical, "例外エラー")
            End If
        Next
    End Sub

    Private Sub TimerSearchAlert_Tick(sender As Object, e As EventArgs) Handles TimerSearchAlert.Tick

    End Sub
#Region "TimerSetAlertList"

    ' アラートリストの内容を最新のものに更新する

    Private Sub TimerSetAlertList_Tick(sender As Object, e As EventArgs) Handles TimerSetAlertList.Tick

        ' ◆20110828 
        Dim ic As Integer = 0
        ' Reads grid rows 0 to SET_ALERT_ARRAY, so the grid must contain at least that many rows.
        ' Column 1 is never read.
        For ic = 0 To SET_ALERT_ARRAY

            ' アラートリストの表データを配列に書き込む
            strSelected(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(0).Value)
            strCallsignTo(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(2).Value)
            strFreq(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(3).Value)
            ' The 1.9M, 3.5M and 28M to 2.4G labels stay as they are so SearchAlert can take its
            ' pattern branch. 7M to 24M become a kHz prefix with a comma, for example "14M"
            ' becomes "14,", which matches "14,074.0". A label kept here needs its own case in
            ' SearchAlert, or it falls through to the plain prefix match.
            Select Case strFreq(ic)
                Case "1.9M"
                    strFreq(ic) = "1.9M"
                Case "3.5M"
                    strFreq(ic) = "3.5M"
                Case "7M"
                    strFreq(ic) = "7,"
                Case "10M"
                    strFreq(ic) = "10,"
                Case "14M"
                    strFreq(ic) = "14,"
                Case "18M"
                    strFreq(ic) = "18,"
                Case "21M"
                    strFreq(ic) = "21,"
                Case "24M"
                    strFreq(ic) = "24,"
                Case "28M"
                    strFreq(ic) = "28M"
                Case "50M"
                    strFreq(ic) = "50M"
                Case "144M"
                    strFreq(ic) = "144M"
                Case "430M"
                    strFreq(ic) = "430M"
                Case "1.2G"
                    strFreq(ic) = "1.2G"
                Case "2.4G"
                    strFreq(ic) = "2.4G"
            End Select

            ' The cell values are taken as they are. Only the frequency text is normalised above.
            strQthName(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(4).Value)
            strMode(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(5).Value)
            strComments(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(6).Value)
            strCallSignFrom(ic) = CStr(DataGridViewSetAlertList.Rows(ic).Cells(7).Value)

        Next
        bl2ndTask = True
        ' If neither dashboard option is checked, no page is loaded and no NavigationCompleted
        ' follows from this tick. Navigate needs CoreWebView2 to be initialised already.
        If RadioButtonNew25.Checked = True Then
            WebView2Main.CoreWebView2.Navigate(JCLUSTER_DASHBOARD_URL_NEW25)
        ElseIf RadioButtonSpecialStation25.Checked = True Then
            WebView2Main.CoreWebView2.Navigate(JCLUSTER_DASHBOARD_URL_SS25)
        End If
        'ミニウィンドウ表示
        If DialogSettings.CheckBoxAlertMiniWindow.Checked And
            RadioButtonAlertOn.Checked = True Then
            ' The mini window replaces the minimised main window only while alerting is on and the
            ' setting is checked.
            WindowState = FormWindowState.Minimized 'Windowを最小化する
            'アラート中止ボタンミニウィンドウ　表示切り替え
            If TimerAlertAlermSound.Enabled = True Or
            TimerAlertSound.Enabled = True Then
                ' While an alert sound timer is running, the abort button takes the place of the
                ' auto-open checkbox.
                FormMini.CheckBoxOpenMainWindowAuto.Visible = False
                FormMini.ButtonAbortAlert.Visible = True
            End If
            FormMini.Visible = True
            FormMini.TopMost = True
        End If

        ' Started here, at the same time as the navigation.
        TimerUnenableAccessSite.Enabled = True ' サイトにアクセスできない対応 '★20210505

        ' The tick disables its own timer, so each enabling produces a single refresh.
        TimerSetAlertList.Enabled = False

    End Sub

#End Region

    ' WebView2が終わった時の処理
    ' https://docs.microsoft.com/en-us/microsoft-edge/webview2/

    ' WebView2がナビゲーション完了時

    Private Sub WebView2Main_NavigationCompleted(ByVal sender As Object, ByVal e As CoreWebView2NavigationCompletedEventArgs) Handles WebView2Main.NavigationCompleted 'WebView2完了イベント
        ' A Static local, so the toggle lasts across events and runs of the search.
        Static StaticBlFirstCompleted As Boolean

        ' Completions are counted only while alerting is on and TimerTaskSpot is stopped. At other
        ' times the toggle keeps its state.
        If RadioButtonAlertOn.Checked = True And TimerTaskSpot.Enabled = False Then

            ' StaticBlFirstCompleted keeps its value across calls and flips on each counted
            ' completion. The first sets PvBlUnenableAccessSite; the second clears it and starts
            ' TimerTaskSpot2, so TimerTaskSpot2 starts on every second completion.
            If StaticBlFirstCompleted = False Then
                ' サイトにアクセスできない対応 '★20210505
                StaticBlFirstCompleted = True
                PvBlUnenableAccessSite = True
            ElseIf StaticBlFirstCompleted = True Then
                PvBlUnenableAccessSite = False
                TimerTaskSpot2.Enabled = True
                StaticBlFirstCompleted = False
            End If

            ' The toggle has already flipped, so a failed navigation still counts as one of the
            ' two completions.
            If e.WebErrorStatus = CoreWebView2WebErrorStatus.CannotConnect Then ' WebViewエラーならば

                MsgBox("インターネットにアクセスできません。", vbCritical, "アクセスエラー")

                ' Switching the radio button off stops this handler from counting further
                ' completions.
                RadioButtonAlertOff.Checked = True 'アラートサーチOFF にする
            End If
        End If
    End Sub

    Private Sub ButtonDeleteAlertHitList_Click(sender As Object, e As EventArgs) Handles ButtonDeleteAlertHitList.Click
        ' Only the displayed history is cleared. PvStrAlertSpot is kept, and the next hit
        ' recolours the lines anyway.
        RichTextBoxAlertList.Clear() ' ◆20101105
    End Sub

    'セルをクリックしたときの動作

    Private Sub DataGridViewSetAlertList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewSetAlertList.CellContentClick
        ' A content click in any column of a row toggles column 0. A row can be switched on only
        ' when its callsign cell (column 2) is filled, which keeps the callsign match in
        ' SearchAlert from receiving Nothing. Any exception, such as one from a row index outside
        ' the grid, ends the handler without a message.
        Try
            '未チェックであれば
            If DataGridViewSetAlertList.Rows(e.RowIndex).Cells(0).Value = False And DataGridViewSetAlertList.Rows(e.RowIndex).Cells(2).Value <> Nothing Then 'null落ち対応20190601

                'アラートON OFF処理
                DataGridViewSetAlertList.Rows(e.RowIndex).Cells(0).Value = True
            ElseIf DataGridViewSetAlertList.Rows(e.RowIndex).Cells(0).Value = True Then
                ' Unchecking needs no callsign check, so any checked row can be turned off.
                DataGridViewSetAlertList.Rows(e.RowIndex).Cells(0).Value = False
            End If

        Catch

            ' Leaves the cell as it was.
            Return

        End Try

    End Sub

End Class
