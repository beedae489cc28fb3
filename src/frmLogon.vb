''' <summary>
''' Logon dialog that looks up the trimmed user name through clsusers, stores the first matching
''' user_id in gUserLogonID and shows the owner form again. Cancel instead sets gUserLogonID to -1
''' and closes the owner too. Tapping either text box opens frmKeypadAlpha to edit its text.
''' </summary>
Public Class frmLogon

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim strUser As String = txtUsername.Text.Trim()
        If String.IsNullOrEmpty(strUser) Then
            ShowMsgBox("User name is empty")
            txtUsername.Focus()
            Exit Sub
        End If
        Try

            ' This check uses the untrimmed text, unlike the lookup below, so a match with
            ' surrounding spaces is treated as an ordinary user name.
            If txtUsername.Text = "<CONFIG_ACCESS_CODE>" Then
                Dim frm As frmConfiguration
                frm = New frmConfiguration
                frm.ShowDialog()
                frm.Dispose()
                Exit Sub
            End If
            Dim dt As DataTable
            dt = New DataTable
            Dim sqlParam(0) As SqlClient.SqlParameter
            sqlParam(0) = New SqlClient.SqlParameter("@user_logon", strUser)
            ' An empty result table means the user is unknown; when several rows match, only the
            ' first is used.
            dt = clsusers.GetDataTable(sqlParam)
            If dt.Rows.Count > 0 Then
                gUserLogonID = CType(dt.Rows(0).Item("user_id"), Long)
                ' With no owner set, the form simply closes and nothing else is shown.
                If Not Me.Owner Is Nothing Then Me.Owner.Show()
                Me.Close()

            Else
                ShowMsgBox("Invalid details. Can not find user.")
                txtUsername.Focus()
                txtUsername.SelectAll()
                txtPassword.Text = ""
            End If

        Catch ex As Exception
            ' Lookup or user_id conversion errors only show their message, so the form stays open
            ' for another try.
            ShowMsgBox(ex.Message)

        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' -1 marks that no user logged on, for code that reads gUserLogonID.
        gUserLogonID = -1
        If Not Me.Owner Is Nothing Then Me.Owner.Close()
        Me.Close()
    End Sub

    Private Sub frmLogon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        OK.Focus()
        Me.Text = String.Format("{0}    Version - {1}", Application.ProductName, Application.ProductVersion)
        Me.lblMsg.Text = My.Application.Info.Copyright
    End Sub

    Private Sub btnConfiguration_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frm As frmConfiguration
        frm = New frmConfiguration
        frm.ShowDialog()
    End Sub

    Private Sub txtPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.Click
        Using frm = New frmKeypadAlpha()
            frm.Value = txtPassword.Text
            ' The text changes only when the keypad returns OK, and Using disposes the keypad
            ' either way.
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then txtPassword.Text = frm.Value
        End Using
    End Sub

    Private Sub txtUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUsername.Click
        Using frm = New frmKeypadAlpha()
            frm.Value = txtUsername.Text
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then txtUsername.Text = frm.Value
        End Using
    End Sub
End Class
