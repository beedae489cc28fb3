Imports System.Configuration

''' <summary>
''' Ui.Run's second argument answers any form opened during the action.
''' </summary>
Public Class LogonTests
    Inherits ProgramTest

    <Fact>
    Public Sub EmptyUserNameIsRefused()
        Using frm = New frmLogon().Opened()
            ' Whitespace-only input counts as empty, and the logon form must stay open.
            frm.txtUsername.Text = "  "
            Dim messages = Ui.Run(Sub() frm.OK.PerformClick())
            Assert.Equal({"User name is empty"}, messages)
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub KnownUserClosesLogonWithUserId()
        Db.Clear()
        Dim id = CLng(Db.Exec("asset", "INSERT INTO users (user_logon, user_name, record_status) VALUES ('tester', 'Test User', 1); SELECT @@IDENTITY"))
        ' The global is reset first, so the final assertion shows that logon itself stored the new
        ' user's id.
        gUserLogonID = 0
        Using frm = New frmLogon().Opened()
            ' Tapping the user name box opens frmKeypadAlpha. The handler types the name and
            ' confirms, and the keypad writes the value back into the box.
            Ui.Run(Sub() Ui.Tap(frm.txtUsername), Sub(f)
                                                       Dim keypad = CType(f, frmKeypadAlpha)
                                                       keypad.Value = "tester"
                                                       keypad.btnOK.PerformClick()
                                                   End Sub)
            Assert.Equal("tester", frm.txtUsername.Text)
            ' A successful logon shows no message and hides the form.
            Assert.Empty(Ui.Run(Sub() frm.OK.PerformClick()))
            Assert.False(frm.Visible)
        End Using
        Assert.Equal(id, gUserLogonID)
    End Sub

    <Fact>
    Public Sub UnknownUserIsRefused()
        Db.Clear()
        Using frm = New frmLogon().Opened()
            frm.txtUsername.Text = "nobody"
            Assert.Equal({"Invalid details. Can not find user."}, Ui.Run(Sub() frm.OK.PerformClick()))
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AccessCodeOpensConfiguration()
        Dim opened As New List(Of Form)
        Using frm = New frmLogon().Opened()
            ' This code, typed as a user name, opens frmConfiguration instead of logging on. The
            ' handler records that form and closes it, so the action can finish.
            frm.txtUsername.Text = "<CONFIG_ACCESS_CODE>"
            Ui.Run(Sub() frm.OK.PerformClick(), Sub(f)
                                                    opened.Add(f)
                                                    f.Close()
                                                End Sub)
        End Using
        Assert.IsType(Of frmConfiguration)(Assert.Single(opened))
    End Sub

End Class
