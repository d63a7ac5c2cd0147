' Dialog for entering a scheduled event, returning OK or Cancel through DialogResult so the caller
' of ShowDialog can read the entered values. Its option handlers switch dependent controls: the
' two run options enable the executable path box and its browse button, and the one-time option
' disables the repeat controls.
Namespace Shedule
Public Class AddEvent

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub _R_Run_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _R_Run.CheckedChanged
        With _R_Run
            _Exec.Enabled = .Checked
            Button1.Enabled = .Checked
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim x As New OpenFileDialog
        x.Title = "File to run when event's raised"
        x.Multiselect = False
        ' The path box changes only when the user confirms a file; cancelling keeps whatever path
        ' was there before.
        If x.ShowDialog = Windows.Forms.DialogResult.OK Then _Exec.Text = x.FileName
    End Sub

    Private Sub _R_OneTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _R_OneTime.CheckedChanged
        If Not _R_OneTime.Checked Then
            _EachEnd.Enabled = True
            _EachCombo.Enabled = True
        Else
            _EachEnd.Enabled = False
            _EachCombo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This and the _R_Run handler write the same two controls, so whichever handler runs last sets
    ''' their state.
    ''' </summary>
    Private Sub _R_Run_Popup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _R_Run_Popup.CheckedChanged
        With _R_Run_Popup
            _Exec.Enabled = .Checked
            Button1.Enabled = .Checked
        End With
    End Sub

End Class
End Namespace
