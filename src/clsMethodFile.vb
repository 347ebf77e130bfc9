' Saves a set of form controls to an XML document and loads them back from one, using a root
' element named by the string passed to the constructor. Callers register each control under an
' element name with AddParameter. SaveMethodFile then writes one child element per control, and
' LoadMethodFile fills the same controls by matching element names. Rich text boxes are stored as
' RTF, other controls as Text, and failures are thrown as clsMessaging.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports JH.CommBase

Public Class clsMethodFile

    ''' <summary>
    ''' Registered controls, in the order they were added. The array stays unallocated until the
    ''' first AddParameter call, and save and load both need at least one entry because UBound fails
    ''' on an unallocated array.
    ''' </summary>
    Private stcParams() As strdXMLMethodParameter
    Private intSize As Integer

    Private strMethodTitle As String

    ''' <summary>
    ''' Grows the array by one slot per call and does not check for duplicates; with a repeated
    ''' name, saving writes both elements but loading fills only the first matching entry.
    ''' </summary>
    Public Function AddParameter(ByRef ctlControl As System.Windows.Forms.Control, ByVal strName As String)
        ReDim Preserve stcParams(intSize)
        stcParams(intSize).ctlControl = ctlControl
        stcParams(intSize).booReloaded = False
        stcParams(intSize).strXMLName = strName
        intSize = intSize + 1
    End Function

    Public Sub SaveMethodFile(ByVal strFileName)

        Dim xmlChildElement As Xml.XmlElement
        Dim intCnt As Integer
        Dim strTextBoxVal As String

        Try
            Dim SfdFileSavingDialogue As New SaveFileDialog
            Dim xmlDoc As New XmlDocument

            SfdFileSavingDialogue.Filter = "XML Method (*.xml)|*.xml"
            If strFileName <> "" Then
                ' This is only a suggested name; the file is saved under whatever name the dialog
                ' finally returns.
                SfdFileSavingDialogue.FileName = RemoveWhitespace(strFileName) & ".xml"
            End If

            SfdFileSavingDialogue.OverwritePrompt = True
            ' If the user cancels, nothing is written and no message is shown.
            If SfdFileSavingDialogue.ShowDialog = DialogResult.OK Then
                'Write the document heading
                xmlDoc.LoadXml("<" & strMethodTitle & "></" & strMethodTitle & ">")

                'This defines the root node, to which all other nodes are added
                Dim xmlRootNode As Xml.XmlElement = xmlDoc.DocumentElement
                For intCnt = 0 To UBound(stcParams)
                    xmlChildElement = xmlDoc.CreateElement((stcParams(intCnt).strXMLName))
                    If TypeOf stcParams(intCnt).ctlControl Is RichTextBox Then
                        ' The RTF is saved so that the Rtf setter can restore the formatting on
                        ' load.
                        strTextBoxVal = CType(stcParams(intCnt).ctlControl, RichTextBox).Rtf
                    Else
                        strTextBoxVal = stcParams(intCnt).ctlControl.Text
                    End If
                    xmlChildElement.AppendChild(xmlDoc.CreateTextNode((strTextBoxVal)))

                    'Append this node to the root node.
                    xmlRootNode.AppendChild(xmlChildElement)
                Next intCnt

                Try
                    xmlDoc.Save(SfdFileSavingDialogue.FileName)
                Catch exError As Exception
                    ' Any save failure is rethrown as clsMessaging with the original message, and
                    ' the success box below is then skipped.
                    Throw New clsMessaging(enudExceptionTypes.eException, exError.Message)
                End Try
                Dim amsSaved As New AppMessage("File Saved OK")
            End If
        Catch eCM As clsMessaging
            Throw eCM
        End Try
    End Sub

    Public Function LoadMethodFile(ByRef rtbNotes As System.Windows.Forms.RichTextBox) As Boolean

        Dim XMLMethodNode As Xml.XmlElement
        Dim xmlDoc As New XmlDocument
        Dim I As Integer
        Dim booReturnValue As Boolean
        Dim ofdOpenMethodDialog As New OpenFileDialog

        booReturnValue = False

        ofdOpenMethodDialog.Filter = "XML Method (*.xml)|*.xml"
        ofdOpenMethodDialog.CheckFileExists = True

        If ofdOpenMethodDialog.ShowDialog = DialogResult.OK Then
            Try
                xmlDoc.Load(ofdOpenMethodDialog.FileName)
            Catch exError As Exception
                Throw New clsMessaging(enudExceptionTypes.eException, exError.Message)
            End Try


            ' Check that this is a method file
            Dim XMLDocNode As XmlElement = xmlDoc.DocumentElement
            ' A file whose root name differs from the title is rejected before any control is
            ' changed.
            If XMLDocNode.Name = strMethodTitle Then

                'File is valid, load the data
                For I = 0 To UBound(stcParams)
                    ' The flags are cleared first so that the completeness check below reflects
                    ' this file only.
                    stcParams(I).booReloaded = False
                Next I

                XMLMethodNode = CType(XMLDocNode.FirstChild, XmlElement)
                Do While Not IsNothing(XMLMethodNode)
                    'Find the corresponding control
                    For I = 0 To UBound(stcParams)
                        If stcParams(I).strXMLName = XMLMethodNode.Name Then
                            If TypeOf stcParams(I).ctlControl Is RichTextBox Then
                                CType(stcParams(I).ctlControl, RichTextBox).Rtf = XMLMethodNode.FirstChild.Value
                            Else
                                If IsNothing(XMLMethodNode.FirstChild) Then
                                    stcParams(I).ctlControl.Text = ""
                                Else
                                    stcParams(I).ctlControl.Text = XMLMethodNode.FirstChild.Value
                                End If
                            End If
                            stcParams(I).booReloaded = True
                            ' Setting the loop variable to its bound makes Next end the search
                            ' after the first match; elements with no registered name are skipped.
                            I = UBound(stcParams)
                            booReturnValue = True
                        End If
                    Next I
                    XMLMethodNode = CType(XMLMethodNode.NextSibling, XmlElement)
                Loop

                'Make sure that all parameters were found
                For I = 0 To UBound(stcParams)
                    If stcParams(I).booReloaded = False Then
                        ' Controls matched earlier have already been overwritten when this throws,
                        ' so the form can be left partly loaded.
                        Throw New clsMessaging(enudExceptionTypes.eMethodHasIncompleteXML, "Could not find " & stcParams(I).strXMLName & " in XML file")
                    End If
                Next I

            Else
                Throw New clsMessaging(enudExceptionTypes.eMethodIsForWrongMode, "XML file does not contain a valid concentration method")
            End If
        End If

        ' Because every entry must match, False in practice means the dialog was cancelled.
        LoadMethodFile = booReturnValue

    End Function


    ''' <summary>
    ''' This name is the root element written on save and required on load, so it must be a valid
    ''' XML element name.
    ''' </summary>
    Public Sub New(ByVal strName As String)
        intSize = 0
        strMethodTitle = strName
    End Sub
End Class
