Option Strict On

Module mdlSupport

    Public Const con6300Instrument As String = "6300"
    Public Const con6305Instrument As String = "6305"
    Public Const conSoftwareName As String = "63-Zero"
    Public Const conCompanyName As String = "Syrono"
    Public Const conMainCompanyName As String = "Welvelio Valnonix"
    Public Const conWebLink As String = "http://www.syrono.example/software"
    Public Const conVerIconFile As String = "63Zero.ico"
    Public Const conSplashFile As String = "SyronoSplash.bmp"
    Public Const conHelpFile As String = "63-Zero Help.chm"
    Public Const conGraphAspectRatio As Double = 1.778
    Public Const conCreatedBy As String = "Created by Syrono 63-Zero PC Software"
    ''' <summary>
    ''' Shared by every WriteToLogFile call so that lines written from different threads in this
    ''' process never interleave.
    ''' </summary>
    Private file_lock As New Object         'Used for locking the file

    ''' <summary>
    ''' Busy-waits while pumping messages, so event handlers, including repeated clicks, can run
    ''' during the delay. It returns after slightly more than dblSeconds, or after one pass if
    ''' dblSeconds is zero or negative.
    ''' </summary>
    Public Sub Delay(ByVal dblSeconds As Double)
        'Simple delay routine.
        Dim booWait As Boolean
        Dim datStart As Date

        booWait = True
        datStart = Now

        Dim tspTimeSpan As TimeSpan

        Do While booWait
            tspTimeSpan = Now.Subtract(datStart)
            If tspTimeSpan.TotalSeconds > dblSeconds Then booWait = False
            MyDoevents()
        Loop
    End Sub

    ''' <summary>
    ''' Appends the sum of the character codes, at least five digits wide. Example: "AB" gives
    ''' 65+66=131, so the result is "AB00131". Sums above 99999 add more digits. Empty input returns
    ''' "" with no checksum.
    ''' </summary>
    Public Function AddChecksumToString(ByVal strInString As String) As String

        Dim intI As Integer
        Dim intTotal As Integer = 0

        If strInString = "" Then
            AddChecksumToString = ""
            Exit Function
        End If
        For intI = 1 To Len(strInString)        'First calculate total of all the ASCII codes
            intTotal = intTotal + Asc(Mid$(strInString, intI, 1))
        Next intI
        AddChecksumToString = strInString & Format(intTotal, "00000") 'Convert total to 5 digit string
    End Function


    ''' <summary>
    ''' CInt throws on a non-numeric ID. "0#" pads to at least two digits, so ("7", "Pump") gives
    ''' "07Pump".
    ''' </summary>
    Public Function IDandNameToString(ByVal strID As String, ByVal strName As String) As String

        Return Format(CInt(strID), "0#") & strName

    End Function

    ''' <summary>
    ''' If the second character is not a digit, the ID is taken as one digit and a "0" is prepended,
    ''' so "7Pump" gives "07".
    ''' </summary>
    Public Function IDFromIDandName(ByVal strFullText As String) As String
        Dim strFirstCharacter As String

        strFirstCharacter = Mid$(strFullText, 2, 1)
        If Not (strFirstCharacter >= "0" And strFirstCharacter <= "9") Then
            strFullText = "0" & strFullText
        End If

        Return Microsoft.VisualBasic.Left$(strFullText, 2)
    End Function

    ''' <summary>
    ''' The ID is normalised the same way. The text is then padded to 10 characters and characters
    ''' 3-10 are returned, so the name is always 8 characters. Example: "07Pump" gives "Pump    ".
    ''' </summary>
    Public Function NameFromIDandName(ByVal strFullText As String) As String

        Dim strFirstCharacter As String

        strFirstCharacter = Mid$(strFullText, 2, 1)
        If Not (strFirstCharacter >= "0" And strFirstCharacter <= "9") Then
            strFullText = "0" & strFullText
        End If
        strFullText = Microsoft.VisualBasic.Left$(strFullText & "          ", 10)

        Return Microsoft.VisualBasic.Right$(strFullText, 8)

    End Function

    ''' <summary>
    ''' The 5 ms sleep keeps polling loops from spinning a core. DoEvents runs pending messages, so
    ''' callers can be re-entered.
    ''' </summary>
    Sub MyDoevents()
        System.Threading.Thread.Sleep(5)
        Application.DoEvents()
    End Sub

    Public Function StripNull(ByVal strInString As String) As String
        Dim intA As Integer

        intA = InStr(strInString, Chr(0)) 'Find first chr(0)
        Do Until intA = 0 'If none found then intA will be zero.

            'Delete chr(0)
            strInString = Microsoft.VisualBasic.Left$(strInString, intA - 1) & Microsoft.VisualBasic.Right$(strInString, Len(strInString) - intA)
            intA = InStr(strInString, Chr(0))
        Loop
        StripNull = strInString
    End Function

    ''' <summary>
    ''' Appends one line in UTF-16 (Encoding.Unicode), so readers must open the log with that
    ''' encoding. The lock is taken before the Try and released in Finally, so every exit path
    ''' releases it. A file name with no directory separator makes LastIndexOf return -1, and
    ''' Remove then throws.
    ''' </summary>
    Public Sub WriteToLogFile(ByVal strFileName As String, ByVal strText As String, ByVal booAddPath As Boolean)

        'Writes a line of text to a specified log file

        Dim fsFile As IO.FileStream
        Dim swFile As IO.StreamWriter
        Dim strFilePath As String

        System.Threading.Monitor.Enter(file_lock)              ' Lock the file while writing to it '

        If booAddPath Then
            strFileName = Application.StartupPath & "\" & strFileName
        End If

        Try
            'Check For path
            strFilePath = strFileName.Remove( _
                strFileName.LastIndexOf(IO.Path.DirectorySeparatorChar), _
                strFileName.Length - strFileName.LastIndexOf(IO.Path.DirectorySeparatorChar))

            If Not System.IO.Directory.Exists(strFilePath) Then
                ' This exception is caught by the Catch below and rethrown as eException carrying
                ' the same message.
                Throw New clsMessaging(enudExceptionTypes.eFileWriteError, "Directory does not exist")
            End If
            ' FileShare.Write lets another writer open the same file while this stream is open.
            fsFile = New IO.FileStream(strFileName, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.Write)
            swFile = New IO.StreamWriter(fsFile, System.Text.Encoding.Unicode)
            swFile.WriteLine(strText)
            swFile.Close()
        Catch exError As Exception
            Throw New clsMessaging(enudExceptionTypes.eException, exError.Message)
        Finally
            System.Threading.Monitor.Exit(file_lock)
        End Try

    End Sub

    Public Function RemoveWhitespace(ByVal strIn As String) As String
        'Reduce all whitespace in a string to a single space.

        Dim strOut As String
        Dim intIndex As Integer

        strOut = "" 'Assume a null string
        ' LTrim$ and RTrim$ remove only spaces, so a leading or trailing tab survives and becomes
        ' one space.
        strIn = LTrim$(RTrim$(strIn)) 'Remove leading and trailing whitespace.
        For intIndex = 1 To Len(strIn)
            If Mid$(strIn, intIndex, 1) = " " Or Mid$(strIn, intIndex, 1) = Chr(9) Then 'FOund space or tab
                strOut = strOut & " "
                ' The run may end the string: then intIndex goes one past it, where Mid$ gives "".
                Do While intIndex <= Len(strIn) And (Mid$(strIn, intIndex, 1) = " " Or Mid$(strIn, intIndex, 1) = Chr(9))
                    intIndex = intIndex + 1
                Loop
                ' Step back so that Next lands on that character.
                intIndex = intIndex - 1 'First non whitespace character found.
            Else
                strOut = strOut & Mid$(strIn, intIndex, 1)
            End If
        Next intIndex

        RemoveWhitespace = strOut
    End Function


    ''' <summary>
    ''' Returns True and sets strFilename only on OK; on cancel strFilename is left unchanged.
    ''' </summary>
    Public Function PromptForSaveFilename( _
      ByVal strFilter As String, _
      ByVal strTitle As String, _
      ByRef strFilename As String) As Boolean

        'Prompt the user for a filename with which to save something.

        Dim dlgSaveDialog As New SaveFileDialog
        Dim booOK As Boolean

        booOK = False
        dlgSaveDialog.Filter = strFilter
        dlgSaveDialog.Title = strTitle
        dlgSaveDialog.OverwritePrompt = True
        If dlgSaveDialog.ShowDialog() = DialogResult.OK Then
            strFilename = dlgSaveDialog.FileName
            booOK = True
        End If
        Return booOK
    End Function

    Public Function PromptForOpenFilename( _
      ByVal strFilter As String, _
      ByVal strTitle As String, _
      ByRef strFilename As String) As Boolean

        'Prompt the user for a filename from which to open something.

        Dim dlgOpenDialog As New OpenFileDialog
        Dim booOK As Boolean

        booOK = False
        dlgOpenDialog.Filter = strFilter
        dlgOpenDialog.Title = strTitle
        ' Only an existing file can be returned.
        dlgOpenDialog.CheckFileExists = True
        If dlgOpenDialog.ShowDialog() = DialogResult.OK Then
            strFilename = dlgOpenDialog.FileName
            booOK = True
        End If
        Return booOK

    End Function

    ''' <summary>
    ''' Right-justifies strInsertMe so it ends just before zero-based index intPos, then cuts the
    ''' result to intMaxLen. Example: ("AB", "12", 5, 6) gives "AB 12 ". An intPos smaller than
    ''' Len(strInsertMe) gives a negative index and throws.
    ''' </summary>
    Public Function RJInsertIntoString( _
      ByVal strSource As String, _
      ByVal strInsertMe As String, _
      ByVal intPos As Integer, _
      ByVal intMaxLen As Integer) As String

        strSource = strSource & Space(intMaxLen)
        strSource = strSource.Insert(intPos - Len(strInsertMe), strInsertMe)
        strSource = Microsoft.VisualBasic.Strings.Left$(strSource, intMaxLen)
        Return strSource
    End Function

    ''' <summary>
    ''' The result has intPadTo characters. Spaces go after the pad character when booIncludePadChar
    ''' is True; otherwise the spaces replace it. Example: (".", 8, "123.45", True) gives "123.
    ''' 45", and False gives "123   45". The source must contain strPadChar, or strArray(1) does not
    ''' exist. Anything after a second pad character is dropped. The literal caps padding at 67
    ''' spaces.
    ''' </summary>
    Public Function PadStringTo( _
      ByVal strPadChar As String, _
      ByVal intPadTo As Integer, _
      ByVal strSourceString As String, _
      ByVal booIncludePadChar As Boolean) As Object

        'Search the source string for the padstring character.
        'Pad out the DataChar part (all characters before the strPadChar up to
        'intPadTo characters with spaces. booIncludePadChar dictates whether the pad
        'string character in the DataChar part is to be added onto DataChar before padding
        '  ie DataChar = DataChar & PadString.
        'e.g  Strsource = "123" + "."; 'Integer with integer part = "123", decimal part = ".'
        '  and strpad = "5" 'i.e. pad to 5 characaters
        '  Returns "123  .".
        'No validation is carried out!

        Dim strArray() As String
        Dim intPadNumber As Integer

        If booIncludePadChar Then
            intPadNumber = intPadTo - Len(strSourceString)
        Else
            intPadNumber = intPadTo - Len(strSourceString) + 1
        End If
        strArray = Strings.Split(strSourceString, strPadChar)
        If booIncludePadChar Then strArray(0) = strArray(0) & strPadChar
        PadStringTo = strArray(0) & Microsoft.VisualBasic.Left$("                                                                   ", intPadNumber) & strArray(1)

    End Function

    Public Sub MakeMeNoticeable(ByVal cmdButton As System.Windows.Forms.Button, ByVal booNoticeable As Boolean)

        If booNoticeable Then
            cmdButton.ForeColor = Color.Red
        Else
            cmdButton.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Errors are reported here, not rethrown, so the caller gets no failure result.
    ''' FileMode.Create replaces an existing file.
    ''' </summary>
    Public Sub SaveTextBox(ByVal txtControl As System.Windows.Forms.TextBox, ByVal txtFileName As String)

        Dim fsRecord As System.IO.FileStream
        Dim strmRecord As System.IO.StreamWriter
        Dim strText As String
        Dim strFileNameDef As String

        'Save the contents of a textbox to disk."

        Try
            Dim dlgSaveDialog As New System.Windows.Forms.SaveFileDialog()
            With dlgSaveDialog
                .Title = "Save the contents of the textbox"
                .FileName = txtFileName
                .DefaultExt = ".txt"
                .Filter = "Text files (*.txt)|*.txt|All files(*.*)|*.*"
                .RestoreDirectory = True
            End With
            If dlgSaveDialog.ShowDialog() = DialogResult.OK Then
                'Open a new stream for writing.
                strText = txtControl.Text
                strFileNameDef = dlgSaveDialog.FileName
                fsRecord = New System.IO.FileStream(strFileNameDef, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Read)
                strmRecord = New System.IO.StreamWriter(fsRecord)

                'Write the File.
                strmRecord.WriteLine(strText)
                'Fiddle about to ensure the file is closed properly
                'and can be re-opened immediately.
                strmRecord.Close()
                fsRecord.Close()
                Dim amsSaved As New AppMessage("File saved.")
            Else
                Dim amsNotSaved As New AppMessage("File not saved.")
            End If
        Catch errError As Exception
            Dim clsErrorMessage As New clsMessaging(enudExceptionTypes.eException, errError.Message)
            clsErrorMessage.Report()
        End Try

    End Sub

    ''' <summary>
    ''' Val reads only the leading numeric part, and text with no number gives 0 before clamping.
    ''' Example: (1, 10, "0.0", "12abc") gives "10.0".
    ''' </summary>
    Public Function RangeCheck(ByVal dblMinValue As Double, ByVal dblMaxValue As Double, ByVal strFormat As String, ByVal strValue As String) As String

        'Truncate a number (in string format) to be within the allowed range

        Dim dblValue As Double

        dblValue = Val(strValue)
        If dblValue < dblMinValue Then dblValue = dblMinValue
        If dblValue > dblMaxValue Then dblValue = dblMaxValue
        RangeCheck = Format(dblValue, strFormat)
    End Function

    Public Function LengthCheck(ByVal strInput As String, ByVal intMaxLength As Integer) As String
        'Truncate a string so that it is no longer than a specified length

        LengthCheck = Microsoft.VisualBasic.Left$(strInput, intMaxLength)

    End Function

    Public Sub LoadHelpFile(ByRef hlpControl As System.Windows.Forms.HelpProvider)

        'Sets up the correct path for the HelpProvider Control
        hlpControl.HelpNamespace = Application.StartupPath & "\" & conHelpFile

    End Sub


End Module
