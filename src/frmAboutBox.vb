''' <summary>
''' Help > About: the product, version, copyright and description of the program, and OK.
''' </summary>
Public Class frmAboutBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As New Label
    Friend WithEvents btnOK As New Button

    Public Sub New()
        Me.Text = "About " & My.Application.Info.ProductName
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(420, 200)
        lblInfo.Text = String.Join(Environment.NewLine & Environment.NewLine, {My.Application.Info.ProductName, "Version " & My.Application.Info.Version.ToString(), My.Application.Info.Copyright, My.Application.Info.Description})
        lblInfo.SetBounds(12, 12, 396, 130)
        btnOK.Text = "OK"
        ' With DialogResult set, OK closes a dialog shown with ShowDialog without a Click handler,
        ' and AcceptButton makes Enter do the same.
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(308, 150, 100, 40)
        Me.Controls.AddRange(New Control() {lblInfo, btnOK})
        Me.AcceptButton = btnOK
    End Sub

End Class
