' Stand-in for the FlxMaskBox masked edit control, which can't be had here: it hands on to the
' framework's MaskedTextBox, whose Mask and Text are what the registration box uses.
Namespace FlxMaskBox
    Public Class FlexMaskEditBox
        Inherits System.Windows.Forms.MaskedTextBox
    End Class
End Namespace
