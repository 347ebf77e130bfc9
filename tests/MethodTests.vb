Imports System.IO
Imports System.Xml

''' <summary>
''' Method settings, method files and the notes printing.
''' </summary>
Public Class MethodTests

    ''' <summary>
    ''' Unlike the Concentration tests' helper, this does not trim. A method name ending in a tab
    ''' can therefore be compared exactly.
    ''' </summary>
    Private Shared Function Text(ByVal ctlTab As Control, ByVal strName As String) As String
        Return ctlTab.Controls.Find(strName, True)(0).Text
    End Function

    <Fact>
    Public Sub SettingsAreBroughtIntoRange()
        Using sesRun As New Session
            sesRun.StartAndOk()
            Dim ctlConc As Control = sesRun.Concentration
            Session.Find(Of TextBox)(ctlConc, "txtMethodName").Text = New String("n"c, 40)
            Session.Enter(ctlConc, "txtStandard", "-3")
            Session.Enter(ctlConc, "txtFactor", "12345")
            Session.Enter(ctlConc, "txtMethodID", "1234")
            ' Each field is limited when it is entered. The ID is capped at 999, the name is cut
            ' to 32 characters, a negative standard becomes 0.000, and the factor is capped at
            ' 9999.999.
            Assert.Equal({"999", New String("n"c, 32), "0.000", "9999.999"}, {Text(ctlConc, "txtMethodID"), Text(ctlConc, "txtMethodName"), Text(ctlConc, "txtStandard"), Text(ctlConc, "txtFactor")})
            Session.Enter(ctlConc, "txtMethodID", "abc")
            Session.Enter(ctlConc, "txtStandard", "1000")
            ' Text that is not a number gives an ID of 0. The standard is capped at 999.999, lower
            ' than the factor's cap.
            Assert.Equal({"0", "999.999"}, {Text(ctlConc, "txtMethodID"), Text(ctlConc, "txtStandard")})
        End Using
    End Sub

    <Fact>
    Public Sub SavedMethodOpensInAFreshProgramWithAllItsFields()
        Dim strFile As String = Path.Combine(Session.TempFolder(), "nitrate.xml")
        ' The name ends in a tab, as a pasted one can.
        Dim strFields() As String = {"12", "Nitrate test" & vbTab, "410", "2.500", "3.200", "mg/l", "0.01"}
        Dim strNames() As String = {"txtMethodID", "txtMethodName", "txtWavelength", "txtStandard", "txtFactor", "cmbUnits", "cmbResolution"}
        Using sesRun As New Session
            sesRun.StartAndOk()
            Dim ctlConc As Control = sesRun.Concentration
            For intField As Integer = 0 To strNames.Length - 1
                ' Every field, including the two combo boxes, is set through Text, so the open
                ' below can be compared field by field.
                ctlConc.Controls.Find(strNames(intField), True)(0).Text = strFields(intField)
            Next
            Dim rtbNotes As RichTextBox = Session.Reveal(Session.Find(Of RichTextBox)(ctlConc, "rtbNotes"))
            rtbNotes.Text = "Dilute 1 in 10. Keep cold."
            rtbNotes.Select(0, 6)
            ' Bolding only the first word lets the reopened notes show whether formatting is kept,
            ' not just the text.
            rtbNotes.SelectionFont = New Font(rtbNotes.Font, FontStyle.Bold)
            Session.ChooseFile(strFile)
            Dim colMessage As List(Of String) = Session.CloseMessageBox()
            Session.Click(ctlConc, "cmdSaveMethod")
            Assert.Equal({"File Saved OK" & vbCrLf}, colMessage)
        End Using
        Dim xmlSaved As New XmlDocument
        xmlSaved.Load(strFile)
        Assert.Equal("concentration_method", xmlSaved.DocumentElement.Name)
        ' The root holds 8 elements. These are the seven settings seen in the incomplete file
        ' below (method_id, method_name, wavelength, standard, factor, notes, resolution) plus the
        ' units that file lacks.
        Assert.Equal(8, xmlSaved.DocumentElement.ChildNodes.Count)

        Using sesRun As New Session
            sesRun.StartAndOk()
            Dim ctlConc As Control = sesRun.Concentration
            Session.ChooseFile(strFile)
            Session.Click(ctlConc, "cmdOpenMethod")
            ' This runs in a second, fresh session, so every value here comes from the file. The
            ' tab at the end of the name comes back unchanged.
            Assert.Equal(strFields, strNames.Select(Function(strName) Text(ctlConc, strName)))
            Dim rtbNotes As RichTextBox = Session.Find(Of RichTextBox)(ctlConc, "rtbNotes")
            ' TrimEnd lets trailing whitespace through that the notes may gain on the way through
            ' the file.
            Assert.Equal("Dilute 1 in 10. Keep cold.", rtbNotes.Text.TrimEnd())
            rtbNotes.Select(0, 6)
            Assert.True(rtbNotes.SelectionFont.Bold)
            rtbNotes.Select(7, 3)
            Assert.False(rtbNotes.SelectionFont.Bold)
            ' An opened method's settings have not yet been sent to the instrument, so Update is
            ' red.
            Assert.Equal(Color.Red, Session.Find(Of Button)(ctlConc, "cmdUpdateInstrument").ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub OpenRefusesAnotherModesFileAndAnIncompleteOne()
        Dim strFolder As String = Session.TempFolder()
        Dim strWrongMode As String = Path.Combine(strFolder, "photometrics.xml")
        File.WriteAllText(strWrongMode, "<photometrics_method><wavelength>500</wavelength></photometrics_method>")
        Dim strIncomplete As String = Path.Combine(strFolder, "incomplete.xml")
        File.WriteAllText(strIncomplete, "<concentration_method><method_id>7</method_id><method_name>A</method_name><wavelength>500</wavelength>" &
                          "<standard>1</standard><factor>2</factor><notes>{\rtf1 x}</notes><resolution>0.1</resolution></concentration_method>")
        Using sesRun As New Session
            sesRun.StartAndOk()
            Dim colMessages As New List(Of String)
            For Each strFile As String In {strWrongMode, strIncomplete}
                Session.ChooseFile(strFile)
                Dim colMessage As List(Of String) = Session.CloseMessageBox()
                Session.Click(sesRun.Concentration, "cmdOpenMethod")
                colMessages.AddRange(colMessage)
            Next
            ' The wrong-mode text and the reason follow each other with no space between them. The
            ' incomplete file only lacks a units element, and the message names it.
            Assert.Equal({"Method file is for the wrong modeXML file does not contain a valid concentration method" & vbCrLf,
                          "Method has incomplete XML Could not find units in XML file" & vbCrLf}, colMessages)
        End Using
    End Sub

    <Fact>
    Public Sub NotesPrintPageByPage()
        Using sesRun As New Session
            sesRun.StartAndOk()
            Dim rtbNotes As RichTextBox = Session.Find(Of RichTextBox)(sesRun.Concentration, "rtbNotes")
            ' The 120 lines are joined with LF alone, which is enough to lay them out as separate
            ' lines on the page.
            rtbNotes.Text = String.Join(vbLf, Enumerable.Range(1, 120).Select(Function(intLine) "Note line " & intLine))
            Dim subClick As Func(Of Integer, Action) = Function(intButton) Sub() Session.ClickToolBar(sesRun.Concentration, "tlbNotes", intButton)
            Dim intPages As Integer = Session.PreviewPages(subClick(0))
            ' The page count depends on the font and the page size, so only a range is checked.
            ' Printing must then give the same count as the preview.
            Assert.InRange(intPages, 2, 4)
            Assert.Equal(intPages, Session.PrintedPages(subClick(1)))
        End Using
    End Sub
End Class
