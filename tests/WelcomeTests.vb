Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test, so every test gets a fresh welcome window, with the
''' constructor and Dispose around it.
''' </summary>
Public Class WelcomeTests
    Implements IDisposable

    Private ReadOnly welcome As New welcomehidemytoys

    Public Sub New()
        ' Passing False means no error if the key is absent. Each test then starts unregistered,
        ' and Dispose repeats this so registrations don't carry over.
        Registry.CurrentUser.DeleteSubKeyTree("corelibDefaultdsl", False)
        My.Settings("DatabaseServer") = "localhost"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied first, because closing a form removes it from the collection
        ' mid-loop.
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
        ' WTR runs before Show so the registration already exists when Load fires.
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
        ' The process must still be running at 20 seconds and end within 60 more, bracketing the
        ' thirty-second mark.
        Assert.False(program.WaitForExit(20000))
        Assert.True(program.WaitForExit(60000))
        Assert.Equal(0, program.ExitCode)
    End Sub

    <Fact>
    Public Sub UnregisteredMachineStaysOnTheWelcomeWindow()
        Dim loaded As FormWindowState
        AddHandler welcome.Load, Sub() loaded = welcome.WindowState
        welcome.Show()
        Assert.Equal(FormWindowState.Normal, loaded)
        Assert.Null(Application.OpenForms("hidemytoyspro"))
    End Sub

    <Fact>
    Public Sub RegisterRefusesEveryNumber()
        Dim before As Object = LicenceRows()
        welcome.Show()
        ' The empty string is included, so blank input must give the same refusal.
        For Each number As String In {"HMT-2026-0001", "12345678", ""}
            welcome.TextBox1.Text = number
            Assert.Equal({"Wrong registration number!"}, Answered(Sub() welcome.Button1.PerformClick()))
        Next
        Assert.Equal(before, LicenceRows())
        ' Refusals must leave SomeValue unset under the key.
        Assert.Null(Registry.CurrentUser.OpenSubKey("corelibDefaultdsl").GetValue("SomeValue"))
    End Sub

    <Fact>
    Public Sub RegisterWithoutTheDatabase()
        welcome.Show()
        My.Settings("DatabaseServer") = "127.0.0.2"
        Assert.Equal({"Error! You are not connected with database."}, Answered(Sub() welcome.Button1.PerformClick()))
    End Sub

    Private Function LicenceRows() As Object
        Using connection As New MySqlConnection("server=localhost;Port=3306; user id=YOUR_DB_USER; password=YOUR_DB_PASSWORD; database=fmmtrial")
            connection.Open()
            ' IFNULL keeps rows with a null Br from being dropped, so any change to fmm alters the
            ' result.
            Return New MySqlCommand("SELECT GROUP_CONCAT(ID, Reg, Rabljeno, IFNULL(Br, '')) FROM fmm", connection).ExecuteScalar()
        End Using
    End Function
End Class
