Imports System.Text.RegularExpressions

''' <summary>
''' The Photometrics tab: live readings, goto, calibration, reading, and auto-read with its tab locking.
''' </summary>
Public Class PhotometricsTests

    Private Shared Function Live(ByVal sesRun As Session, ByVal strLabel As String) As String
        Return Session.Find(Of Label)(sesRun.Photometrics, strLabel).Text.Trim()
    End Function

    ''' <summary>
    ''' Waits until both polled values show the sample: A and T are asked in turn, so one can lag.
    ''' </summary>
    Private Shared Sub WaitForReading(ByVal sesRun As Session, ByVal strAbs As String, ByVal strPct As String)
        Session.WaitFor(Function() Live(sesRun, "lblRealtimeAbs") = strAbs AndAlso Live(sesRun, "lblRealtimePCT") = strPct, strAbs & " Abs and " & strPct & " %T")
    End Sub

    Private Shared Function Data(ByVal sesRun As Session) As String
        Return Session.Find(Of TextBox)(sesRun.Photometrics, "txtData").Text
    End Function

    <Fact>
    Public Sub LiveReadingsFollowTheSample()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            sinInstrument.Sample("0.25")
            ' The expected pairs match %T = 100 × 10^-Abs, e.g. 10^-0.25 ≈ 0.562 gives 56.2; Abs
            ' is shown to three decimals.
            WaitForReading(sesRun, "0.250", "56.2")
            Assert.Equal("500", Live(sesRun, "lblRealtimeNM"))
            sinInstrument.Sample("2.5")
            ' At 2.5 the Abs label shows OVER, while %T still reads 100 × 10^-2.5 ≈ 0.32, shown as
            ' 0.3.
            WaitForReading(sesRun, "OVER", "0.3")
            ' A poll that fails is reported, and polling goes on once the port answers again.
            Dim colMessage As List(Of String) = sesRun.FailThePort()
            ' The failure is met by the polling timer rather than by a call here, so the test
            ' waits for the box's text to reach the list.
            Session.WaitFor(Function() colMessage.Any(), "the port's error")
            ' Exactly one text, because FailThePort reopens the port and closes every message box
            ' open when the first appears, so later polls succeed.
            Assert.Equal({"Instrument is not connected" & vbCrLf}, colMessage)
            sinInstrument.Sample("0.5")
            WaitForReading(sesRun, "0.500", "31.6")
        End Using
    End Sub

    <Fact>
    Public Sub GotoClampsToTheModelsRangeAndIgnoresAnEmptyEntry()
        ' Each case holds model, entry and expected command: 2000 on a 6300 is clamped down to
        ' G1000, and 150 on a 6305 is clamped up to G198.
        For Each strCase As String In {"6300 2000 G1000", "6305 150 G198"}
            Dim strPart() As String = strCase.Split(" "c)
            Using sesRun As New Session
                Dim sinInstrument As StandIn = sesRun.Instrument(strPart(0))
                sesRun.StartAndOk()
                ' Clicked while the entry is still empty; the exact command list asserted below
                ' shows that this click sent nothing.
                Session.Click(sesRun.Photometrics, "cmdGoto")
                Session.Enter(sesRun.Photometrics, "txtGotoWavelength", strPart(1))
                Session.Click(sesRun.Photometrics, "cmdGoto")
                Session.WaitFor(Function() sinInstrument.Commands().Contains(strPart(2)), strPart(2))
                ' Only the '*' already sent at start-up comes before the goto command; Commands
                ' leaves out the A and T polls.
                Assert.Equal({"*", strPart(2)}, sinInstrument.Commands())
                Session.WaitFor(Function() Live(sesRun, "lblRealtimeNM") = strPart(2).Substring(1), "the new wavelength " & strCase & " " & Live(sesRun, "lblRealtimeNM") & String.Join(",", sinInstrument.Lines()))
            End Using
        Next
        ' A send that fails is reported; the controls come back and polling goes on.
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            sesRun.Photometrics.cliInstrument.autoread = False
            Dim colMessage As List(Of String) = sesRun.FailThePort()
            Session.Enter(sesRun.Photometrics, "txtGotoWavelength", "600")
            Session.Click(sesRun.Photometrics, "cmdGoto")
            ' No wait is needed: the error box is modal, so its message loop runs FailThePort's
            ' timer, which reopens the port and closes the box before Click returns.
            Assert.Contains("An error occurred in the low-level communications" & vbCrLf, colMessage)
            Assert.True(Session.Find(Of Button)(sesRun.Photometrics, "cmdCalToBlank").Enabled)
            sinInstrument.Sample("0.5")
            WaitForReading(sesRun, "0.500", "31.6")
        End Using
    End Sub

    <Fact>
    Public Sub CalToBlankOn6300ZeroesAtBothWavelengthsAndTheNextReadWritesTheHeader()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6300")
            sesRun.StartAndOk()
            sinInstrument.Sample("0.2")
            Session.Click(sesRun.Photometrics, "cmdCalToBlank")
            ' The two Z commands each follow a different setup command, one zero for each of the
            ' 6300's two wavelengths.
            Assert.Equal({"*", "SC", "Z", "SO", "Z"}, sinInstrument.Commands())
            sinInstrument.Sample("0.5")
            ' Readings are taken against the blank of 0.2, so 0.5 shows as 0.300, and 10^-0.3 ≈
            ' 0.501 gives 50.1.
            WaitForReading(sesRun, "0.300", "50.1")
            Session.Click(sesRun.Photometrics, "cmdSingleRead")
            ' Empty entries are dropped, so the indices count only the non-blank lines of the
            ' header and data.
            Dim strLines() As String = Data(sesRun).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal("6300 CALIBRATION DATA", strLines(1))
            Assert.Matches("^Wavelength: +500 nm$", strLines(3))
            Assert.Matches("^Demo\. Day: +1 of 30$", strLines(4))
            Assert.Equal("No.     Abs      %T    nm     Date     Time", strLines(6))
            Assert.Matches("^000   0\.300    50\.1   500 \d\d/\d\d/\d\d \d\d:\d\d:\d\d$", strLines(7))
        End Using
    End Sub

    <Fact>
    Public Sub ReadWritesOneLineWithoutAHeaderBeforeACalibration()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            sinInstrument.Sample("0.1")
            WaitForReading(sesRun, "0.100", "79.4")
            Session.Click(sesRun.Photometrics, "cmdSingleRead")
            ' The anchors and single trailing CRLF make the whole log exactly one line, numbered
            ' 001 and dated today, with no header.
            Assert.Matches("^001   0\.100    79\.4   500 " & Format(Now, "dd/MM/yy") & " \d\d:\d\d:\d\d\r\n$", Data(sesRun))
        End Using
    End Sub

    <Fact>
    Public Sub AutoReadReadsEverySecondAndLocksTheOtherTabsUntilStopped()
        Using sesRun As New Session
            sesRun.Instrument("6305")
            sesRun.StartAndOk()
            Dim tbcMain As TabControl = Session.Find(Of TabControl)(sesRun.Main, "tbcMain")
            Dim chkAuto As CheckBox = Session.Reveal(Session.Find(Of CheckBox)(sesRun.Photometrics, "chkAutoSample"))
            ' Enter runs the Validated handler, which raises a rate of 0 to 1 second, as asserted
            ' next.
            Session.Enter(sesRun.Photometrics, "txtSampleRate", "0")
            Assert.Equal("1", Session.Find(Of TextBox)(sesRun.Photometrics, "txtSampleRate").Text)
            chkAuto.Checked = True
            ' Starting auto-read leaves only the Photometrics tab, index 1, enabled; Reveal had
            ' already selected it.
            Assert.Equal({False, True, False}, tbcMain.TabPages.Cast(Of TabPage).Select(Function(tbp) tbp.Enabled))
            ' A click on a disabled tab is swallowed.
            Dim rctHome As Rectangle = tbcMain.GetTabRect(0)
            ' The point lies 5 pixels inside the Home tab's rectangle, packed as y in the high 16
            ' bits and x in the low 16 bits, e.g. Left 2 and Top 2 give (7 << 16) Or 7.
            Dim msgClick As Message = Message.Create(tbcMain.Handle, &H201, New IntPtr(1), New IntPtr((rctHome.Top + 5) << 16 Or (rctHome.Left + 5)))
            ' WndProc is invoked through reflection so that the message reaches the TabControlEx
            ' override as a real click would; this needs tbcMain to be a TabControlEx.
            GetType(TabControlEx).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tbcMain, {msgClick})
            Assert.Equal("Photometrics", tbcMain.SelectedTab.Text)
            ' Without a calibration no header is written, so two CRLFs mean two readings; 4
            ' seconds leaves room for two at the 1-second rate.
            Session.WaitFor(Function() Regex.Matches(Data(sesRun), "\r\n").Count = 2, "two readings", 4)
            chkAuto.Checked = False
            Assert.Equal("Start", chkAuto.Text)
            Assert.True(tbcMain.TabPages.Cast(Of TabPage).All(Function(tbp) tbp.Enabled))
        End Using
    End Sub
End Class
