''' <summary>
''' Menu dialog that Main reopens for each game on OK; its setup button shows a setup dialog
''' modally, then disposes it.
''' </summary>
Public Class frmSplash

    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Dim sForm As frmSetup
        sForm = New frmSetup()
        sForm.ShowDialog()
        sForm.Dispose()

    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
