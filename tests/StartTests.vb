Imports Microsoft.Win32

''' <summary>
''' Jobs 1 to 3: detection, the trial and registration panel, and the offline start.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub NoInstrumentDetectsAgainThenStartsOffline()
        Using sesRun As New Session
            Dim colInfo As New List(Of String)
            sesRun.Start(Sub(frmSplash)
                             colInfo.Add(Session.Find(Of Label)(frmSplash, "lblInfo").Text)
                             colInfo.Add(Session.Find(Of Button)(frmSplash, "cmdRetry").Text)
                             Session.Click(frmSplash, "cmdRetry")
                             colInfo.Add(Session.Find(Of Label)(frmSplash, "lblInfo").Text)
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
            Session.Pump(0.7)
            Assert.Equal("--", Session.Find(Of Label)(sesRun.Photometrics, "lblRealtimeAbs").Text)
        End Using
    End Sub
End Class
