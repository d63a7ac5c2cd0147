Namespace Shedule
''' <summary>
''' Shown while a shutdown started with /s counts down; the button aborts it.
''' </summary>
Public Class Abord

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With /a, shutdown.exe cancels the shutdown that is counting down.
        Process.Start("Shutdown", "/a")
        Close()
    End Sub

End Class
End Namespace
