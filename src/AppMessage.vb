' Shows the given text in a modal exclamation message box with a fixed caption as soon as it is
' constructed.
Imports VB = Microsoft.VisualBasic

Public Class AppMessage

    Public Sub New(ByVal strMsg As String)
        VB.MsgBox((strMsg & ControlChars.NewLine), MsgBoxStyle.Exclamation, "63-Zero Software")
    End Sub
End Class
