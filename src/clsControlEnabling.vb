''' <summary>
''' Keeps a growing list of form controls, each flagged as usable offline and/or usable while
''' locked, and sets their Enabled state together. Controls are registered once through AddControl,
''' which also turns combo boxes into drop-down lists. EnableControls then enables every control
''' when online and unlocked, only the lock-allowed ones when online and locked, and only the
''' offline-allowed ones when offline. DisableControls switches every registered control off.
''' </summary>
Public Class clsControlEnabling

    Public Structure ctlControl
        Dim ctlItem As System.Windows.Forms.Control
        Dim booAvailableOffline As Boolean
        Dim booAvailableLocked As Boolean
    End Structure
    Private ctrlsControls() As ctlControl
    Private intArrayCount As Integer

    Public Sub New()
        intArrayCount = 0
        ' The array starts with one empty slot, but intArrayCount stays zero, so loops skip it
        ' until a control is added.
        ReDim ctrlsControls(intArrayCount)
    End Sub

    Public Sub AddControl(ByRef ctlControl As System.Windows.Forms.Control, ByVal booAvailOffline As Boolean, ByVal booAvailLocked As Boolean)
        ' Raising the upper bound to intArrayCount adds exactly one slot, e.g. with two controls
        ' held, the third lands at index 2.
        ReDim Preserve ctrlsControls(intArrayCount)
        ctrlsControls(intArrayCount).ctlItem = ctlControl
        ctrlsControls(intArrayCount).booAvailableLocked = booAvailLocked
        ctrlsControls(intArrayCount).booAvailableOffline = booAvailOffline
        intArrayCount = intArrayCount + 1
        'If it is a combo box it needs to have the style changed (to drop list)
        If TypeOf (ctlControl) Is System.Windows.Forms.ComboBox Then
            With CType(ctlControl, System.Windows.Forms.ComboBox)
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' This forces the selected item in the combo.
                .SelectedItem = .Text
            End With
        End If
    End Sub

    Public Sub EnableControls(ByVal booOnline As Boolean, ByVal booLocked As Boolean)
        Dim intCount As Integer
        Dim booEnable As Boolean

        ' Offline, booLocked is ignored.
        For intCount = 0 To intArrayCount - 1
            If (booOnline = True) Then
                If (booLocked = True) Then
                    If (ctrlsControls(intCount).booAvailableLocked = True) Then
                        booEnable = True
                    Else
                        booEnable = False
                    End If
                Else
                    booEnable = True
                End If
            Else
                If (ctrlsControls(intCount).booAvailableOffline = True) Then
                    booEnable = True
                Else
                    booEnable = False
                End If
            End If
            ctrlsControls(intCount).ctlItem.Enabled = booEnable
        Next
    End Sub

    Public Sub DisableControls()
        Dim intCount As Integer
        For intCount = 0 To intArrayCount - 1
            ctrlsControls(intCount).ctlItem.Enabled = False
        Next
    End Sub
End Class
