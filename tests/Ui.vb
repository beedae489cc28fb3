Imports System.Runtime.CompilerServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user does: a timer on the test's thread answers each dialog
''' that opens while an action runs. Messages shown in frmError are collected and closed; any other
''' new form is handed to answer, which fills it in and closes it.
''' </summary>
Friend Module Ui

    Friend Function Run(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim seen As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If before.Contains(frm) OrElse Not frm.Visible OrElse Not seen.Add(frm) Then Continue For
                                           If TypeOf frm Is frmError Then
                                               messages.Add(gErrorMessage)
                                               frm.Close()
                                           ElseIf answer IsNot Nothing Then
                                               answer(frm)
                                           Else
                                               frm.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
            timer.Stop()
        End Using
        Return messages
    End Function

    ''' <summary>
    ''' Raises a control's Click as a tap on it does.
    ''' </summary>
    Friend Sub Tap(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Shows the form without blocking, as the program shows it, and lets it load.
    ''' </summary>
    <Extension()>
    Friend Function Opened(Of T As Form)(ByVal frm As T) As T
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

End Module

''' <summary>
''' Each test starts as the program does, with the configuration loaded from the appSettings of
''' the tests' own config file.
''' </summary>
Public MustInherit Class ProgramTest

    Protected Sub New()
        LoadConfiguration()
    End Sub

End Class
