''' <summary>
''' The Concentration tab: Update Instrument, live concentration, calibrations, reading and auto-read.
''' </summary>
Public Class ConcentrationTests

    ''' <summary>
    ''' Controls.Find searches nested containers too, and the first match is used. Trim matters
    ''' further down: a label's padding is dropped, and so is the trailing CRLF of the data box, so
    ''' splitting txtConData at vbCrLf gives exactly one part per reading.
    ''' </summary>
    Private Shared Function Text(ByVal sesRun As Session, ByVal strName As String) As String
        Return sesRun.Concentration.Controls.Find(strName, True)(0).Text.Trim()
    End Function

    <Fact>
    Public Sub UpdateInstrumentSendsWavelengthAndFactorAndTheReadingsFollowThem()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            sinInstrument.Sample("0.4")
            Session.Enter(sesRun.Concentration, "txtWavelength", "600")
            Session.Enter(sesRun.Concentration, "txtFactor", "2.5")
            Dim cmdUpdate As Button = Session.Find(Of Button)(sesRun.Concentration, "cmdUpdateInstrument")
            ' Red marks settings that have been typed but not yet sent to the instrument. After a
            ' successful update the colour is black again.
            Assert.Equal(Color.Red, cmdUpdate.ForeColor)
            Session.Click(sesRun.Concentration, "cmdUpdateInstrument")
            ' Commands() holds every command received since the session started. The identity
            ' query "*" comes first, and the wavelength is sent before the factor.
            Assert.Equal({"*", "G600", "F2.5"}, sinInstrument.Commands())
            Assert.Equal("600", Text(sesRun, "txtWavelength"))
            ' The factor comes back formatted to three decimals, so 2.5 shows as 2.500.
            Assert.Equal("2.500", Text(sesRun, "txtFactor"))
            Assert.Equal(Color.Black, cmdUpdate.ForeColor)
            Session.WaitFor(Function() Text(sesRun, "lblWavelength") = "600" AndAlso Text(sesRun, "lblConcentration") = "1.0", "the reading at 600 nm")
            ' A send that fails is reported; the highlight stays and the controls come back.
            sesRun.Concentration.cliInstrument.autoread = False
            ' FailThePort returns a list that is filled with the message box texts shown after
            ' this point. They are checked once the click has run.
            Dim colMessage As List(Of String) = sesRun.FailThePort()
            Session.Enter(sesRun.Concentration, "txtFactor", "3")
            Session.Click(sesRun.Concentration, "cmdUpdateInstrument")
            Assert.Contains("An error occurred in the low-level communications" & vbCrLf, colMessage)
            ' Because the send failed, the settings still count as unsent, and the text box is
            ' enabled again after the attempt.
            Assert.Equal(Color.Red, cmdUpdate.ForeColor)
            Assert.True(Session.Find(Of TextBox)(sesRun.Concentration, "txtFactor").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LiveConcentrationShowsTheChosenUnitsAndResolution()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            sinInstrument.Sample("0.4")
            Session.Find(Of ComboBox)(sesRun.Concentration, "cmbResolution").SelectedItem = "0.001"
            Session.Find(Of ComboBox)(sesRun.Concentration, "cmbUnits").SelectedItem = "mg/l"
            Session.WaitFor(Function() Text(sesRun, "lblConcentration") = "0.400", "the concentration")
            Assert.Equal("0.400", Text(sesRun, "lblAbsorbance"))
            Assert.Equal("mg/l", Text(sesRun, "lblUnits"))
        End Using
    End Sub

    <Fact>
    Public Sub CalibrationsSetTheClampedFactorAndTheNextReadWritesTheMethodHeader()
        Using sesRun As New Session
            Dim sinInstrument As StandIn = sesRun.Instrument("6305")
            sesRun.StartAndOk()
            Session.Click(sesRun.Concentration, "cmdConCalToBlank")
            Assert.Equal({"*", "Z"}, sinInstrument.Commands())
            ' Each case is the absorbance to place in the cell and the factor expected for the
            ' default standard of 1. 0.25 gives 1/0.25 = 4. An absorbance of 0 gives 9999 rather
            ' than a division by zero. A negative absorbance gives 0.
            For Each strCase As String In {"0 9999", "-0.1 0", "0.25 4"}
                Dim strPart() As String = strCase.Split(" "c)
                sinInstrument.Sample(strPart(0))
                ' The test waits until the live absorbance shows the new sample before it
                ' calibrates, so the calibration uses that value.
                Session.WaitFor(Function() Text(sesRun, "lblAbsorbance") = CDbl(strPart(0)).ToString("0.000"), "the absorbance " & strPart(0))
                Session.Click(sesRun.Concentration, "cmdConCalToStandard")
                Assert.Equal("F" & strPart(1), sinInstrument.Commands().Last())
                Assert.Equal(CDbl(strPart(1)).ToString("0.000"), Text(sesRun, "txtFactor"))
            Next
            ' The concentration is 0.25 × 4 = 1.0 with the factor set by the last case.
            Session.WaitFor(Function() Text(sesRun, "lblConcentration") = "1.0", "the concentration")
            Session.Click(sesRun.Concentration, "cmdSingleRead")
            ' The first read after a calibration writes the method header before the reading. The
            ' indexes below depend on that header's line layout.
            Dim strLines() As String = Text(sesRun, "txtConData").Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal("6305 CALIBRATION DATA", strLines(1))
            Assert.Matches("^Method ID: +0$", strLines(2))
            Assert.Matches("^Name: +Name$", strLines(3))
            Assert.Matches("^Factor: +4\.000$", strLines(6))
            Assert.Matches("^Standard: +1\.00$", strLines(7))
            Assert.Equal("No.     Abs      Conc     nm     Date     Time", strLines(10))
            Assert.Matches("^000   0\.250     1\.0 ppm    500 \d\d/\d\d/\d\d \d\d:\d\d:\d\d$", strLines(11))
            ' Where a comma separates decimals, the instrument still gets a point.
            sinInstrument.Sample("0.3")
            Session.WaitFor(Function() Text(sesRun, "lblAbsorbance") = "0.300", "the absorbance 0.3")
            Session.Find(Of TextBox)(sesRun.Concentration, "txtStandard").Text = "2"
            Dim cltBefore As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                Session.Click(sesRun.Concentration, "cmdConCalToStandard")
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = cltBefore
            End Try
            ' 2/0.3 = 6.667. The command keeps a decimal point even though the thread culture is
            ' German while the click runs. The culture is put back in Finally, so a failure cannot
            ' leak it into later tests.
            Assert.Equal("F6.667", sinInstrument.Commands().Last())
        End Using
    End Sub

    <Fact>
    Public Sub AutoReadReadsUntilStopped()
        Using sesRun As New Session
            sesRun.Instrument("6305")
            sesRun.StartAndOk()
            Session.Enter(sesRun.Concentration, "txtSampleRate", "1")
            Dim chkAuto As CheckBox = Session.Reveal(Session.Find(Of CheckBox)(sesRun.Concentration, "chkAutoSample"))
            chkAuto.Checked = True
            Assert.False(Session.Find(Of GroupBox)(sesRun.Concentration, "gbMethodSettings").Enabled)
            ' Tab page 1 is the Photometrics page. It stays disabled while auto-read runs.
            Assert.False(Session.Find(Of TabControl)(sesRun.Main, "tbcMain").TabPages(1).Enabled)
            ' At one reading a second, two lines should appear within the timeout of 4 that is
            ' passed here.
            Session.WaitFor(Function() Text(sesRun, "txtConData").Split({vbCrLf}, StringSplitOptions.None).Length = 2, "two readings", 4)
            chkAuto.Checked = False
            Assert.Equal("&Start", chkAuto.Text)
            Assert.True(Session.Find(Of TabControl)(sesRun.Main, "tbcMain").TabPages(1).Enabled)
            ' A run whose log writes failed reports them when stopped, and still frees the tabs.
            Session.Find(Of TextBox)(sesRun.Concentration, "txtLogFilename").Text = IO.Path.Combine(Session.TempFolder(), "missing", "log.txt")
            Session.Find(Of CheckBox)(sesRun.Concentration, "chkConDataLog").Checked = True
            chkAuto.Checked = True
            Session.WaitFor(Function() Text(sesRun, "txtConData").EndsWith("(File I/O Error)"), "a failed write", 4)
            ' The list is taken before auto-read is stopped. The single expected entry shows that
            ' all the failed writes are reported as one message, and only on stopping.
            Dim colMessage As List(Of String) = Session.CloseMessageBox()
            chkAuto.Checked = False
            Assert.Equal({"One or more attempts to write to a file failed. Your data log will be incomplete." & vbCrLf}, colMessage)
            Assert.True(Session.Find(Of TabControl)(sesRun.Main, "tbcMain").TabPages(1).Enabled)
        End Using
    End Sub
End Class
