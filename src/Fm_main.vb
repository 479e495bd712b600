Public Class Fm_main
    'Fm_start, the main form, stays hidden behind this window, so closing it ends the program.
    Private Sub Fm_main_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub
End Class
