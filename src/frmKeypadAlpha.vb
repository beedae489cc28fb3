''' <summary>
''' Touch keypad for text fields: letters, digits, space, shift, backspace and clear. Value is the
''' text edited; OK closes with DialogResult.OK, Cancel with DialogResult.Cancel.
''' </summary>
Public Class frmKeypadAlpha
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtValue As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button
    ''' <summary>
    ''' Holds only the letter keys, so Shift can flip their case without touching the digits or the
    ''' command keys.
    ''' </summary>
    Private ReadOnly m_lstLetterKeys As New List(Of Button)

    Public Sub New()
        Dim strRows() As String = {"1234567890", "QWERTYUIOP", "ASDFGHJKL", "ZXCVBNM"}
        Me.Text = "Keypad"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(690, 420)
        txtValue.Font = New Font("Microsoft Sans Serif", 20)
        txtValue.SetBounds(10, 10, 640, 40)
        Me.Controls.Add(txtValue)
        For intRow As Integer = 0 To strRows.Length - 1
            For intCol As Integer = 0 To strRows(intRow).Length - 1
                ' Each row starts 30 pixels further right and keys sit 64 apart, so Q (row 1,
                ' column 0) lands at left 40, top 124, and M (row 3, column 6) at left 484, top
                ' 252.
                Dim btn As Button = AddKey(strRows(intRow)(intCol), 10 + intRow * 30 + intCol * 64, 60 + intRow * 64, 60)
                If Char.IsLetter(strRows(intRow)(intCol)) Then m_lstLetterKeys.Add(btn)
            Next
        Next
        ' The command keys sit at top 316, just below the last letter row, whose 60-pixel keys end
        ' at 312.
        AddKey("Shift", 10, 316, 124)
        AddKey("Space", 138, 316, 252)
        AddKey("Back", 394, 316, 124)
        AddKey("Clear", 522, 316, 124)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(394, 364, 124, 50)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(522, 364, 124, 50)
        Me.Controls.AddRange(New Control() {btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Public Property Value As String
        Get
            Return txtValue.Text
        End Get
        Set(ByVal value As String)
            txtValue.Text = value
        End Set
    End Property

    Private Function AddKey(ByVal strKey As String, ByVal intLeft As Integer, ByVal intTop As Integer, ByVal intWidth As Integer) As Button
        Dim btn As New Button
        btn.Text = strKey
        btn.Font = New Font("Microsoft Sans Serif", 14)
        btn.SetBounds(intLeft, intTop, intWidth, 60)
        ' Every key, letter or command, shares Key_Click, which tells the keys apart only by their
        ' caption.
        AddHandler btn.Click, AddressOf Key_Click
        Me.Controls.Add(btn)
        Return btn
    End Function

    Private Sub Key_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The caption is both the label and what gets typed, so after Shift a letter key types its
        ' lowercase form.
        Select Case CType(sender, Button).Text
            Case "Shift"
                For Each btn As Button In m_lstLetterKeys
                    ' Each letter key toggles on its own, so Q becomes q and q becomes Q.
                    btn.Text = If(btn.Text = btn.Text.ToUpper, btn.Text.ToLower, btn.Text.ToUpper)
                Next
            Case "Space"
                ' Space is handled here rather than in ApplyKey, because ApplyKey would type the
                ' caption "Space" as a word.
                txtValue.Text &= " "
            Case Else
                ApplyKey(txtValue, CType(sender, Button).Text)
        End Select
    End Sub

    ''' <summary>
    ''' A key of an on-screen keypad: Back drops the last character, Clear empties the box, any
    ''' other key is typed.
    ''' </summary>
    Friend Shared Sub ApplyKey(ByVal txt As TextBox, ByVal strKey As String)
        Select Case strKey
            Case "Back"
                ' The guard makes Back on an empty box do nothing instead of calling Substring
                ' with a length of -1.
                If txt.Text.Length > 0 Then txt.Text = txt.Text.Substring(0, txt.Text.Length - 1)
            Case "Clear"
                txt.Text = ""
            Case Else
                ' Keys always go at the end of the text, whatever the caret position or selection.
                txt.Text &= strKey
        End Select
    End Sub

End Class
