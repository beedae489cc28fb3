''' <summary>
''' Returns the user's choice through the shared gExtendTime: each button stores 12, 24 or 48, or 0
''' for Cancel, then closes. Closing the window any other way leaves the value the caller set
''' before.
''' </summary>
Public Class frmExtendTime

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    gExtendTime = 0
    Me.Close()
  End Sub

  Private Sub btn12Hours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn12Hours.Click
    gExtendTime = 12
    Me.Close()
  End Sub

  Private Sub btn24Hours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn24Hours.Click
    gExtendTime = 24
    Me.Close()
  End Sub

  Private Sub btn48Hours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn48Hours.Click
    gExtendTime = 48
    Me.Close()
  End Sub
End Class
