Imports System.IO
Imports System.Text

''' <summary>
''' Data logging and the data toolbar on both tabs.
''' </summary>
Public Class DataTests

    ''' <summary>
    ''' Cancel unticks logging; a chosen file then gets every line shown; a folder that does not
    ''' exist marks the line and reports the discarded write.
    ''' </summary>
    Private Shared Sub CheckLogging(ByVal ctlTab As Control, ByVal strCheckBox As String, ByVal strData As String)
        Dim chkLog As CheckBox = Session.Reveal(Session.Find(Of CheckBox)(ctlTab, strCheckBox))
        Session.ChooseFile(Nothing)
        chkLog.Checked = True
        Assert.False(chkLog.Checked)
        Dim strLog As String = Path.Combine(Session.TempFolder(), "log.txt")
        Session.ChooseFile(strLog)
        chkLog.Checked = True
        Assert.True(chkLog.Checked)
        Dim txtData As TextBox = Session.Find(Of TextBox)(ctlTab, strData)
        Session.Click(ctlTab, "cmdSingleRead")
        Session.Click(ctlTab, "cmdSingleRead")
        Assert.Equal(txtData.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries), File.ReadAllLines(strLog, Encoding.Unicode))
        Session.Find(Of TextBox)(ctlTab, "txtLogFilename").Text = Path.Combine(strLog & ".missing", "log.txt")
        Dim colMessage As List(Of String) = Session.CloseMessageBox()
        Session.Click(ctlTab, "cmdSingleRead")
        Assert.Equal({"One or more attempts to write to a file failed. Your data log will be incomplete." & vbCrLf}, colMessage)
        Assert.EndsWith(" (File I/O Error)" & vbCrLf, txtData.Text)
        Assert.Equal(2, File.ReadAllLines(strLog, Encoding.Unicode).Length)
    End Sub

    <Fact>
    Public Sub PhotometricsLogsEachLineShown()
        Using sesRun As New Session
            sesRun.Instrument("6305")
            sesRun.StartAndOk()
            CheckLogging(sesRun.Photometrics, "chkDataLog", "txtData")
        End Using
    End Sub

    <Fact>
    Public Sub ConcentrationLogsEachLineShown()
        Using sesRun As New Session
            sesRun.Instrument("6305")
            sesRun.StartAndOk()
            CheckLogging(sesRun.Concentration, "chkConDataLog", "txtConData")
        End Using
    End Sub

    ''' <summary>
    ''' Preview and print lay out the data over its pages; copy and cut put it on the clipboard,
    ''' cut clearing it; save writes it to the chosen file.
    ''' </summary>
    Private Shared Sub CheckToolbar(ByVal ctlTab As Control, ByVal strData As String)
        Dim txtData As TextBox = Session.Find(Of TextBox)(ctlTab, strData)
        Dim strText As String = String.Join(vbCrLf, Enumerable.Range(1, 80).Select(Function(intLine) "reading " & intLine))
        txtData.Text = strText
        Dim subClick As Func(Of Integer, Action) = Function(intButton) Sub() Session.ClickToolBar(ctlTab, "tlbTextWindowPrint", intButton)
        Assert.Equal(2, Session.PreviewPages(subClick(0)))
        Assert.Equal(2, Session.PrintedPages(subClick(1)))
        Clipboard.SetText("before")
        subClick(4)()
        Assert.Equal(strText, Clipboard.GetText())
        Dim strSaved As String = Path.Combine(Session.TempFolder(), "data.txt")
        Session.ChooseFile(strSaved)
        Dim colMessage As List(Of String) = Session.CloseMessageBox()
        subClick(5)()
        Assert.Equal({"File saved." & vbCrLf}, colMessage)
        Assert.Equal(strText & Environment.NewLine, File.ReadAllText(strSaved))
        Clipboard.SetText("before")
        subClick(3)()
        Assert.Equal(strText, Clipboard.GetText())
        Assert.Equal("", txtData.Text)
    End Sub

    ''' <summary>
    ''' A line that wraps to over half a page still prints, on a page of its own. Past ten pages
    ''' the test stops the printing.
    ''' </summary>
    <Fact>
    Public Sub ALineTallerThanHalfAPagePrintsOnOnePage()
        Dim tprLong As New TextPrint With {.TextControlToPrint = New TextBox With {.Multiline = True, .Text = New String("x"c, 4000)}}
        Dim docPrint As Drawing.Printing.PrintDocument = CType(GetType(TextPrint).GetField("_PrintDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(tprLong), Drawing.Printing.PrintDocument)
        docPrint.PrintController = New Drawing.Printing.PreviewPrintController
        Dim intPages As Integer = 0
        AddHandler docPrint.PrintPage, Sub(sender, e)
                                           intPages += 1
                                           If intPages = 10 Then e.HasMorePages = False
                                       End Sub
        docPrint.Print()
        Assert.Equal(1, intPages)
    End Sub

    <Fact>
    Public Sub PhotometricsDataToolbar()
        Using sesRun As New Session
            sesRun.StartAndOk()
            CheckToolbar(sesRun.Photometrics, "txtData")
        End Using
    End Sub

    <Fact>
    Public Sub ConcentrationDataToolbar()
        Using sesRun As New Session
            sesRun.StartAndOk()
            CheckToolbar(sesRun.Concentration, "txtConData")
        End Using
    End Sub
End Class
