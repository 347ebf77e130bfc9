' A TabControl that ignores mouse clicks on disabled tab pages and draws its own tab captions,
' grey for disabled pages and bold for the focused tab. WndProc checks each left-button press
' against every tab rectangle before the base control handles it. The constructor installs a
' one-image list holding a blank 4x4 bitmap, and ControlAdded assigns that image to each page as
' it is added.
Option Explicit On
Option Strict On
Imports System.Windows.Forms
Imports System.Drawing

Public Class TabControlEx
    Inherits TabControl

    ''' <summary>
    ''' Windows message number for a left mouse button press.
    ''' </summary>
    Private Const WM_LBUTTONDOWN As Integer = &H201

    Private booAllTabsEnabled As Boolean = True

    Public Sub New()
        MyBase.New()

        Dim imgListTab As New ImageList
        With imgListTab
            .ImageSize = New Size(4, 4)
            Dim bmp As Bitmap = New Bitmap(.ImageSize.Width, .ImageSize.Height)
            .Images.Add(bmp)
            Me.ImageList = imgListTab
        End With

    End Sub
    'Tab Control
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = WM_LBUTTONDOWN Then
            ' LParam packs the client coordinates, x in the low 16 bits and y in the high 16 bits.
            ' Point(Integer) splits them the same way, so &H00140064 gives (100, 20).
            Dim pos As Point = New Point(m.LParam.ToInt32())
            For i As Integer = 0 To Me.TabPages.Count - 1
                Dim re As Rectangle = Me.GetTabRect(i)
                If re.Contains(pos) Then
                    If Not Me.TabPages(i).Enabled Then
                        ' Returning without calling the base WndProc swallows the click, so a
                        ' disabled page can't be selected with the mouse. Clicks on enabled tabs
                        ' or outside every tab pass through.
                        Exit Sub
                    End If
                    Exit For
                End If
            Next
        End If
        MyBase.WndProc(m)

    End Sub


    Private Sub TabControlEx_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem

        Dim sbrush As Brush
        Dim boundsRect As RectangleF
        Dim bkBrush As SolidBrush
        Dim fontBold As Font

        boundsRect = e.Bounds
        bkBrush = New System.Drawing.SolidBrush(TabPages(e.Index).BackColor)

        If TabPages(e.Index).Enabled Then
            sbrush = Brushes.Black
            ' Focus goes to the page only while nothing in the control holds it, so painting never
            ' takes it from the user's control.
            If Not ContainsFocus Then TabPages(e.Index).Focus()
        Else
            sbrush = Brushes.Gray
        End If

        Dim strFormat As StringFormat = New StringFormat()
        strFormat.Alignment = StringAlignment.Center
        strFormat.LineAlignment = StringAlignment.Center

        'Draw Focus
        If (e.State And DrawItemState.Focus) <> 0 Then
            ' Only the focused tab gets its background filled with the page's BackColor and a bold
            ' caption; other tabs draw plain text.
            e.Graphics.FillRectangle(bkBrush, e.Bounds)
            fontBold = New Font(e.Font, FontStyle.Bold)
            e.Graphics.DrawString(TabPages(e.Index).Text, fontBold, sbrush, boundsRect, strFormat)
            fontBold.Dispose()
        Else
            e.Graphics.DrawString(TabPages(e.Index).Text, e.Font, sbrush, boundsRect, strFormat)
        End If
        ' Only objects created in this handler are disposed; the shared Brushes.Black and
        ' Brushes.Gray are not.
        bkBrush.Dispose()
        strFormat.Dispose()


    End Sub


    Private Sub TabControlEx_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        ' The newly added page is taken to be the last one in TabPages, and it gets image 0, the
        ' blank bitmap.
        Me.TabPages(Me.TabPages.Count - 1).ImageIndex = 0
    End Sub


End Class
