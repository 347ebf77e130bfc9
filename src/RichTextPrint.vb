' Prints or previews the contents of a RichTextBoxEx through one reused PrintDocument, adding a
' footer with page number, title and current time to each page. PrintMe stores the title, sets the
' margins and shows either the preview or the print dialog. The document then raises BeginPrint
' once, PrintPage once per page, and EndPrint once. m_nFirstCharOnPage carries the text position
' from one PrintPage call to the next. richTextBoxEx1 must be assigned before PrintMe is called.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing

Public Class RichTextPrint
    ''' <summary>
    ''' WithEvents binds the handlers below to this single PrintDocument; because it is reused on
    ''' every PrintMe call, BeginPrint has to reset the per-job state.
    ''' </summary>
    Private WithEvents printdocument1 As PrintDocument = New PrintDocument()
    ''' <summary>
    ''' Index of the first character still to print. Each page passes it to FormatRange and keeps
    ''' the returned index. BeginPrint resets it to 0, so a print that follows a preview also starts
    ''' at the top.
    ''' </summary>
    Private m_nFirstCharOnPage As Integer
    Public richTextBoxEx1 As RichTextBoxEx
    Public pagenum As Integer
    Private strPageTitle As String ' To hold the current page's title.

    Private printdialog As New System.Windows.Forms.PrintDialog
    Private printpreview As New System.Windows.Forms.PrintPreviewDialog

    Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles printdocument1.BeginPrint
        ' Start at the beginning of the text
        m_nFirstCharOnPage = 0
        ' pagenum is incremented before each footer is drawn, so the first page shows "Page 1".
        pagenum = 0

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printdocument1.PrintPage
        Dim sngFooterHeight As Single = 0
        Dim intLeft As Integer
        Dim font As System.Drawing.Font
        Dim strTemp As String
        Dim sngWidth As Single

        intLeft = e.MarginBounds.Left    'x coordinate of top left.

        ' To store the last character fitting on the page
        m_nFirstCharOnPage = richTextBoxEx1.FormatRange(False, e, m_nFirstCharOnPage, richTextBoxEx1.TextLength)


        'Increment the page number
        pagenum = pagenum + 1

        'Print the footer, i.e. Page <pagenumber> <Title>
        font = New System.Drawing.Font("Arial", 10)
        ' With the title "Log", the second page's footer reads "Page 2 Log".
        strTemp = "Page " & CStr(pagenum) & " " & strPageTitle
        'Calculate the number of printing lines that the input line will require.
        sngWidth = e.Graphics.MeasureString(strTemp, font).Width
        sngFooterHeight = CType(System.Math.Ceiling((sngWidth / 800)) * sngFooterHeight, Single) 'How many lines?
        ' The footer rectangle starts at the left margin, is 800 units wide, and has its bottom
        ' edge on the bottom margin.
        e.Graphics.DrawString(strTemp, font, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(intLeft, e.MarginBounds.Bottom - sngFooterHeight, 800, sngFooterHeight), New StringFormat)
        strTemp = CStr(Now)
        sngWidth = e.Graphics.MeasureString(strTemp, font).Width
        sngFooterHeight = CType(System.Math.Ceiling((sngWidth / 800)) * sngFooterHeight, Single) 'Or should I just allow one line?
        ' The time is right-aligned by starting it its own measured width to the left of the right
        ' margin; a 120-wide string with the right margin at 800 starts at x = 680.
        e.Graphics.DrawString(strTemp, font, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(e.MarginBounds.Right - sngWidth, e.MarginBounds.Bottom - sngFooterHeight, sngWidth, sngFooterHeight), New StringFormat)
        font.Dispose()

        ' Check for more pages
        If m_nFirstCharOnPage < richTextBoxEx1.TextLength Then
            ' While the returned index is below TextLength, PrintPage is raised again and
            ' continues from that index.
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles printdocument1.EndPrint
        ' Runs once after the last page, for a preview as well as a print.
        richTextBoxEx1.FormatRangeDone()
    End Sub

    Public Sub PrintMe(ByVal strTitle As String, ByVal booPreview As Boolean)

        Try
            strPageTitle = strTitle
            ' Margins are in hundredths of an inch, so 50 gives half-inch margins; these set the
            ' MarginBounds that PrintPage lays out against.
            printdocument1.DefaultPageSettings.Margins.Top = 50
            printdocument1.DefaultPageSettings.Margins.Bottom = 50
            printdocument1.DefaultPageSettings.Margins.Left = 50
            printdocument1.DefaultPageSettings.Margins.Right = 50
            If booPreview Then
                printpreview.Document = printdocument1
                printpreview.ShowDialog()
            Else
                printdialog.Document = printdocument1
                ' Printing happens only when the user confirms with OK; Cancel prints nothing.
                If printdialog.ShowDialog = DialogResult.OK Then _
                  printdocument1.Print()
            End If
        Catch ex As Exception
            ' For an invalid printer, the print dialog opens so the user can pick another, but
            ' nothing is printed afterwards. Any other exception is rethrown to the caller.
            If TypeOf ex Is Printing.InvalidPrinterException Then
                printdialog.Document = printdocument1
                printdialog.ShowDialog()
            Else
                Throw ex
            End If
        End Try

    End Sub

End Class
