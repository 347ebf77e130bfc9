' Stand-in for the RTBExVB rich text box, which can't be had here: a RichTextBox whose FormatRange
' lays the text out on a printed page in the box's font (formatting is not drawn).
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace RTBExVB
    Public Class RichTextBoxEx
        Inherits RichTextBox

        ''' <summary>
        ''' Measures how much of the text from intFirstChar to intLastChar fits in e.MarginBounds,
        ''' draws it there unless booMeasureOnly, and returns the first character left over.
        ''' </summary>
        Public Function FormatRange(ByVal booMeasureOnly As Boolean, ByVal e As PrintPageEventArgs, ByVal intFirstChar As Integer, ByVal intLastChar As Integer) As Integer
            Dim strRange As String = Text.Substring(intFirstChar, intLastChar - intFirstChar)
            Dim rctPage As RectangleF = e.MarginBounds
            Dim sfmLayout As New StringFormat(StringFormatFlags.LineLimit)
            Dim intCharsFitted, intLinesFilled As Integer
            e.Graphics.MeasureString(strRange, Font, rctPage.Size, sfmLayout, intCharsFitted, intLinesFilled)
            If Not booMeasureOnly Then
                e.Graphics.DrawString(strRange.Substring(0, intCharsFitted), Font, Brushes.Black, rctPage, sfmLayout)
            End If
            Return intFirstChar + intCharsFitted
        End Function

        ''' <summary>
        ''' Ends a run of FormatRange calls. Nothing is held between them here.
        ''' </summary>
        Public Sub FormatRangeDone()
        End Sub
    End Class
End Namespace
