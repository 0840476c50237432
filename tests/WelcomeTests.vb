Imports Microsoft.Win32
Imports Xunit

Public Class WelcomeTests
    Implements IDisposable

    Private ReadOnly welcome As New welcomehidemytoys

    Public Sub New()
        Registry.CurrentUser.DeleteSubKeyTree("corelibDefaultdsl", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            form.Close()
        Next
        Registry.CurrentUser.DeleteSubKeyTree("corelibDefaultdsl", False)
    End Sub

    <Fact>
    Public Sub TrialAsksForTheRegistrationKey()
        welcome.Show()
        Assert.Equal({"This is a full version , please enter the registration key"}, Answered(Sub() welcome.Button2.PerformClick()))
    End Sub

    <Fact>
    Public Sub CancelClosesTheWelcomeWindow()
        welcome.Show()
        welcome.Button3.PerformClick()
        Assert.True(welcome.IsDisposed)
    End Sub

    <Fact>
    Public Sub RegisteredMachineStartsTheFullVersion()
        Assert.Equal({"Congratz! Your product is now registered!"}, Answered(Sub() welcome.WTR()))
        Dim loaded As FormWindowState
        AddHandler welcome.Load, Sub() loaded = welcome.WindowState
        welcome.Show()
        Assert.Equal(FormWindowState.Minimized, loaded)
        Assert.True(Application.OpenForms("hidemytoyspro").Visible)
    End Sub

    <Fact>
    Public Sub ProgramOpensAndEndsAfterThirtySeconds()
        Dim program As Process = Process.Start("mono", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HideMyToys.exe"))
        Assert.False(program.WaitForExit(20000))
        Assert.True(program.WaitForExit(60000))
        Assert.Equal(0, program.ExitCode)
    End Sub
End Class
