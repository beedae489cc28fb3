''' <summary>
''' Shows whatever text is in the shared gErrorMessage in a rich text box on load, and closes on OK.
''' </summary>
Public Class frmError
  Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    rtbErrormessage.Text = gErrorMessage
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Me.Close()
  End Sub
End Class
