' Stores and restores the main window's settings and the alert list grid in files next to the
' executable. Options live in form-level fields. PlLoadOptions reads one value per line into those
' fields and pushes them into controls on this form, DialogSettings and FormMini. PlSaveOptions
' reads the same controls back into the fields and rebuilds the file line by line. Alert rows flow
' from ReadCsv into ReadCsvToDGV and back out through WriteCsvFromDGV into WriteCsv, always as
' Shift_JIS text, and PvSaveCsvFile chooses the CSV path and the step to run from a switch string
' and the alert radio buttons.
Partial Public Class FormMain
    Inherits Form

#Region "保存処理"

    'メイン設定ファイル

    '各種設定

    'アラートファイル

    ''' <summary>
    ''' メイン設定を読み込み(起動時に実行する)
    ''' </summary>
    Public Sub PlLoadOptions()
        '''<summary>
        '''メインウィンドウのオプション設定の保存・読み込み
        ''' </summary>

        Dim Ipos As Integer                '位置       
        '要素数修正     項目数
        Const NUM As Integer = OPTIONS_MAX + 1
        Dim StrReadOptions() As String

        ' A missing file is replaced by an empty one and loading stops, so every control keeps its
        ' designer value; an existing empty file yields no lines and has the same effect.
        Try
            'ファイルを読み込む
            StrReadOptions = System.IO.File.ReadAllLines(
              Application.StartupPath & StrSaveMainOptionsPath)
        Catch ex As System.IO.FileNotFoundException
            'ファイルがない場合の処理
            'ファイル新規作成
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & StrSaveMainOptionsPath, "", False)
            Exit Sub
        End Try

        'メイン設定

        '各種設定
        'NUM個の配列に読み込んだ内容を格納
        Dim StrBuf(NUM - 1) As String
        ' Positions start at 1 to match the OPTION_ constants, and StrBuf has OPTIONS_MAX + 1
        ' slots so index OPTIONS_MAX is valid; slot 0 is never filled.
        Ipos = 1
        ' Settings are matched by line position, not by the key before "=": the Nth line feeds
        ' whichever OPTION_ constant equals N, so PlSaveOptions must write the values in the same
        ' order.
        For Each StrLine As String In StrReadOptions
            StrBuf(Ipos) = StrLine
            ' InStr is 1-based and finds only the first "=", so a value that itself contains "="
            ' is kept whole. For example, "TOKEN=ab=c" gives position 6 and the value "ab=c". With
            ' no "=" it returns 0, and Mid(…, 1) keeps the entire line.
            Dim IPos2 As Integer = InStr(StrBuf(Ipos), "=")
            StrBuf(Ipos) = Mid(StrBuf(Ipos), IPos2 + 1)
            '"="以降の内容をテキストボックスに設定
            '各種設定にチェックを入れる
            Select Case Ipos
                ' Each Case compares the line position with an OPTION_ constant, so these
                ' constants must be distinct values between 1 and OPTIONS_MAX for their settings
                ' to load.
                Case OPTION_SELECT_ALERT
                    StrOptionSelectedAlert = StrBuf(Ipos)
                    ' Text other than the two known codes leaves both radio buttons as they were.
                    Select Case StrOptionSelectedAlert
                        Case "NEW25"
                            Me.RadioButtonNew25.Checked = True
                        Case "SP25"
                            Me.RadioButtonSpecialStation25.Checked = True
                    End Select
                Case OPTION_CLEAR_ALL_SET
                    StrOptionClearAllSet = StrBuf(Ipos)
                    ' Only "0" or "1" changes the check box and any other text leaves it
                    ' unchanged, a pattern every flag below repeats.
                    Select Case StrOptionClearAllSet
                        Case "0"
                            Me.CheckBoxClearAllSet.Checked = False
                        Case "1"
                            Me.CheckBoxClearAllSet.Checked = True
                    End Select
                Case OPTION_SET_MODE
                    StrOptionSetMode = StrBuf(Ipos)
                    Me.ComboBoxMode.SelectedItem = StrOptionSetMode
                Case OPTION_DISP_HIT_ICON
                    ' The text is converted implicitly to Decimal; non-numeric text throws, and
                    ' NumericUpDown.Value throws ArgumentOutOfRangeException for a number outside
                    ' Minimum..Maximum, neither caught in this method.
                    DecOptionDispHitIcon = StrBuf(Ipos)
                    DialogSettings.NumericUpDownDispHitIcon.Value = DecOptionDispHitIcon
                Case OPTION_SELECTED_SOUND
                    StrOptionSettingAlertSound = StrBuf(Ipos)
                    Select Case StrOptionSettingAlertSound
                        Case "0"
                            DialogSettings.CheckBoxSelectedSound.Checked = False
                        Case "1"
                            DialogSettings.CheckBoxSelectedSound.Checked = True
                    End Select
                Case OPTION_SELECT_ALERM
                    StrOptionSelectedAlerm = StrBuf(Ipos)
                    Select Case StrOptionSelectedAlerm
                        Case "0"
                            DialogSettings.RadioButtonAlertAlermSound.Checked = False
                        Case "1"
                            DialogSettings.RadioButtonAlertAlermSound.Checked = True
                    End Select
                Case OPTION_SELECT_SOUND
                    StrOptionSelectedSound = StrBuf(Ipos)
                    Select Case StrOptionSelectedSound
                        Case "0"
                            DialogSettings.RadioButtonAlertSound.Checked = False
                        Case "1"
                            DialogSettings.RadioButtonAlertSound.Checked = True
                    End Select
                Case OPTION_SELECT_ALERM_SOUND
                    StrOptionSelectedAlermSound = StrBuf(Ipos)
                    Select Case StrOptionSelectedAlermSound
                        Case "0"
                            DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = False
                        Case "1"
                            DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = True
                    End Select
                Case OPTION_SELECT_SOUND_VOLUME
                    ' Convert.ToInt32 throws FormatException on non-numeric text, and
                    ' TrackBar.Value rejects numbers outside Minimum..Maximum; neither exception
                    ' is caught here.
                    IntOptionSelectedSoundVolume = Convert.ToInt32(StrBuf(Ipos))
                    DialogSettings.TrackBarAlertSoundVolume.Value = IntOptionSelectedSoundVolume
                Case OPTION_MINI_WINDOW
                    StrOptionSelectedMiniWindow = StrBuf(Ipos)
                    Select Case StrOptionSelectedMiniWindow
                        Case "0"
                            DialogSettings.CheckBoxAlertMiniWindow.Checked = False
                        Case "1"
                            DialogSettings.CheckBoxAlertMiniWindow.Checked = True
                    End Select
                Case OPTION_BALOON_TIP
                    StrOptionSelectedBaloonTip = StrBuf(Ipos)
                    Select Case StrOptionSelectedBaloonTip
                        Case "0"
                            DialogSettings.CheckBoxAlertBaloonTip.Checked = False
                        Case "1"
                            DialogSettings.CheckBoxAlertBaloonTip.Checked = True
                    End Select
                Case OPTION_LINE_NOTIFY
                    StrOptionSelectedLineNotify = StrBuf(Ipos)
                    Select Case StrOptionSelectedLineNotify
                        Case "0"
                            DialogSettings.CheckBoxAlertLineNotify.Checked = False
                        Case "1"
                            DialogSettings.CheckBoxAlertLineNotify.Checked = True
                    End Select
                Case OPTION_LINE_NOTIFY_TOKEN
                    StrOptionSelectedLineNotifyToken = StrBuf(Ipos)
                    ' The token is taken as the raw text after the first "=" with no unescaping.
                    DialogSettings.TextBoxLineNotifyToken.Text = StrOptionSelectedLineNotifyToken
                Case OPTION_AUTO_OPEN_FORM_MINI
                    StrOptionAutoOpenFormMini = StrBuf(Ipos)
                    Select Case StrOptionAutoOpenFormMini
                        Case "0"
                            FormMini.CheckBoxOpenMainWindowAuto.Checked = False
                        Case "1"
                            FormMini.CheckBoxOpenMainWindowAuto.Checked = True
                    End Select
            End Select
            ' Ipos reaching NUM means OPTIONS_MAX lines were consumed, so any further lines in the
            ' file are ignored.
            Ipos += 1
            '指定されてる数だけ添字を移動
            If Ipos = NUM Then Exit For

        Next
    End Sub

    ''' <summary>
    ''' アラートファイルの読み込み（起動時に実行する）
    ''' </summary>
    ''' <param name="astrFileName">ファイル名</param>
    ''' <param name="ablnTab">デリミタをタブにする(True/False)</param>
    ''' <param name="ablnQuote">クォーテーションあり(True/False)</param>
    Private Function ReadCsv(ByVal astrFileName As String,
     ByVal ablnTab As Boolean,
     ByVal ablnQuote As Boolean) As String()()

        ' Stays Nothing when the file has no records, and that Nothing is then what the function
        ' returns.
        Dim arrRecords()() As String = Nothing     'CSVの内容を読み込む配列
        Dim arrCsvData() As String                'CSVの1行分を読み込む配列
        Dim intRecordCount As Integer             'レコード数（行数）
        Dim objCsvParser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            '読めない文字を"?"に置き換えるShift_JISのエンコーディングを作成
            Dim de As Text.DecoderReplacementFallback =
              New Text.DecoderReplacementFallback("?")
            ' Bytes that cannot be decoded become "?" instead of raising an error, so a damaged
            ' file still loads.
            Dim ie As Text.Encoding = System.Text.Encoding.GetEncoding(
              "shift_jis", System.Text.EncoderFallback.ReplacementFallback,
              de)

            'VisualBasic.FileIOの名前空間にある
            'TextFieldParserオブジェクトを作成
            objCsvParser =
              New Microsoft.VisualBasic.FileIO.TextFieldParser(
              astrFileName, ie)

            With objCsvParser

                'CSVフォーマット指定
                .TextFieldType =
                  Microsoft.VisualBasic.FileIO.FieldType.Delimited
                'デリミタにカンマにする
                If Not ablnTab Then
                    .SetDelimiters(New String() {","})
                    'デリミタにタブを指定
                Else
                    .SetDelimiters(New String() {vbTab})
                End If


                'フィールドの前後のスペースは取り除かない
                .TrimWhiteSpace = False
                'フィールドがクォーテーションで囲まれているかどうか
                If ablnQuote Then
                    ' This only ever switches quote handling on; with ablnQuote False the parser's
                    ' own default is left in place rather than being turned off.
                    .HasFieldsEnclosedInQuotes = True
                End If

                ' Each line grows the outer array by one with ReDim Preserve, copying it every
                ' time; each element is the field array ReadFields returned for that line.
                intRecordCount = 0
                'CSVの終端に来るまで１行ずつ読み込む
                Do Until .EndOfData

                    'CSVファイルから１行取り込む
                    arrCsvData = .ReadFields()
                    '配列を拡張する
                    ReDim Preserve arrRecords(intRecordCount)
                    arrRecords(intRecordCount) = arrCsvData
                    intRecordCount = intRecordCount + 1

                Loop
                ReadCsv = arrRecords
            End With

        Catch e As Exception
            ' On any error the message is shown and the function returns Nothing, because the
            ' return value was never assigned, so callers must cope with Nothing.
            MsgBox(e.Message)   '例外が発生した時
            Exit Function
        Finally

            ' The parser is still Nothing if building the encoding or opening the file failed, in
            ' which case there is nothing to close.
            If objCsvParser IsNot Nothing Then
                'Close
                objCsvParser.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' DataGridViewにalert_list.csv読み込み（起動時のみ行う）
    ''' </summary>
    ''' <param name="dgv">対象のDataGridView</param>
    ''' <param name="astrFileName">ファイル名</param>
    ''' <param name="ablnTab">デリミタをタブにする(True/False)省略可</param>
    ''' <param name="ablnQuote">クォーテーションあり(True/False)省略可</param>
    ''' <param name="ablnHeader">ヘッダー部分(チェック欄やアラート欄のヘッダー文字も)読み込む(True/False)省略可</param>
    ''' <param name="ablnExtendColumn">自動々列拡張する(True/False)省略可</param>
    Private Sub ReadCsvToDGV(ByVal dgv As DataGridView,
     ByVal astrFileName As String,
     Optional ByVal ablnTab As Boolean = False,
     Optional ByVal ablnQuote As Boolean = False,
     Optional ByVal ablnHeader As Boolean = False,
     Optional ByVal ablnExtendColumn As Boolean = True)

        Dim arrCsvData()() As String      'ファイルからの読込データ
        Dim intCurRow As Integer        'CSV行数
        Dim blnHead As Boolean
        Try

            ' A Nothing result (empty file or read error) makes the For Each below throw, and the
            ' Catch at the end reports that as a message box.
            arrCsvData = ReadCsv(
              astrFileName, ablnTab, ablnQuote)

            ' intCurRow indexes rows that already exist, because this method never adds rows; the
            ' grid needs at least as many rows as data lines, or the indexer throws and loading
            ' stops at that row through the Catch.
            intCurRow = 0
            blnHead = True
            For Each arrCells As String() In arrCsvData

                '先頭行の時
                If blnHead Then
                    blnHead = False
                    ' With ablnHeader True the first line is skipped outright (the empty inner
                    ' loop does nothing) and the grid keeps its current column count, so no header
                    ' text reaches the grid.
                    If ablnHeader Then
                        For Each strCell As String In arrCells
                        Next
                        Continue For
                    Else
                        ' Otherwise the first line sets the column count and is then loaded as
                        ' data row 0.
                        dgv.ColumnCount = arrCsvData(0).Length
                    End If

                End If

                ' Columns only grow, never shrink; with ablnExtendColumn False, fields past the
                ' grid's last column are dropped by the Exit For below.
                If ablnExtendColumn And
                  dgv.ColumnCount < arrCells.Length Then
                    dgv.ColumnCount = arrCells.Length
                End If
                For intCsvCol As Integer = 0 To arrCells.Length - 1
                    'Gridの列数を越えた場合
                    If intCsvCol >= dgv.Columns.Count Then
                        Exit For
                    End If
                    ' Column 0 holds a Boolean check state, and only the exact texts "True" and
                    ' "False" change it; anything else leaves the cell as it was.
                    If intCsvCol = 0 Then
                        If arrCells(intCsvCol) = "True" Then
                            dgv(intCsvCol, intCurRow).Value = True
                        ElseIf arrCells(intCsvCol) = "False" Then
                            dgv(intCsvCol, intCurRow).Value = False
                        End If
                    ElseIf intCsvCol = 1 Then

                        '画像にはしない
                    Else
                        ' Column 1 is skipped because it holds an image. For example, the line
                        ' True,IMG,abc,def on a 4-column grid sets cell 0 to True, leaves cell 1
                        ' alone, and puts "abc" and "def" in cells 2 and 3.
                        dgv(intCsvCol, intCurRow).Value = arrCells(intCsvCol)
                    End If
                Next
                ''次のCsv行を見る
                intCurRow += 1
            Next

        Catch e As System.Exception
            MsgBox(e.Message)   '例外が発生した時
        End Try
    End Sub
    ''' <summary>
    ''' オプション設定の更新、保存
    ''' </summary>
    Public Sub PlSaveOptions()
        ' Index 0 is unused; slots 1..OPTIONS_MAX line up with the OPTION_ constants PlLoadOptions
        ' reads by position.
        Dim StrSaveOptions(OPTIONS_MAX) As String


        '各種設定
        'アラートの種類の更新
        If Me.RadioButtonNew25.Checked Then
            StrOptionSelectedAlert = "NEW25"
        Else
            If Me.RadioButtonSpecialStation25.Checked Then
                StrOptionSelectedAlert = "SP25"
            End If
        End If
        '全解除時画面設定する・しないの更新
        If Me.CheckBoxClearAllSet.Checked Then
            ' Every flag is stored as the text "1" or "0", the only values PlLoadOptions maps back
            ' to a check state.
            StrOptionClearAllSet = "1"
        ElseIf Not Me.CheckBoxClearAllSet.Checked Then
            StrOptionClearAllSet = "0"
        End If
        '表示モード（通常・設定）の更新
        StrOptionSetMode = Me.ComboBoxMode.Text
        '表示するアイコン数の更新
        DecOptionDispHitIcon = DialogSettings.NumericUpDownDispHitIcon.Value
        '音を鳴らす設定の更新
        If DialogSettings.CheckBoxSelectedSound.Checked Then
            StrOptionSettingAlertSound = "1"
        ElseIf Not DialogSettings.CheckBoxSelectedSound.Checked Then
            StrOptionSettingAlertSound = "0"
        End If
        'アラートの音の設定の更新
        If DialogSettings.RadioButtonAlertAlermSound.Checked Then
            StrOptionSelectedAlerm = "1"
        ElseIf Not DialogSettings.RadioButtonAlertAlermSound.Checked Then
            StrOptionSelectedAlerm = "0"
        End If
        '音声の更新
        If DialogSettings.RadioButtonAlertSound.Checked Then
            StrOptionSelectedSound = "1"
        ElseIf Not DialogSettings.RadioButtonAlertSound.Checked Then
            StrOptionSelectedSound = "0"

        End If
        '上記両方の更新
        If DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked Then
            StrOptionSelectedAlermSound = "1"
        ElseIf Not DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked Then
            StrOptionSelectedAlermSound = "0"
        End If
        '音量を設定
        IntOptionSelectedSoundVolume = DialogSettings.TrackBarAlertSoundVolume.Value
        'ミニウィンドウで表示するかの設定更新
        If DialogSettings.CheckBoxAlertMiniWindow.Checked Then
            StrOptionSelectedMiniWindow = "1"
        ElseIf Not DialogSettings.CheckBoxAlertMiniWindow.Checked Then
            StrOptionSelectedMiniWindow = "0"
        End If
        'バルーンティップスを出すかの設定更新
        If DialogSettings.CheckBoxAlertBaloonTip.Checked Then
            StrOptionSelectedBaloonTip = "1"
        ElseIf Not DialogSettings.CheckBoxAlertBaloonTip.Checked Then
            StrOptionSelectedBaloonTip = "0"
        End If
        'Lineに通知するかの設定更新
        If Not DialogSettings.CheckBoxAlertLineNotify.Checked Then
            StrOptionSelectedLineNotify = "0"
        ElseIf DialogSettings.CheckBoxAlertLineNotify.Checked Then
            StrOptionSelectedLineNotify = "1"
        End If
        'LineNotifyで使うTokenの設定
        StrOptionSelectedLineNotifyToken = DialogSettings.TextBoxLineNotifyToken.Text
        'ミニウィンドウ自動表示の更新
        If FormMini.CheckBoxOpenMainWindowAuto.Checked Then
            StrOptionAutoOpenFormMini = "1"
        ElseIf Not FormMini.CheckBoxOpenMainWindowAuto.Checked Then
            StrOptionAutoOpenFormMini = "0"
        End If

        '一旦ファイル削除
        Try
            ' The file is deleted first because every line below is appended; if deletion fails
            ' (for example because the file does not exist) the message is shown and the appends
            ' still run.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & StrSaveMainOptionsPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Lines are written in position order, so line N holds the value for constant N. A
        ' position matching no Case leaves its slot Nothing, which appends an empty line and keeps
        ' later positions aligned.
        For IPos As Integer = 1 To OPTIONS_MAX
            'オプション設定書き込み
            Select Case IPos
                Case OPTION_SELECT_ALERT
                    StrSaveOptions(IPos) = "ALERT=" & StrOptionSelectedAlert
                Case OPTION_CLEAR_ALL_SET
                    StrSaveOptions(IPos) = "CLEAR_ALL=" & StrOptionClearAllSet
                Case OPTION_SET_MODE
                    StrSaveOptions(IPos) = "MODE=" & StrOptionSetMode
                Case OPTION_DISP_HIT_ICON
                    StrSaveOptions(IPos) = "HIT_ICON=" & DecOptionDispHitIcon
                Case OPTION_SELECTED_SOUND
                    StrSaveOptions(IPos) = "SET_SOUND=" & StrOptionSettingAlertSound
                Case OPTION_SELECT_ALERM
                    StrSaveOptions(IPos) = "ALERM=" & StrOptionSelectedAlerm
                Case OPTION_SELECT_SOUND
                    StrSaveOptions(IPos) = "SOUND=" & StrOptionSelectedSound
                Case OPTION_SELECT_ALERM_SOUND
                    StrSaveOptions(IPos) = "ALERM_SOUND=" & StrOptionSelectedAlermSound
                Case OPTION_SELECT_SOUND_VOLUME
                    StrSaveOptions(IPos) = "ALERM_SOUND_VOLUME=" & IntOptionSelectedSoundVolume
                Case OPTION_MINI_WINDOW
                    StrSaveOptions(IPos) = "MINI_WINDOW=" & StrOptionSelectedMiniWindow
                Case OPTION_BALOON_TIP
                    StrSaveOptions(IPos) = "BALOON_TIP=" & StrOptionSelectedBaloonTip
                Case OPTION_LINE_NOTIFY
                    StrSaveOptions(IPos) = "NOTIFY=" & StrOptionSelectedLineNotify
                Case OPTION_LINE_NOTIFY_TOKEN
                    StrSaveOptions(IPos) = "TOKEN=" & StrOptionSelectedLineNotifyToken
                Case OPTION_AUTO_OPEN_FORM_MINI
                    StrSaveOptions(IPos) = "OPEN_MINI=" & StrOptionAutoOpenFormMini
            End Select
            '追記モード(True)で書き込む
            Try
                ' Each line is opened, appended and closed on its own; a failure on one line is
                ' reported and the loop goes on to the next.
                My.Computer.FileSystem.WriteAllText(
                    Application.StartupPath & StrSaveMainOptionsPath,
                    StrSaveOptions(IPos) & vbCrLf, True)
            Catch ex As System.Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Flattens the grid into a header row plus one row per committed data row and hands the result
    ''' to WriteCsv. It returns WriteCsv's result, or False when building the rows throws, after the
    ''' message is shown.
    ''' </summary>
    Private Function WriteCsvFromDGV(ByVal dgv As DataGridView, ByVal astrFileName As String) As Boolean
        WriteCsvFromDGV = False
        Try
            Dim arrCsvData()() As String = Nothing
            Dim arrRow() As String = Nothing
            For IColumn = 0 To dgv.Columns.Count - 1
                ReDim Preserve arrRow(IColumn)
                ' The first CSV line is the column header text, which ReadCsvToDGV skips when
                ' called with ablnHeader True.
                arrRow(IColumn) = dgv.Columns(IColumn).HeaderCell.Value
            Next
            ReDim Preserve arrCsvData(0)
            arrCsvData(0) = arrRow

            'データ行
            For IRow = 0 To dgv.Rows.Count - 1
                ' The grid's blank placeholder for adding a row is not written.
                If dgv.Rows(IRow).IsNewRow Then Continue For
                Dim arrCell() As String = Nothing
                For icolumn = 0 To dgv.Columns.Count - 1
                    ReDim Preserve arrCell(icolumn)

                    ' Column 0 is saved as "True" or "False", the texts ReadCsvToDGV recognises.
                    ' Column 1, the image column, is saved as the fixed text "IMG", which is never
                    ' read back, and every other column is saved as its value converted to text.
                    If icolumn = 0 Then
                        If (dgv.Rows(IRow).Cells(icolumn).Value = True) Then
                            arrCell(icolumn) = "True"
                        ElseIf (dgv.Rows(IRow).Cells(icolumn).Value = False) Then
                            arrCell(icolumn) = "False"
                        End If
                    ElseIf icolumn = 1 Then
                        'アイコン表示は変数を括らない。
                        arrCell(icolumn) = "IMG"
                    Else
                        arrCell(icolumn) = dgv.Rows(IRow).Cells(icolumn).Value
                    End If
                Next
                ' Data row IRow goes to index IRow + 1 because index 0 holds the header.
                ReDim Preserve arrCsvData(IRow + 1)
                arrCsvData(IRow + 1) = arrCell
            Next

            ' WriteCsv reports and swallows its own errors, so a False here has already been shown
            ' to the user.
            WriteCsvFromDGV = WriteCsv(astrFileName, arrCsvData)

        Catch e As System.Exception
            MsgBox(e.Message)   '例外が発生した時
        End Try
    End Function

    ''' <summary>
    ''' CSVファイルに書き込む
    ''' </summary>
    ''' <param name="astrFileName">ファイル名</param>
    ''' <param name="aarrData">書き込むデータ配列</param>
    Private Function WriteCsv(ByVal astrFileName As String,
     ByVal aarrData As String()()) As Boolean
        ' The result stays False unless every row has been written.
        WriteCsv = False

        '書き込むファイルが既に存在している場合は、上書きする
        Dim objCsvWriter As System.IO.StreamWriter = Nothing
        Dim blnNotFirst As Boolean
        ' The target is opened in overwrite mode with Shift_JIS, the same encoding ReadCsv
        ' decodes.
        Try
            '文字コード設定（Shift_JIS）
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
            'StreamWriterオブジェクトを作成（二つめの引数をTrueにすると追記、Falseなら上書き 三つめは文字コード）
            objCsvWriter = New System.IO.StreamWriter(astrFileName,
              False, enc)

            For Each arrRow() As String In aarrData
                blnNotFirst = False
                For Each strCell As String In arrRow
                    ' A comma goes before every cell except the first of each row.
                    If blnNotFirst Then objCsvWriter.Write(",")
                    blnNotFirst = True
                    'ダブルコーテーションをつける(中のダブルコーテーションは二重にする)
                    strCell = """" & Replace(strCell, """", """""") & """"
                    ' Every cell is quoted with inner quotes doubled, so ab"c is written as
                    ' "ab""c" and commas inside values survive a quote-aware parser.
                    objCsvWriter.Write(strCell)
                Next
                objCsvWriter.Write(vbCrLf)
            Next

            WriteCsv = True
        Catch e As Exception
            MsgBox(e.Message)   '例外が発生した時
            Exit Function
        Finally
            ' Closing in Finally flushes whatever was written, even when an error stopped the loop
            ' part-way.
            If objCsvWriter IsNot Nothing Then
                '閉じる
                objCsvWriter.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' アラートの更新、保存
    ''' </summary>
    Private Function PvSaveCsvFile(ByVal strSwitch As String)


        'アラートの押され具合更新
        Select Case strSwitch
            ' The NEW25 file is written only when that radio button is checked; if it is not, or
            ' its write fails, the SP25 branch is evaluated the same way. The error box appears
            ' whenever no write succeeded, including when neither radio button is checked.
            Case "END_SAVE"                 'アプリの終了時
                Try
                    If RadioButtonNew25.Checked AndAlso WriteCsvFromDGV(Me.DataGridViewSetAlertList, StrAlertCsvPath) Then
                    Else
                        If RadioButtonSpecialStation25.Checked AndAlso WriteCsvFromDGV(Me.DataGridViewSetAlertList, StrAlertSpCsvPath) Then
                        Else
                            MsgBox("CSVファイル書込エラー")
                        End If
                    End If
                Catch ex As System.Exception
                    MsgBox(ex.Message)
                End Try
            ' On failure these cases end without a message of their own; any message comes from
            ' the Catch inside WriteCsvFromDGV or WriteCsv.
            Case "END_SAVE_NEW25"            '「TheNewFace通信箱」が選択時の更新(アプリ終了時)
                If WriteCsvFromDGV(Me.DataGridViewSetAlertList, StrAlertCsvPath) = False Then
                    Exit Function
                End If
            Case "END_SAVE_SP25"            '「TheNewFaceSp通信箱」が選択時の更新(アプリ終了時)
                If WriteCsvFromDGV(Me.DataGridViewSetAlertList, StrAlertSpCsvPath) = False Then
                    Exit Function
                End If
            ' These cases add their own message box after a failed write, on top of any exception
            ' message already shown inside the write.
            Case "LEAVE_NEW25"              '一覧にないをはずした保存処理（NEW25）
                If WriteCsvFromDGV(Me.DataGridViewSetAlertList, StrAlertCsvPath) = False Then

                    MsgBox("CSVファイル書込・エラー")
                End If

            Case "LEAVE_SP25"               '一覧にないをはずした保存処理（SP25）
                If WriteCsvFromDGV(Me.DataGridViewSetAlertList, StrAlertSpCsvPath) = False Then

                    MsgBox("CSVファイル書込・エラー")
                End If

            ' Runs only when both RadioButtonAlertOff and RadioButtonNew25 are checked; otherwise
            ' the call does nothing.
            Case "SWITCH_NEW25"             '「NEW25」にリクエスト発行（OFF・NEW25）
                If RadioButtonAlertOff.Checked And RadioButtonNew25.Checked Then
                    ' Pv1stBoot is shared with the SP25 branch, so only the first switch to either
                    ' list takes the plain-load path, and every later switch clears and reloads.
                    If Pv1stBoot = False Then
                        'アプリの初回起動時の読込処理
                        Pv1stBoot = True
                        ' The header line is skipped and columns are not extended, so the grid's
                        ' existing columns decide which fields load.
                        Call ReadCsvToDGV(Me.DataGridViewSetAlertList, StrAlertCsvPath, False, False, True, False)
                    ElseIf Pv1stBoot = True Then
                        'アラートの全クリア
                        Try
                            ' Only column 1 is reset, to the blank image, for rows 0 through
                            ' SET_ALERT_ARRAY. ReadCsvToDGV never writes column 1, so without this
                            ' reset old images would survive the reload.
                            For IPos As Integer = 0 To SET_ALERT_ARRAY
                                For IPos2 As Integer = 0 To SET_ALERT_LIST_CELLS
                                    Select Case IPos2
                                        Case 0, 2, 3, 4, 5, 6, 7

                                        Case 1
                                            ' An exception here (for example fewer grid rows than
                                            ' SET_ALERT_ARRAY + 1) ends the whole clearing loop
                                            ' silently; rows already reached stay cleared and the
                                            ' reload still runs.
                                            Me.DataGridViewSetAlertList.Rows(IPos).Cells(IPos2).Value = My.Resources.hit_blank
                                    End Select
                                Next
                            Next
                        Catch
                        End Try
                        '再読込
                        Call ReadCsvToDGV(Me.DataGridViewSetAlertList, StrAlertCsvPath, False, False, True, False)
                    End If
                End If

            ' Same sequence as SWITCH_NEW25, but it needs the SP25 radio button and uses the SP25
            ' CSV path.
            Case "SWITCH_SP25"              '「SP25」にリクエスト発行（OFF・SP25）
                If RadioButtonAlertOff.Checked And RadioButtonSpecialStation25.Checked Then
                    If Pv1stBoot = False Then
                        'アプリの初回起動時の読込処理
                        Pv1stBoot = True
                        ' Loads the SP25 list with the header line skipped and no column
                        ' extension, just as the NEW25 branch does.
                        Call ReadCsvToDGV(Me.DataGridViewSetAlertList, StrAlertSpCsvPath, False, False, True, False)
                    ElseIf Pv1stBoot = True Then
                        'アラートのクリア
                        Try
                            For IPos As Integer = 0 To SET_ALERT_ARRAY
                                For IPos2 As Integer = 0 To SET_ALERT_LIST_CELLS
                                    Select Case IPos2
                                        Case 0, 2, 3, 4, 6, 5, 7

                                        Case 1
                                            Me.DataGridViewSetAlertList.Rows(IPos).Cells(IPos2).Value = My.Resources.hit_blank
                                    End Select
                                Next
                            Next
                        Catch
                        End Try
                        'アラート設定読込
                        Call ReadCsvToDGV(Me.DataGridViewSetAlertList, StrAlertSpCsvPath, False, False, True, False)
                    End If

                End If
        End Select
    End Function

#End Region

End Class
