Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One run of the program as its Sub Main starts it, driven as a user drives it: forms are found
''' among the open forms, buttons clicked, and modal boxes answered from a timer.
''' </summary>
Public Class Session
    Implements IDisposable

    Public Main As MainForm
    Private ReadOnly colStandIns As New List(Of StandIn)
    Private ReadOnly tmrWatchdog As New Timer With {.Interval = 500}
    Private ReadOnly dicShownSince As New Dictionary(Of Form, Date)
    Private ReadOnly colUnanswered As New List(Of String)

    Public Sub New()
        AddHandler tmrWatchdog.Tick, AddressOf CloseUnansweredDialogs
        tmrWatchdog.Start()
    End Sub

    ''' <summary>
    ''' A modal dialog that no answer takes would hang the run: after five seconds it is closed,
    ''' and the test fails when the session ends.
    ''' </summary>
    Private Sub CloseUnansweredDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(frmOpen) frmOpen.Visible AndAlso frmOpen.Modal).ToList()
            If Not dicShownSince.ContainsKey(frm) Then dicShownSince(frm) = Now
            If Now - dicShownSince(frm) > TimeSpan.FromSeconds(5) Then
                colUnanswered.Add(frm.Text & ": " & MessageText(frm))
                frm.Close()
            End If
        Next
    End Sub

    Shared Sub New()
        ' A fault in an event handler fails the test instead of opening Mono's error dialog.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
    End Sub

    ''' <summary>
    ''' Starts the instrument stand-in as the given model and points the COM port at it.
    ''' </summary>
    Public Function Instrument(ByVal strModel As String, Optional ByVal strCom As String = "COM1") As StandIn
        Dim sinNew As New StandIn(strModel, strCom)
        colStandIns.Add(sinNew)
        Return sinNew
    End Function

    ''' <summary>
    ''' Creates MainForm and shows it, as Application.Run does; answer handles the splash once its
    ''' scan has finished.
    ''' </summary>
    Public Function Start(ByVal answer As Action(Of DetectPortSplashForm)) As MainForm
        Main = New MainForm
        WhenShown(Function(frm) TypeOf frm Is DetectPortSplashForm AndAlso Find(Of Button)(frm, "cmdOK").Enabled,
                  Sub(frm) answer(CType(frm, DetectPortSplashForm)))
        Main.Show()
        Return Main
    End Function

    ''' <summary>
    ''' Starts and clicks the splash's first button: Ok when an instrument is found, else Offline.
    ''' </summary>
    Public Function StartAndOk() As MainForm
        Return Start(Sub(frm) Click(frm, "cmdOK"))
    End Function

    Public Function Photometrics() As clsPhotometricsControlClass
        Return Find(Of clsPhotometricsControlClass)(Main, "clsPhotometricsControlClass")
    End Function

    Public Function Concentration() As ConcentrationControlClass
        Return Find(Of ConcentrationControlClass)(Main, "ConcentrationControlClass")
    End Function

    ''' <summary>
    ''' Closes the instrument's port, as a port that fails does. When a message box shows, the port
    ''' is opened again and the message boxes then open are closed; their texts are returned.
    ''' </summary>
    Public Function FailThePort() As List(Of String)
        Dim colText As New List(Of String)
        Dim sclPort As SerialComms = Photometrics().cliInstrument.CommsChannel
        WhenShown(Function(frm) frm.GetType().Name = "MessageBoxForm",
                  Sub()
                      sclPort.OpenPort(sclPort.proPort, 1200, 7, JH.CommBase.CommBase.Parity.odd, JH.CommBase.CommBase.StopBits.one)
                      For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(frmOpen) frmOpen.GetType().Name = "MessageBoxForm").ToList()
                          colText.Add(MessageText(frm))
                          frm.Close()
                      Next
                  End Sub)
        sclPort.Close()
        Return colText
    End Function

    Public Function StatusText(ByVal intPanel As Integer) As String
        Return Find(Of StatusBar)(Main, "stbMainStatus").Panels(intPanel).Text
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrWatchdog.Dispose()
        If Main IsNot Nothing Then Main.Dispose()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Dispose()
        Next
        For Each sinStandIn As StandIn In colStandIns
            sinStandIn.Dispose()
        Next
        For intPort As Integer = 1 To 4
            Environment.SetEnvironmentVariable("COM" & intPort, Nothing)
        Next
        If colUnanswered.Any() Then Throw New Xunit.Sdk.XunitException("Unexpected dialogs: " & String.Join(" | ", colUnanswered))
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal ctlRoot As Control, ByVal strName As String) As T
        Return CType(ctlRoot.Controls.Find(strName, True)(0), T)
    End Function

    Public Shared Function Controls(Of T As Control)(ByVal ctlRoot As Control) As IEnumerable(Of T)
        Dim colFound As New List(Of T)
        For Each ctlChild As Control In ctlRoot.Controls
            If TypeOf ctlChild Is T Then colFound.Add(CType(ctlChild, T))
            colFound.AddRange(Controls(Of T)(ctlChild))
        Next
        Return colFound
    End Function

    Public Shared Sub Click(ByVal ctlRoot As Control, ByVal strName As String)
        Reveal(Find(Of Button)(ctlRoot, strName)).PerformClick()
    End Sub

    ''' <summary>
    ''' Selects the tab pages that hold the control, as a user does before using it.
    ''' </summary>
    Public Shared Function Reveal(Of T As Control)(ByVal ctlShown As T) As T
        Dim ctlParent As Control = ctlShown
        Do While ctlParent IsNot Nothing
            If TypeOf ctlParent Is TabPage Then CType(ctlParent.Parent, TabControl).SelectedTab = CType(ctlParent, TabPage)
            ctlParent = ctlParent.Parent
        Loop
        Return ctlShown
    End Function

    ''' <summary>
    ''' Clicks a toolbar button as the mouse does, through the toolbar's ButtonClick.
    ''' </summary>
    Public Shared Sub ClickToolBar(ByVal ctlRoot As Control, ByVal strToolBar As String, ByVal intButton As Integer)
        Dim tlbBar As ToolBar = Reveal(Find(Of ToolBar)(ctlRoot, strToolBar))
        Dim mthClick As MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        mthClick.Invoke(tlbBar, {New ToolBarButtonClickEventArgs(tlbBar.Buttons(intButton))})
    End Sub

    ''' <summary>
    ''' Types into a text box and leaves it, so that its Validated handler runs.
    ''' </summary>
    Public Shared Sub Enter(ByVal ctlRoot As Control, ByVal strName As String, ByVal strText As String)
        Dim txtBox As Control = Reveal(ctlRoot.Controls.Find(strName, True)(0))
        txtBox.Text = strText
        Dim mthValidated As MethodInfo = GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance)
        mthValidated.Invoke(txtBox, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Pumps messages until the condition holds.
    ''' </summary>
    Public Shared Sub WaitFor(ByVal fncDone As Func(Of Boolean), ByVal strWhat As String, Optional ByVal dblSeconds As Double = 15)
        Dim datUntil As Date = Now.AddSeconds(dblSeconds)
        Do Until fncDone()
            If Now > datUntil Then Throw New Xunit.Sdk.XunitException("Timed out waiting for " & strWhat)
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Pumps messages for a while, so that the program's timers run.
    ''' </summary>
    Public Shared Sub Pump(ByVal dblSeconds As Double)
        Dim datUntil As Date = Now.AddSeconds(dblSeconds)
        WaitFor(Function() Now > datUntil, "time", dblSeconds + 1)
    End Sub

    ''' <summary>
    ''' From a timer, so that it works while another form is modal, hands the first open form that
    ''' matches to answer.
    ''' </summary>
    Public Shared Sub WhenShown(ByVal fncMatch As Func(Of Form, Boolean), ByVal subAnswer As Action(Of Form))
        Dim tmrLook As New Timer With {.Interval = 100}
        AddHandler tmrLook.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not frm.IsDisposed AndAlso frm.Visible AndAlso fncMatch(frm) Then
                        tmrLook.Dispose()
                        subAnswer(frm)
                        Exit For
                    End If
                Next
            End Sub
        tmrLook.Start()
    End Sub

    ''' <summary>
    ''' Closes the next message box. The returned list gets its text once it has been shown.
    ''' </summary>
    Public Shared Function CloseMessageBox() As List(Of String)
        Dim colText As New List(Of String)
        WhenShown(Function(frm) frm.GetType().Name = "MessageBoxForm",
                  Sub(frm)
                      colText.Add(MessageText(frm))
                      frm.Close()
                  End Sub)
        Return colText
    End Function

    ''' <summary>
    ''' The text of a message box: Mono's message box form keeps it in msgbox_text.
    ''' </summary>
    Public Shared Function MessageText(ByVal frm As Form) As String
        Dim fldText As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fldText Is Nothing, "", CStr(fldText.GetValue(frm)))
    End Function

    ''' <summary>
    ''' Answers the next file dialog with the path, or cancels it when the path is Nothing.
    ''' </summary>
    Public Shared Sub ChooseFile(ByVal strPath As String)
        WhenShown(Function(frm) frm.GetType().Name = "DialogForm" AndAlso Controls(Of ComboBox)(frm).Any(),
                  Sub(frm)
                      If strPath Is Nothing Then
                          Controls(Of Button)(frm).First(Function(btn) btn.Text = "Cancel").PerformClick()
                      Else
                          Controls(Of ComboBox)(frm).First(Function(cmb) cmb.DropDownStyle = ComboBoxStyle.DropDown).Text = strPath
                          Controls(Of Button)(frm).First(Function(btn) btn.Text = "Save" OrElse btn.Text = "Open").PerformClick()
                      End If
                  End Sub)
    End Sub

    ''' <summary>
    ''' Clicks, then counts the pages of the print preview that opens, laid out again through its
    ''' document, and closes it.
    ''' </summary>
    Public Shared Function PreviewPages(ByVal subClick As Action) As Integer
        Dim intPages As Integer = -1
        WhenShown(Function(frm) TypeOf frm Is PrintPreviewDialog,
                  Sub(frm)
                      Dim ppcPages As New Drawing.Printing.PreviewPrintController
                      Dim docShown As Drawing.Printing.PrintDocument = CType(frm, PrintPreviewDialog).Document
                      docShown.PrintController = ppcPages
                      docShown.Print()
                      intPages = ppcPages.GetPreviewPageInfo().Length
                      frm.Close()
                  End Sub)
        subClick()
        Return intPages
    End Function

    ''' <summary>
    ''' Clicks, answers the print dialog with OK and waits for the PDF that the printer stand-in
    ''' writes to ~/PDF. Returns its page count.
    ''' </summary>
    Public Shared Function PrintedPages(ByVal subClick As Action) As Integer
        Dim strPdfFolder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Directory.CreateDirectory(strPdfFolder)
        Dim colBefore As String() = Directory.GetFiles(strPdfFolder)
        WhenShown(Function(frm) frm.Text = "Print" AndAlso Controls(Of Button)(frm).Any(Function(btn) btn.Text = "OK"),
                  Sub(frm) Controls(Of Button)(frm).First(Function(btn) btn.Text = "OK").PerformClick())
        subClick()
        Dim strPdf As String = Nothing
        WaitFor(Function()
                    strPdf = Directory.GetFiles(strPdfFolder).Except(colBefore).FirstOrDefault()
                    Return strPdf IsNot Nothing
                End Function, "the printed PDF", 30)
        Dim strInfo As String = Nothing
        WaitFor(Function()
                    Dim prcInfo As Process = Process.Start(New ProcessStartInfo("pdfinfo", """" & strPdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    strInfo = prcInfo.StandardOutput.ReadToEnd()
                    prcInfo.WaitForExit()
                    Return strInfo.Contains("Pages:")
                End Function, "a whole PDF")
        Return CInt(strInfo.Split({vbLf}, StringSplitOptions.None).First(Function(strLine) strLine.StartsWith("Pages:")).Substring(6))
    End Function

    ''' <summary>
    ''' A fresh folder for the files that a test writes.
    ''' </summary>
    Public Shared Function TempFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function
End Class

''' <summary>
''' The instrument stand-in run as its own process, with what it echoes collected.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Private Shared intNextPort As Integer = 7100 + New Random().Next(800)
    Private ReadOnly strModel As String
    Private ReadOnly intPort As Integer
    Private prcStandIn As Process
    Private ReadOnly colLines As New List(Of String)

    Public Sub New(ByVal strModelNumber As String, ByVal strCom As String)
        strModel = strModelNumber
        intPort = Threading.Interlocked.Increment(intNextPort)
        Environment.SetEnvironmentVariable(strCom, "127.0.0.1:" & intPort)
        Start()
    End Sub

    Public Sub Start()
        Dim strExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Instrument.exe")
        Dim psiStart As New ProcessStartInfo("mono", """" & strExe & """ " & strModel & " " & intPort) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        prcStandIn = Process.Start(psiStart)
        AddHandler prcStandIn.OutputDataReceived,
            Sub(sender, e)
                If e.Data IsNot Nothing Then
                    SyncLock colLines
                        colLines.Add(e.Data)
                    End SyncLock
                End If
            End Sub
        prcStandIn.BeginOutputReadLine()
        Session.WaitFor(Function() Lines().Any(Function(strLine) strLine.Contains("listening")), "the stand-in to listen")
    End Sub

    Public Sub [Stop]()
        prcStandIn.Kill()
        prcStandIn.WaitForExit()
    End Sub

    ''' <summary>
    ''' Puts a sample of the given absorbance in the cell.
    ''' </summary>
    Public Sub Sample(ByVal strAbsorbance As String)
        Dim intBefore As Integer = Lines().Count
        prcStandIn.StandardInput.WriteLine(strAbsorbance)
        Session.WaitFor(Function() Lines().Skip(intBefore).Any(Function(strLine) strLine.StartsWith("sample")), "the sample")
    End Sub

    Public Function Lines() As List(Of String)
        SyncLock colLines
            Return New List(Of String)(colLines)
        End SyncLock
    End Function

    ''' <summary>
    ''' The commands received other than the reading queries A and T, which never stop.
    ''' </summary>
    Public Function Commands() As List(Of String)
        Return Lines().Where(Function(strLine) strLine.StartsWith("< ") AndAlso strLine <> "< A" AndAlso strLine <> "< T").
                       Select(Function(strLine) strLine.Substring(2)).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not prcStandIn.HasExited Then [Stop]()
    End Sub
End Class
