Imports System.Collections.Specialized
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports Alert_for_J_cluster2000
Imports JClusterSite

''' <summary>Alerting ON and OFF against the site stand-in on 127.0.0.1:18080 (tests' App.config).</summary>
<Collection("ui")>
Public Class SpotTests

    ''' <summary>Runs the body with the site stand-in up and its log (each request, each LINE message) captured.</summary>
    Friend Shared Sub WithSite(body As Action(Of StringWriter))
        ' Swapping Console.Out captures everything the site writes. The Finally block restores the
        ' original writer even when the body fails.
        Dim log As New StringWriter()
        Dim console As TextWriter = System.Console.Out
        System.Console.SetOut(log)
        ' Port 18080 is the one the tests' App.config points the program at.
        site = New Site(18080)
        Try
            body(log)
        Finally
            ' Stopped in Finally so the port is free for the next test.
            site.Stop()
            System.Console.SetOut(console)
        End Try
    End Sub

    ''' <summary>
    ''' Set only inside WithSite, and read by PostTogether.
    ''' </summary>
    Private Shared site As Site

    ''' <summary>Puts 7,074.0 kHz FT8 spots on the site stand-in at once, stamped as /submit stamps them, so one read of the list finds them all.</summary>
    Private Shared Sub PostTogether(ParamArray callsigns As String())
        ' Reflection reaches the site's private spots list, bypassing /submit so that several
        ' spots land between two reads of the list.
        Dim spots As List(Of String()) = CType(GetType(Site).GetField("spots", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(site), List(Of String()))
        ' The additions are made while holding the list object's own lock.
        SyncLock spots
            For Each callsign As String In callsigns
                ' Twelve fields: date, minute-only time, callsign, the frequency already formatted
                ' as 7,074.0, QTH 1001, Tokyo, FT8 and spotter JH1AAA.
                spots.Add({DateTime.Now.ToString("yyyy/MM/dd"), DateTime.Now.ToString("HH:mm"), callsign, "", "7,074.0", "1001", "Tokyo", "FT8", "", "", "JH1AAA", ""})
            Next
        End SyncLock
    End Sub

    Friend Shared Sub Post(callsign As String, freq As String, mode As String)
        Using client As New WebClient()
            ' The frequency is sent in kHz without separators, for example 7074, and shown later
            ' as 7,074.0.
            client.UploadValues("http://127.0.0.1:18080/submit", New NameValueCollection From {
                {"callsign", callsign}, {"freq", freq}, {"mode", mode}, {"qth", "1001"}, {"qthname", "Tokyo"}, {"spotter", "JH1AAA"}})
        End Using
    End Sub

    ''' <summary>Starts the program with 最新25 and one enabled rule for the callsign, and switches alerting ON.</summary>
    Friend Shared Function StartAlerting(callsign As String, Optional prepare As Action = Nothing) As FormMain
        Dim form As FormMain = Ui.StartProgram()
        ' Runs before the WebView wait and before the rule is added.
        If prepare IsNot Nothing Then prepare()
        Assert.True(Ui.WaitFor(Function() form.WebView2Main.CoreWebView2 IsNot Nothing, 30))
        form.RadioButtonNew25.Checked = True
        ' The rule lands in row 0, since the list is fresh.
        ListTests.AddRule(form, callsign)
        ' Added rules start unchecked, so a click in column 0 switches the rule on before alerting
        ' starts.
        Ui.Raise(form.DataGridViewSetAlertList, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
        form.RadioButtonAlertOn.Checked = True
        Return form
    End Function

    ''' <summary>Waits for the first search, then for the next minute: spots carry minutes only.</summary>
    Friend Shared Sub WaitForNextMinute(form As FormMain)
        ' The title showing no new information means the first search has finished.
        Assert.True(Ui.WaitFor(Function() form.Text.Contains("更新情報なし"), 30))
        Dim minute As Integer = DateTime.Now.Minute
        ' Up to 65 seconds covers a full minute plus slack.
        Assert.True(Ui.WaitFor(Function() DateTime.Now.Minute <> minute, 65))
    End Sub

    Friend Shared Function IsHitIcon(image As Object) As Boolean
        ' An image counts as the hit icon when pixel (8, 8) is not fully transparent. The cast
        ' fails if the value is not a Bitmap.
        Return CType(image, Bitmap).GetPixel(8, 8).A > 0
    End Function

    <Fact>
    Public Sub NewSpotsShowOnceAndOnlyAMatchingOneAlertsWithItsHitIcon()
        Ui.Run(Sub() WithSite(
            Sub(log)
                Post("JA1OLD", "7074", "FT8")
                Dim form As FormMain = StartAlerting("JA1")
                WaitForNextMinute(form)
                Post("JA1ABC", "7074", "FT8")
                Post("JR2XYZ", "14074", "CW")
                Assert.True(Ui.WaitFor(Function() form.RichTextBoxSpotInfo.Text.Contains("JR2XYZ"), 30))
                ' Substring(5) drops the first five characters of each line, which this check
                ' ignores. JA1OLD, read before the first search, is absent.
                Assert.Equal(New String() {" | JA1ABC | 7,074.0 (FT8) | Tokyo [1001 ]", " | JR2XYZ | 14,074.0 (CW) | Tokyo [1001 ]"},
                             form.RichTextBoxSpotInfo.Lines.Select(Function(line) line.Substring(5)))
                ' Only JA1ABC matches the JA1 rule, so the alert list has a single line.
                Assert.Single(form.RichTextBoxAlertList.Lines)
                Assert.Contains(" | JA1ABC | 7,074.0 | Tokyo [1001 ] (FT8) | ", form.RichTextBoxAlertList.Text)
                Assert.True(Ui.WaitFor(Function() Not form.TimerHitAlertListBlink.Enabled, 15))
                ' Row 0 holds the matching rule and gets the hit icon; row 1 has none.
                Assert.True(IsHitIcon(form.DataGridViewSetAlertList.Rows(0).Cells(1).Value))
                Assert.False(IsHitIcon(form.DataGridViewSetAlertList.Rows(1).Cells(1).Value))
                Assert.True(Ui.WaitFor(Function() form.Text.Contains("更新情報なし"), 10))
                ' After another search, still two lines: each spot is shown only once.
                Assert.Equal(2, form.RichTextBoxSpotInfo.Lines.Length)
            End Sub))
    End Sub

    <Fact>
    Public Sub EveryNewSpotOfOneReadIsCheckedAgainstTheRulesAfresh()
        Ui.Run(Sub() WithSite(
            Sub(log)
                Post("JA1OLD", "7074", "FT8")
                Dim form As FormMain = StartAlerting("JA1")
                WaitForNextMinute(form)
                ' Both spots arrive in one read, with JR2XYZ first.
                PostTogether("JR2XYZ", "JA1ABC")
                ' One search handles both: JA1ABC is listed with JR2XYZ and, although the rule
                ' failed on JR2XYZ, it alerts.
                Assert.True(Ui.WaitFor(Function() form.RichTextBoxSpotInfo.Text.Contains("JR2XYZ"), 30))
                Assert.Contains(" | JA1ABC | ", form.RichTextBoxSpotInfo.Text)
                Assert.Contains(" | JA1ABC | ", form.RichTextBoxAlertList.Text)
            End Sub))
    End Sub

    ''' <summary>Switches alerting ON and returns the message box that turns it OFF again.</summary>
    Private Shared Function BoxThatEndsAlerting() As String
        Dim form As FormMain = Nothing
        ' Any box shown while alerting starts is answered and recorded. WaitFor pumps until the
        ' program has switched itself OFF.
        Dim box As String = Ui.AnswerMessageBox(Sub()
                                                    form = StartAlerting("JA1")
                                                    Ui.WaitFor(Function() form.RadioButtonAlertOff.Checked, 30)
                                                End Sub)
        ' WaitFor's result was not checked inside the action, so OFF is asserted here.
        Assert.True(form.RadioButtonAlertOff.Checked)
        Return box
    End Function

    <Fact>
    Public Sub ASiteWithNoSpotsGivesTheSearchErrorAndOff()
        ' The site is up, but no spot was ever posted.
        Ui.Run(Sub() WithSite(Sub(log) Assert.Equal("検索エラー: 検索結果が該当なしです。続けるには再スタートしてください。", BoxThatEndsAlerting())))
    End Sub

    <Fact>
    Public Sub AnUnreachableSiteGivesTheAccessErrorAndOff()
        ' No WithSite here, so nothing listens on port 18080.
        Ui.Run(Sub() Assert.Equal("アクセスエラー: インターネットにアクセスできません。", BoxThatEndsAlerting()))
    End Sub

    <Fact>
    Public Sub OffStopsPollingAndFreesTheListChoice()
        Ui.Run(Sub() WithSite(
            Sub(log)
                Post("JA1OLD", "7074", "FT8")
                Dim form As FormMain = StartAlerting("JA1")
                Assert.True(Ui.WaitFor(Function() form.Text.Contains("更新情報なし"), 30))
                ' While alerting is ON, the list choice is disabled.
                Assert.False(form.RadioButtonNew25.Enabled)
                form.RadioButtonAlertOff.Checked = True
                ' The pump lets any poll already under way finish before counting.
                Ui.Pump(1)
                ' Counts the site's log lines for list requests made so far.
                Dim polls As Integer = log.ToString().Split(CChar(vbLf)).Count(Function(line) line.StartsWith("GET /list.aspx"))
                Assert.NotEqual(0, polls)
                Ui.Pump(3)
                ' Three seconds later the count is unchanged, so OFF stopped the polling.
                Assert.Equal(polls, log.ToString().Split(CChar(vbLf)).Count(Function(line) line.StartsWith("GET /list.aspx")))
                Assert.True(form.RadioButtonNew25.Enabled)
            End Sub))
    End Sub
End Class
