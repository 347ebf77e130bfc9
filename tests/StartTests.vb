Imports Microsoft.Win32

''' <summary>
''' Detection, the trial and registration panel, and the offline start.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub NoInstrumentDetectsAgainThenStartsOffline()
        Using sesRun As New Session
            Dim colInfo As New List(Of String)
            ' Start hands the splash over only once cmdOK is enabled, after the scan has finished;
            ' Retry scans again and the same not-found text follows.
            sesRun.Start(Sub(frmSplash)
                             colInfo.Add(Session.Find(Of Label)(frmSplash, "lblInfo").Text)
                             colInfo.Add(Session.Find(Of Button)(frmSplash, "cmdRetry").Text)
                             Session.Click(frmSplash, "cmdRetry")
                             colInfo.Add(Session.Find(Of Label)(frmSplash, "lblInfo").Text)
                             ' After a scan that finds nothing, the OK button reads &Offline, so
                             ' clicking it starts without an instrument.
                             colInfo.Add(Session.Find(Of Button)(frmSplash, "cmdOK").Text)
                             Session.Click(frmSplash, "cmdOK")
                         End Sub)
            Dim strNotFound As String = "Instrument not found. Please attempt to Detect again or use the software in offline mode."
            Assert.Equal({strNotFound, "&Detect", strNotFound, "&Offline"}, colInfo)
            Assert.Equal("None", sesRun.StatusText(0))
            Assert.Equal("Offline", sesRun.StatusText(1))
            Assert.Equal("Demo. Day: 1 of 30", sesRun.StatusText(2))
            Assert.Equal({"Home", "Photometrics", "Concentration"}, Session.Find(Of TabControl)(sesRun.Main, "tbcMain").TabPages.Cast(Of TabPage).Select(Function(tbp) tbp.Text))
            Assert.False(Session.Find(Of Button)(sesRun.Photometrics, "cmdCalToBlank").Enabled)
            Assert.False(Session.Find(Of Button)(sesRun.Concentration, "cmdConCalToStandard").Enabled)
            ' Timers run for 0.7 seconds, yet the live Abs label keeps its -- placeholder, since
            ' offline nothing updates it.
            Session.Pump(0.7)
            Assert.Equal("--", Session.Find(Of Label)(sesRun.Photometrics, "lblRealtimeAbs").Text)
        End Using
    End Sub
End Class

''' <summary>
''' Detection, the trial panel and the comms status with the instrument stand-in on a port.
''' </summary>
Public Class DetectionTests

    ''' <summary>
    ''' Joins the found text, the trial text and the OK button's caption with |, so one string
    ''' comparison covers all three.
    ''' </summary>
    Private Shared Function SplashText(ByVal frmSplash As Form) As String
        Return Session.Find(Of Label)(frmSplash, "lblInfo").Text & "|" & Session.Find(Of Label)(frmSplash, "lblRegText").Text & "|" & Session.Find(Of Button)(frmSplash, "cmdOK").Text
    End Function

    <Fact>
    Public Sub LowestPortThatAnswersWins()
        Using sesRun As New Session
            sesRun.Instrument("6300", "COM3")
            sesRun.Instrument("6305", "COM2")
            Dim strSplash As String = Nothing
            sesRun.Start(Sub(frmSplash)
                             strSplash = SplashText(frmSplash)
                             Session.Click(frmSplash, "cmdOK")
                         End Sub)
            Assert.Equal("Found: 6305 on COM2:|You are on day 1 of your 30 day demo period.|&Ok", strSplash)
            Assert.Equal("6305", sesRun.StatusText(0))
            Assert.Equal("COM2:", sesRun.StatusText(1))
        End Using
    End Sub

    ''' <summary>
    ''' The demo dates are set with the test's own registry calls and put back afterwards.
    ''' </summary>
    <Fact>
    Public Sub TrialPanelFollowsTheDemoDatesAndRefusesAWrongCode()
        ' The registration read here is written back in the Finally block, so the stored demo
        ' dates survive an assertion that fails.
        Dim stdSaved As clsRegistration.strdInstrumentRegistration = New clsRegistration().GetInstrumentRegistration()
        Dim strSplash As String = Nothing
        Try
            ' A first use 4 days ago makes today day 5, counting the day of first use as day 1.
            SetDemoDates(Now.AddDays(-4), Now)
            Using sesRun As New Session
                sesRun.Instrument("6305")
                Dim colMessage As List(Of String) = Nothing
                sesRun.Start(Sub(frmSplash)
                                 strSplash = SplashText(frmSplash)
                                 Session.Find(Of TextBox)(frmSplash, "txtRegisteredName").Text = "A User"
                                 Session.Find(Of Control)(frmSplash, "femRegCode").Text = "1234567890123456"
                                 ' Armed before the click, because the box is modal and Click
                                 ' returns only after this timer has closed it.
                                 colMessage = Session.CloseMessageBox()
                                 Session.Click(frmSplash, "cmdReg")
                                 Session.Click(frmSplash, "cmdOK")
                             End Sub)
                Assert.Equal("Found: 6305 on COM1:|You are on day 5 of your 30 day demo period.|&Ok", strSplash)
                Assert.Equal({"Invalid code or username"}, colMessage)
                ' A refused code leaves the program running.
                Assert.False(sesRun.Main.IsDisposed)
                Assert.Equal("Demo. Day: 5 of 30", sesRun.StatusText(2))
            End Using

            For Each datLastUsed As Date In {Now, Now.AddDays(1)}
                ' A first use 31 days ago is past the 30-day period; a last use of tomorrow, later
                ' than now, gives the modified-date text instead.
                SetDemoDates(Now.AddDays(-31), datLastUsed)
                Using sesRun As New Session
                    sesRun.Instrument("6305")
                    sesRun.Start(Sub(frmSplash)
                                     strSplash = SplashText(frmSplash)
                                     Session.Click(frmSplash, "cmdOK")
                                 End Sub)
                    Assert.EndsWith("|&Exit", strSplash)
                    Assert.Contains(If(datLastUsed > Now, "The system date has been modified", "Your 30 day demonstration period has expired"), strSplash)
                    ' Answering with Exit closes the program, so MainForm is disposed.
                    Assert.True(sesRun.Main.IsDisposed)
                End Using
            Next
        Finally
            ' The saved values are ticks, turned back into dates so SetDemoDates can store them
            ' again.
            SetDemoDates(New Date(stdSaved.stiFirstUsed), New Date(stdSaved.stiLastUsed))
        End Try
    End Sub

    Private Shared Sub SetDemoDates(ByVal datFirstUsed As Date, ByVal datLastUsed As Date)
        Using regDemo As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Welvelio Valnonix\63-Zero", True)
            regDemo.SetValue("FirstUsed", datFirstUsed.Ticks)
            regDemo.SetValue("LastUsed", datLastUsed.Ticks)
        End Using
    End Sub

    <Fact>
    Public Sub PortGoesOfflineWhenTheInstrumentStopsAndOnlineWhenItAnswersAgain()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            Dim sbpPort As StatusBarPanel = Session.Find(Of StatusBar)(sesRun.Main, "stbMainStatus").Panels(1)
            Dim cmdCal As Button = Session.Find(Of Button)(sesRun.Photometrics, "cmdCalToBlank")
            ' The colour is read afresh on each call, since the panel's icon changes with the port
            ' state: pixel (6, 6) is green while online and red while offline.
            Dim fncIconColour As Func(Of Color) = Function() sbpPort.Icon.ToBitmap().GetPixel(6, 6)
            Assert.Equal(Color.FromArgb(0, &HC0, 0), fncIconColour())
            ' Killing the process makes the port stop answering; the controls are disabled once
            ' the program notices.
            sinInstrument.Stop()
            Session.WaitFor(Function() Not cmdCal.Enabled, "the controls to be disabled")
            Assert.Equal(Color.FromArgb(&HC0, 0, 0), fncIconColour())
            ' Start reuses the same TCP port that the COM variable points at, so the program can
            ' reconnect without any change on its side.
            sinInstrument.Start()
            Session.WaitFor(Function() cmdCal.Enabled, "the controls to be enabled")
            Assert.Equal(Color.FromArgb(0, &HC0, 0), fncIconColour())
        End Using
    End Sub
End Class
