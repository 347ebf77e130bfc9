''' <summary>
''' Checks COM1 to COM4 for a 6300 or 6305 and keeps the model reported by the first port that
''' answers.
''' </summary>
Public Class DetectInstrument
    Private strType As String
    Private CommsChannel As New SerialComms

    Public ReadOnly Property InstrumentID() As String
        Get
            Return strType
        End Get
    End Property
    Public ReadOnly Property Port() As String
        Get
            Return CommsChannel.proPort
        End Get
    End Property
    Public Sub Close()
        CommsChannel.Close()
    End Sub

    Private Function AmIOnThisPort(ByVal strPort As String) As Boolean
        Dim booResult As Boolean
        Dim strReply As String
        Dim cmesError As clsMessaging

        ' The port is opened at 1200 baud, 7 data bits, odd parity and one stop bit, so any other
        ' setting gives no usable reply.
        Try
            '#### RESULT ####
            'Assume bad result
            booResult = False
            'Open port and try talking to the device
            If (CommsChannel.OpenPort(strPort, 1200, 7, JH.CommBase.CommBase.Parity.odd, JH.CommBase.CommBase.StopBits.one) = namSyrono.SerialComms.PortStatus.PortOpened) Then
                Try
                    'Issue the implied instrument protocol.
                    CommsChannel.IssueCommand("*", strReply)
                    booResult = True
                    ' The model is the first four characters of the reply, so a reply of "6305..."
                    ' gives "6305".
                    strType = Left(strReply, 4)
                Catch cmesError
                    'The 6300 times out on this port so return false
                    If cmesError.eExceptionType = enudExceptionTypes.eCommandTimedOut Then
                        booResult = False
                    End If
                End Try

                'Close the port
                CommsChannel.Close()
            End If
        Catch cmesError
            cmesError.Report()
        End Try

        ' Only a 6300 or 6305 counts as found, so any other reply gives False even though the port
        ' answered.
        If (strType <> con6300Instrument) And (strType <> con6305Instrument) Then
            booResult = False
            ' An unrecognised reply is not kept, so no instrument reads as None.
            strType = "None"
        End If

        'Return the condition
        Return booResult
    End Function

    Public Function DetectPort() As Boolean
        Dim intCount As Integer
        Dim booResult As Boolean
        'Report the type as None if I dont see
        'an instrument on any standard Communication port
        strType = "None"
        Try
            'Close the comms channel
            CommsChannel.Close()
            'Assume I do not have an instrument on a port
            booResult = False
            For intCount = 1 To 4
                'Check this port for comms
                If AmIOnThisPort("COM" + CStr(intCount) + ":") = True Then
                    booResult = True
                    ' Pushing the counter past 4 ends the loop, so the lowest matching port wins.
                    intCount = 10
                End If
            Next
        Catch cmesError As clsMessaging
            Throw cmesError
        End Try
        DetectPort = booResult
        CommsChannel.Close()
    End Function

End Class
