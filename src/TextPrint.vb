Option Strict On
Option Explicit On
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Counters keep their values between PrintPage calls. BeginPrint resets them, so preview and print
''' both start at page 1. TextControlToPrint must be set before PrintMe.
''' </summary>
Public Class TextPrint
    Private WithEvents PrintDocument As Drawing.Printing.PrintDocument = New PrintDocument()

    Public count As Integer
    Public bigcount As Integer
    Public pagenum As Integer
    Public TextControlToPrint As TextBox

    Private strPageTitle As String ' To hold the current page's title.

    Private printdialog As New System.Windows.Forms.PrintDialog
    Private printpreview As New System.Windows.Forms.PrintPreviewDialog

    Private Sub PrintDocument_PrintPage( _
      ByVal sender As Object, _
      ByVal e As System.Drawing.Printing.PrintPageEventArgs _
    ) Handles PrintDocument.PrintPage

        'Print the file contents as text, taking into account the borders on the page.

        Dim font As System.Drawing.Font
        Dim strTemp As String
        Dim sngFooterHeight As Single
        Dim intLeft As Integer
        Dim strLine As String
        Dim sngLineHeight As Single
        Dim sngTemp As Single
        Dim sngTop As Single = e.MarginBounds.Top
        Dim booAllPrinted As Boolean
        Dim sngWidth As Single

        intLeft = e.MarginBounds.Left    'x coordinate of top left.
        strLine = Nothing
        font = New System.Drawing.Font("Courier New", 12)

        booAllPrinted = False

        'Calculate the line height in pixels for the selected font.
        sngLineHeight = font.GetHeight(e.Graphics)

        'Print the big text.
        While Not booAllPrinted And bigcount < TextControlToPrint.Lines.Length

            'Read the next line.
            strLine = TextControlToPrint.Lines(bigcount)

            'Calculate the number of printing lines that the input line will require.
            sngWidth = e.Graphics.MeasureString(strLine, font).Width
            ' Lines are drawn into an 800-wide rectangle, so the measured width divided by 800,
            ' rounded up, gives the wrapped line count. Example: a width of 1700 needs 3 line
            ' heights.
            sngTemp = CType(System.Math.Ceiling((sngWidth / 800)) * sngLineHeight, Single) 'How many lines?

            ' A line is placed only if twice its height fits above the bottom margin, or if it
            ' starts the page, so that a line too tall for that still prints. Otherwise the page
            ' ends, and bigcount is not advanced, so the same line starts the next page.
            If sngTop + 2 * sngTemp < e.MarginBounds.Bottom OrElse sngTop = e.MarginBounds.Top Then
                'Print the line.
                e.Graphics.DrawString(strLine, font, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(intLeft, sngTop, 800, sngTemp), New StringFormat)
                sngTop = sngTop + sngTemp
                count = count + 1
                bigcount = bigcount + 1
            Else
                booAllPrinted = True
            End If
        End While


        'Increment the page number
        pagenum = pagenum + 1

        'Print the footer, i.e. Page <pagenumber> <Title>
        font.Dispose()
        font = New System.Drawing.Font("Arial", 10)
        strTemp = "Page " & CStr(pagenum) & " " & strPageTitle
        'Calculate the number of printing lines that the input line will require.
        sngWidth = e.Graphics.MeasureString(strTemp, font).Width
        ' Footer height uses the Courier body line height, not the Arial footer font.
        sngFooterHeight = CType(System.Math.Ceiling((sngWidth / 800)) * sngLineHeight, Single) 'How many lines?
        e.Graphics.DrawString(strTemp, font, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(intLeft, e.MarginBounds.Bottom - sngFooterHeight, 800, sngFooterHeight), New StringFormat)
        strTemp = CStr(Now)
        sngWidth = e.Graphics.MeasureString(strTemp, font).Width
        sngFooterHeight = CType(System.Math.Ceiling((sngWidth / 800)) * sngLineHeight, Single) 'Or should I just allow one line?
        ' The rectangle starts one measured width left of the right margin, so the date and time
        ' are right-aligned.
        e.Graphics.DrawString(strTemp, font, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(e.MarginBounds.Right - sngWidth, e.MarginBounds.Bottom - sngFooterHeight, sngWidth, sngFooterHeight), New StringFormat)
        font.Dispose()

        ' True only when the loop stopped for lack of room.
        e.HasMorePages = booAllPrinted

    End Sub


    ''' <summary>
    ''' Margins are in hundredths of an inch. On InvalidPrinterException only the print dialog is
    ''' shown and nothing is printed. Other exceptions are rethrown.
    ''' </summary>
    Public Sub PrintMe(ByVal strTitle As String, ByVal booPreview As Boolean)

        Try
            strPageTitle = strTitle
            PrintDocument.DefaultPageSettings.Margins.Top = 50
            PrintDocument.DefaultPageSettings.Margins.Bottom = 50
            PrintDocument.DefaultPageSettings.Margins.Left = 50
            PrintDocument.DefaultPageSettings.Margins.Right = 50
            If booPreview Then
                printpreview.Document = PrintDocument
                printpreview.ShowDialog()
            Else
                printdialog.Document = PrintDocument
                If printdialog.ShowDialog = DialogResult.OK Then _
                  PrintDocument.Print()
            End If
        Catch ex As Exception
            If TypeOf ex Is Printing.InvalidPrinterException Then
                printdialog.Document = PrintDocument
                printdialog.ShowDialog()
            Else
                Throw ex
            End If
        End Try

    End Sub

    Private Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument.BeginPrint

        pagenum = 0
        count = 0
        bigcount = 0

    End Sub
End Class
