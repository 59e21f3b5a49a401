Imports System.IO
Imports System.Text
Imports Alert_for_J_cluster2000

''' <summary>Start, the alert list and its files, the history boxes, About, exit.</summary>
<Collection("ui")>
Public Class ListTests

    ''' <summary>
    ''' The alert list files are read back in this encoding, so the quoted callsigns in them compare
    ''' as ordinary text.
    ''' </summary>
    Private Shared ReadOnly ShiftJis As Encoding = Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' Fills the callsign, band and mode inputs and clicks Set, so each rule goes through the same
    ''' handler a user's entry does. Empty band or mode are passed through as they are, and the
    ''' program fills them. SpotTests.StartAlerting uses it too, which is why it is Friend.
    ''' </summary>
    Friend Shared Sub AddRule(form As FormMain, callsign As String, Optional band As String = "", Optional mode As String = "")
        form.TextBoxCallsignTo.Text = callsign
        form.ComboBoxFreq.Text = band
        form.ComboBoxMode.Text = mode
        form.ButtonSet.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns the raw cell value, not text. Column 0 holds the on/off check as a Boolean, column 1
    ''' the icon image, column 2 the callsign and column 6 the comment.
    ''' </summary>
    Private Shared Function Cell(form As FormMain, row As Integer, column As Integer) As Object
        Return form.DataGridViewSetAlertList.Rows(row).Cells(column).Value
    End Function

    ''' <summary>A text cell, with an emptied cell (Nothing or "") as "".</summary>
    Private Shared Function Text(form As FormMain, row As Integer, column As Integer) As String
        ' CStr of Nothing stays Nothing and If turns it into "", so an emptied cell and a
        ' never-filled cell compare alike.
        Return If(CStr(Cell(form, row, column)), "")
    End Function

    Private Shared Sub ClickRowHeader(form As FormMain, row As Integer)
        ' Clearing first leaves only the given row selected when the header-click handler reads
        ' the selection.
        form.DataGridViewSetAlertList.ClearSelection()
        form.DataGridViewSetAlertList.Rows(row).Selected = True
        ' Column index -1 is the row header, so this reaches the handler a header click would.
        Ui.Raise(form.DataGridViewSetAlertList, "OnRowHeaderMouseClick",
                 New DataGridViewCellMouseEventArgs(-1, row, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    <Fact>
    Public Sub StartMakesEmptySettingsFileHidesMiniWindowAndReadiesWebView()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   ' StartProgram has just deleted settings.ini, so this file exists only because
                   ' the program created it on start, and it holds nothing yet.
                   Assert.Equal("", File.ReadAllText(Path.Combine(Application.StartupPath, "settings.ini")))
                   ' Twenty rows is also the limit the registration error in
                   ' AddingToAFullListShowsTheRegistrationError enforces.
                   Assert.Equal(20, form.DataGridViewSetAlertList.RowCount)
                   Assert.False(Global.Alert_for_J_cluster2000.My.MyProject.Forms.FormMini.Visible)
                   ' WebView2 initialises asynchronously; WaitFor pumps messages for up to 30
                   ' seconds until its core object appears.
                   Assert.True(Ui.WaitFor(Function() form.WebView2Main.CoreWebView2 IsNot Nothing, 30))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAListSavesTheOneLeftAndLoadsTheOtherWithoutAnErrorBox()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   ' AnswerMessageBox returns Nothing when no box came, so Assert.Null proves that
                   ' switching lists showed no error.
                   Assert.Null(Ui.AnswerMessageBox(Sub() form.RadioButtonNew25.Checked = True))
                   ' A comment with embedded double quotes: the saved fields are themselves
                   ' wrapped in quotes (see the saved line checked in
                   ' AddingFillsTheFirstEmptyRowWithAllForEmptyInputsAndSavesTheList), so this is
                   ' the value most likely to break on the way back in.
                   form.TextBoxComment.Text = "POTA ""JA-0001"""
                   AddRule(form, "JA1")
                   Assert.Null(Ui.AnswerMessageBox(Sub() form.RadioButtonSpecialStation25.Checked = True))
                   ' The special station list is the shipped empty copy, so after the switch row 0
                   ' has no callsign.
                   Assert.Equal("", Text(form, 0, 2))
                   ' Leaving the first list wrote JA1 into alert_list.csv.
                   Assert.Contains("""JA1""", File.ReadAllText("alert_list.csv", ShiftJis))
                   AddRule(form, "8J1")
                   Assert.Null(Ui.AnswerMessageBox(Sub() form.RadioButtonNew25.Checked = True))
                   ' Switching back reloads JA1 together with its comment, inner quotes intact.
                   Assert.Equal("JA1", Cell(form, 0, 2))
                   Assert.Equal("POTA ""JA-0001""", Cell(form, 0, 6))
                   ' The rule added to the special list was saved to its own file when that list
                   ' was left.
                   Assert.Contains("""8J1""", File.ReadAllText("alert_list_sp.csv", ShiftJis))
               End Sub)
    End Sub

    <Fact>
    Public Sub AMissingListFileShowsItsErrorAndLeavesTheGridEmpty()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   ' Deleted after start, so the program meets the missing file only when it loads
                   ' the list on the radio change.
                   File.Delete("alert_list.csv")
                   Dim box As String = Ui.AnswerMessageBox(Sub() form.RadioButtonNew25.Checked = True)
                   ' The error box text names the missing file.
                   Assert.Contains("alert_list.csv", box)
                   Assert.Equal("", Text(form, 0, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddingFillsTheFirstEmptyRowWithAllForEmptyInputsAndSavesTheList()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   form.RadioButtonNew25.Checked = True
                   AddRule(form, "JA1", "7M", "FT8")
                   ' Checked before the second Set; the test then expects the comment box to be
                   ' emptied after that Set.
                   form.CheckBoxClearAllSet.Checked = True
                   form.TextBoxComment.Text = "POTA"
                   ' All inputs empty: row 1 is expected to hold ALL in every column except the
                   ' comment column, which gets POTA.
                   AddRule(form, "", "", "")
                   ' Range(2, 6) yields columns 2 to 7. Row 0 keeps the given callsign, band and
                   ' mode, with ALL in the three columns left unset.
                   Assert.Equal({"JA1", "7M", "ALL", "FT8", "ALL", "ALL"}, Enumerable.Range(2, 6).Select(Function(c) Text(form, 0, c)))
                   Assert.Equal({"ALL", "ALL", "ALL", "ALL", "POTA", "ALL"}, Enumerable.Range(2, 6).Select(Function(c) Text(form, 1, c)))
                   Assert.Equal("", form.TextBoxComment.Text)
                   Dim saved As String() = File.ReadAllLines("alert_list.csv", ShiftJis)
                   ' Index 1, not 0, holds grid row 0. Every field is quoted: False for the
                   ' unchecked rule, IMG for the icon column, then columns 2 to 7.
                   Assert.Equal("""False"",""IMG"",""JA1"",""7M"",""ALL"",""FT8"",""ALL"",""ALL""", saved(1))
                   form.TextBoxQthName.Text = "Tokyo"
                   ' A double-click on the QTH name box is expected to empty it.
                   Ui.Raise(form.TextBoxQthName, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal("", form.TextBoxQthName.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AddingToAFullListShowsTheRegistrationError()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   form.RadioButtonNew25.Checked = True
                   ' Twenty adds fill every row of the grid.
                   For i As Integer = 1 To 20
                       AddRule(form, "JA" & i)
                   Next
                   ' The 21st add finds no empty row and shows the registration error box.
                   Dim box As String = Ui.AnswerMessageBox(Sub() AddRule(form, "JA21"))
                   Assert.Equal("登録エラー: すでに20件登録済みです。", box)
                   ' The last row still holds JA20, so the refused add overwrote nothing.
                   Assert.Equal("JA20", Cell(form, 19, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub EditingLoadsTheSelectedRowAndRegisteringWritesItBack()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   form.RadioButtonNew25.Checked = True
                   AddRule(form, "JA1", "7M")
                   AddRule(form, "JR2", "14M")
                   ' Selecting a row that holds a rule enables Edit and Delete.
                   ClickRowHeader(form, 1)
                   Assert.True(form.ButtonEdit.Enabled)
                   Assert.True(form.ButtonDelete.Enabled)
                   ' Edit copies the selected row's values back into the inputs.
                   form.ButtonEdit.PerformClick()
                   Assert.Equal("JR2", form.TextBoxCallsignTo.Text)
                   Assert.Equal("14M", form.ComboBoxFreq.Text)
                   form.TextBoxCallsignTo.Text = "JR3"
                   ' Set after Edit writes into the edited row 1 rather than the first empty row;
                   ' row 2 staying empty proves it.
                   form.ButtonSet.PerformClick()
                   Assert.Equal("JA1", Cell(form, 0, 2))
                   Assert.Equal("JR3", Cell(form, 1, 2))
                   Assert.Equal("", Text(form, 2, 2))
                   ' Row 5 is empty, so selecting it leaves Edit disabled.
                   ClickRowHeader(form, 5)
                   Assert.False(form.ButtonEdit.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeletingMovesTheRowsBelowUpAndDeletingAllAsksFirst()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   form.RadioButtonNew25.Checked = True
                   For Each callsign As String In {"JA1", "JA2", "JA3"}
                       AddRule(form, callsign)
                   Next
                   ClickRowHeader(form, 0)
                   ' Deleting row 0 moves JA2 and JA3 up one row and leaves row 2 blank.
                   form.ButtonDelete.PerformClick()
                   Assert.Equal({"JA2", "JA3", ""}, {Text(form, 0, 2), Text(form, 1, 2), Text(form, 2, 2)})
                   ' AnswerMessageBox joins caption and message with ": ". Answering No must leave
                   ' the list as it was.
                   Assert.Equal("Confirmation: ヒット条件全てを削除しますか ？",
                                Ui.AnswerMessageBox(Sub() form.ButtonAllDelete.PerformClick(), DialogResult.No))
                   Assert.Equal("JA2", Cell(form, 0, 2))
                   ' Answering Yes empties every row.
                   Ui.AnswerMessageBox(Sub() form.ButtonAllDelete.PerformClick(), DialogResult.Yes)
                   Assert.Equal("", Text(form, 0, 2))
                   Assert.Equal("", Text(form, 1, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickingARowWithACallsignTogglesItAndAllOnOffSetEveryUsedRow()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   form.RadioButtonNew25.Checked = True
                   AddRule(form, "JA1")
                   AddRule(form, "JA2")
                   ' A content click in column 3 of a row with a callsign toggles its column 0
                   ' check. Added rules start False, as the saved line shows, so this click turns
                   ' it True.
                   Ui.Raise(form.DataGridViewSetAlertList, "OnCellContentClick", New DataGridViewCellEventArgs(3, 0))
                   Assert.Equal(True, Cell(form, 0, 0))
                   Ui.Raise(form.DataGridViewSetAlertList, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
                   Assert.Equal(False, Cell(form, 0, 0))
                   ' Row 5 has no callsign. NotEqual(True) accepts either Nothing or False there.
                   Ui.Raise(form.DataGridViewSetAlertList, "OnCellContentClick", New DataGridViewCellEventArgs(0, 5))
                   Assert.NotEqual(True, Cell(form, 5, 0))
                   ' All-select checks only rows that hold a rule, so row 2 is expected to stay
                   ' unchecked.
                   form.ButtonAlertListAllSelect.PerformClick()
                   Assert.Equal({True, True}, {Cell(form, 0, 0), Cell(form, 1, 0)})
                   Assert.NotEqual(True, Cell(form, 2, 0))
                   form.ButtonAlertListAllUnselect.PerformClick()
                   Assert.Equal({False, False}, {Cell(form, 0, 0), Cell(form, 1, 0)})
               End Sub)
    End Sub

    <Fact>
    Public Sub HistoryBoxesClearAndTheirMenusCutOrCopyTheWholeText()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   ' The copy is compared with the box's own Text, so the check does not depend on
                   ' how the box stores the line break.
                   form.RichTextBoxAlertList.Text = "hit 1" & vbLf & "hit 2"
                   form.RichTextBoxSpotInfo.Text = "spot 1"
                   ' Clipboard access needs an STA thread, which Ui's test thread is.
                   form.コピーCToolStripMenuItem.PerformClick()
                   Assert.Equal(form.RichTextBoxAlertList.Text, Clipboard.GetText())
                   ' Cut puts the whole spot text on the clipboard and empties the box.
                   form.情報切り取りXToolStripMenuItem.PerformClick()
                   Assert.Equal("spot 1", Clipboard.GetText())
                   Assert.Equal("", form.RichTextBoxSpotInfo.Text)
                   ' The two clear buttons each empty their own history box.
                   form.ButtonDeleteAlertHitList.PerformClick()
                   Assert.Equal("", form.RichTextBoxAlertList.Text)
                   form.RichTextBoxSpotInfo.Text = "spot 2"
                   form.ButtonDeleteSpotInfo.PerformClick()
                   Assert.Equal("", form.RichTextBoxSpotInfo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsProductVersionAndCopyright()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   Dim shown As String = Nothing
                   ' ShowDialog blocks here; WhileModal's timer finds the About dialog, reads its
                   ' labels and closes it, which lets this call return.
                   Ui.WhileModal(Sub() form.このソフトウェアについてAToolStripMenuItem.PerformClick(),
                                 Function(dialog) TypeOf dialog Is DialogAbout,
                                 Sub(dialog)
                                     Dim about As DialogAbout = CType(dialog, DialogAbout)
                                     shown = about.LabelProductName.Text & "|" & about.LabelVersion.Text & "|" & about.LabelCopyright.Text
                                 End Sub)
                   Assert.Equal("Alert for J-Cluster|Version 1.0.0.0|Copyright© 2004 - 2024 Taro Yamada ( JA1XYZ )", shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesSettingsAndTheListForTheNextStart()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   ' These choices are what the restart must bring back: the special station list,
                   ' its 8J1 rule, the clear-all check and volume 300 in the settings dialog.
                   form.RadioButtonSpecialStation25.Checked = True
                   AddRule(form, "8J1")
                   form.CheckBoxClearAllSet.Checked = True
                   form.ComboBoxMode.Text = "CW"
                   Global.Alert_for_J_cluster2000.My.MyProject.Forms.DialogSettings.TrackBarAlertSoundVolume.Value = 300
                   ' Closing the main form writes settings.ini; the test expects 14 lines, the
                   ' first naming the special list as SP25.
                   form.Close()
                   Dim saved As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "settings.ini"))
                   Assert.Equal(14, saved.Length)
                   Assert.Equal("ALERT=SP25", saved(0))
                   ' keepFiles:=True keeps settings.ini and both list files, so this second start
                   ' reads what the close saved.
                   form = Ui.StartProgram(keepFiles:=True)
                   Assert.True(form.RadioButtonSpecialStation25.Checked)
                   Assert.True(form.CheckBoxClearAllSet.Checked)
                   Assert.Equal("8J1", Cell(form, 0, 2))
                   Assert.Equal(300, Global.Alert_for_J_cluster2000.My.MyProject.Forms.DialogSettings.TrackBarAlertSoundVolume.Value)
               End Sub)
    End Sub
End Class
