''' <summary>
''' Dialog that shows the saved Timeout setting; Set writes the typed text back and saves settings,
''' Cancel closes without saving.
''' </summary>
Public Class opdisp
    Private Sub opdisp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtTimout.Text = My.Settings.Timeout
    End Sub

    Private Sub cmdSet_Click(sender As Object, e As EventArgs) Handles cmdSet.Click
        My.Settings.Timeout = txtTimout.Text
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
