''' <summary>
''' The main window, help, messages and the debug dialog.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowLaysOutItsTabsAndShowsVersionAndStatus()
        Using sesRun As New Session
            sesRun.StartAndOk()
            Assert.StartsWith("63-Zero Software Version 1.10.", Session.Find(Of Label)(sesRun.Main, "lblVersion").Text)
            sesRun.Main.ClientSize = New Size(800, 600)
            Dim tbcMain As TabControl = Session.Find(Of TabControl)(sesRun.Main, "tbcMain")
            Dim intStatusHeight As Integer = Session.Find(Of StatusBar)(sesRun.Main, "stbMainStatus").Height
            ' The tab control fills the client area down to the status bar. With an 800×600
            ' client, it is 800 wide and 600 less the bar's height tall.
            Assert.Equal(New Size(800, 600 - intStatusHeight), tbcMain.Size)
            Session.Reveal(sesRun.Photometrics)
            ' Tab page 1 holds the Photometrics page, which fills it.
            Assert.Equal(tbcMain.TabPages(1).Size, sesRun.Photometrics.Size)
            ' Application_Busy with a text shows that text in status panel 3 and disables the
            ' tabs. Called without arguments, it shows "Done." and enables them again.
            sesRun.Main.Application_Busy("Reading")
            Assert.Equal("Reading", sesRun.StatusText(3))
            Assert.False(tbcMain.Enabled)
            sesRun.Main.Application_Busy()
            Assert.Equal("Done.", sesRun.StatusText(3))
            Assert.True(tbcMain.Enabled)
            ' Painting the tabs leaves the focus where the user put it.
            Dim txtName As TextBox = Session.Reveal(Session.Find(Of TextBox)(sesRun.Concentration, "txtMethodName"))
            txtName.Focus()
            Session.Find(Of TabControl)(sesRun.Concentration, "tbcConcentration").Refresh()
            ' Pumping lets the paint messages from Refresh run before focus is checked.
            Session.Pump(0.5)
            Assert.True(txtName.Focused)
        End Using
    End Sub

    ''' <summary>
    ''' The help viewer is a Windows program, and under Mono F1 raises no help request: this follows
    ''' the topic that F1 asks for as far as the HelpProvider that holds it.
    ''' </summary>
    <Fact>
    Public Sub HelpProviderHoldsTheMainWindowsTopic()
        Using sesRun As New Session
            sesRun.StartAndOk()
            ' The provider sits in a private field, so reflection reads it from the main form.
            Dim hlpMain As HelpProvider = CType(GetType(MainForm).GetField("_hlpMain", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(sesRun.Main), HelpProvider)
            Assert.EndsWith("63-Zero Help.chm", hlpMain.HelpNamespace)
            Assert.Equal("main.html", hlpMain.GetHelpKeyword(sesRun.Main))
            Assert.Equal(HelpNavigator.Topic, hlpMain.GetHelpNavigator(sesRun.Main))
            Assert.True(hlpMain.GetShowHelp(sesRun.Main))
        End Using
    End Sub

    <Fact>
    Public Sub MessagesShowTheTextForTheirType()
        Dim colMessages As New List(Of String)
        ' CloseMessageBox is called before each show and returns a list that is filled by it. The
        ' eInstrumentNotConnected text drops its suffix, while the wrong-mode text appends it.
        For Each subShow As Action In {Sub() Call New clsMessaging(enudExceptionTypes.eMethodIsForWrongMode, " (photometrics)").Report(),
                                       Sub() Call New clsMessaging(enudExceptionTypes.eInstrumentNotConnected, " (ignored)").Report(),
                                       Sub()
                                           ' The constructor alone shows the message.
                                           Dim amsShown As New AppMessage("File saved.")
                                       End Sub}
            Dim colMessage As List(Of String) = Session.CloseMessageBox()
            subShow()
            colMessages.AddRange(colMessage)
        Next
        Assert.Equal({"Method file is for the wrong mode (photometrics)" & vbCrLf, "Instrument is not connected" & vbCrLf, "File saved." & vbCrLf}, colMessages)
    End Sub

    <Fact>
    Public Sub DebugInformationDialogShowsItsTextAndOkClosesIt()
        Using frmTrace As New frmStackTrace
            frmTrace.Show()
            Assert.Equal("Debug Information", frmTrace.Text)
            ' The dialog's text box still holds its designer default text.
            Assert.Equal("TextBox1", Session.Find(Of TextBox)(frmTrace, "txtStackTrace").Text)
            Session.Click(frmTrace, "Button1")
            ' Closing a form opened with Show disposes it, so the OK button has closed the dialog.
            Assert.True(frmTrace.IsDisposed)
        End Using
    End Sub
End Class
