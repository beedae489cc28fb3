''' <summary>
''' Touch keypad for numbers. OK puts the text of txtData in gKeyBoardResult, Cancel leaves it
''' empty. Closing clears gFrmNumericKeyBoard when it points at this dialog, so callers see the
''' quantity dialog as closed.
''' </summary>
Public Class frmNumericKeyBoard
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtData As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Me.Text = "Keyboard"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(280, 400)
        txtData.Font = New Font("Microsoft Sans Serif", 20)
        txtData.SetBounds(10, 10, 260, 40)
        Me.Controls.Add(txtData)
        ' The keys are read in groups of three as rows, so 7 8 9 is the top row and Clear 0 Back
        ' the bottom row.
        Dim strKeys() As String = {"7", "8", "9", "4", "5", "6", "1", "2", "3", "Clear", "0", "Back"}
        For intKey As Integer = 0 To strKeys.Length - 1
            Dim btn As New Button
            btn.Text = strKeys(intKey)
            btn.Font = New Font("Microsoft Sans Serif", 14)
            ' intKey Mod 3 picks the column and intKey \ 3 the row, so Back, at index 11, sits at
            ' column 2, row 3: left 186, top 264.
            btn.SetBounds(10 + (intKey Mod 3) * 88, 60 + (intKey \ 3) * 68, 84, 64)
            AddHandler btn.Click, AddressOf Key_Click
            Me.Controls.Add(btn)
        Next
        btnOK.Text = "OK"
        ' OK and Cancel have no DialogResult, so their handlers close the form; AcceptButton and
        ' CancelButton still send Enter and Esc to those handlers.
        btnOK.SetBounds(10, 336, 128, 56)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(142, 336, 128, 56)
        Me.Controls.AddRange(New Control() {btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub Key_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Digits, Clear and Back all go through ApplyKey, so they behave as they do on the text
        ' keypad.
        frmKeypadAlpha.ApplyKey(txtData, CType(sender, Button).Text)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        gKeyBoardResult = txtData.Text
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' This clears any earlier result; closing with the title bar runs neither handler and
        ' leaves gKeyBoardResult as it was.
        gKeyBoardResult = ""
        Me.Close()
    End Sub

    Private Sub frmNumericKeyBoard_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The identity check keeps a newer dialog stored in gFrmNumericKeyBoard from being cleared
        ' when an older one closes.
        If gFrmNumericKeyBoard Is Me Then gFrmNumericKeyBoard = Nothing
    End Sub

End Class
