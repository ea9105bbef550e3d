Option Strict Off
Option Explicit On 
Public Class MessageForm
    Inherits System.Windows.Forms.Form

    Private Sub OKbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim AMainForm As New MainForm
        Me.Opacity = 0.5
        System.Threading.Thread.Sleep(500)
        ' Opacity 0 hides the dialog while RunRemovals works; the dialog closes only after it
        ' returns.
        Me.Opacity = 0
        AMainForm.RunRemovals()
        Me.Close()
    End Sub
End Class
