Partial Class clsCommonControl
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        '
        'clsCommonControl
        '
        Me.Name = "clsCommonControl"

    End Sub

End Class
