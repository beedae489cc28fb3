Imports System.Configuration

Public Class LogonTests
    Inherits ProgramTest

    <Fact>
    Public Sub EmptyUserNameIsRefused()
        Using frm = New frmLogon().Opened()
            frm.txtUsername.Text = "  "
            Dim messages = Ui.Run(Sub() frm.OK.PerformClick())
            Assert.Equal({"User name is empty"}, messages)
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AccessCodeOpensConfiguration()
        Dim opened As New List(Of Form)
        Using frm = New frmLogon().Opened()
            frm.txtUsername.Text = "<CONFIG_ACCESS_CODE>"
            Ui.Run(Sub() frm.OK.PerformClick(), Sub(f)
                                                    opened.Add(f)
                                                    f.Close()
                                                End Sub)
        End Using
        Assert.IsType(Of frmConfiguration)(Assert.Single(opened))
    End Sub

End Class
