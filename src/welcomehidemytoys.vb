Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.Management

Public Class welcomehidemytoys
    ''' <summary>
    ''' Two separate connections: this one serves the registration click, and mysqlconnection3
    ''' serves the startup check in Form1_Load.
    ''' </summary>
    Dim mysqlconnection As MySqlConnection
    Dim mysqlconnection3 As MySqlConnection
    ''' <summary>
    ''' Shared by WTR and RFR, and reassigned on every call, so neither keeps a key open between
    ''' calls.
    ''' </summary>
    Private regKey As RegistryKey
    Private regSubKey As RegistryKey

    ''' <summary>
    ''' Loads every row of fmm and looks for one whose Reg equals the typed key and whose Rabljeno
    ''' is "NE". Each match is marked 'DA' and bound to this machine's processor ID in Br. Then the
    ''' registry flag is written and hidemytoyspro is shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stays True only if no row matched, which decides whether the wrong-number message
        ' appears after the loop.
        Dim provera As Boolean = True
        Try
            mysqlconnection = New MySqlConnection()
            mysqlconnection.ConnectionString = "server=" & My.Settings.DatabaseServer & ";Port=3306; user id=YOUR_DB_USER; password=YOUR_DB_PASSWORD; database=fmmtrial"
            ' A failed Open is swallowed here. Fill then throws and shows the message, ds has no
            ' tables, and ds.Tables(0) below throws into the final Catch.
            mysqlconnection.Open()
        Catch ex As Exception
        End Try
        Dim ds As New DataSet

        Dim query As String
        query = "SELECT ID, Reg, Rabljeno, Br FROM fmm;"

        Dim sqlcmd As New MySqlCommand
        Dim adapter As New MySqlDataAdapter
        Try
            sqlcmd.Connection = mysqlconnection
            sqlcmd.CommandText = query
            adapter.SelectCommand = sqlcmd
            adapter.Fill(ds, "baze3")
        Catch ex As Exception
            MsgBox("Error! You are not connected with database.", MsgBoxStyle.Information, "Error")
        End Try
        Dim simen As String
        simen = GetCPUId()
        Try
            ' Columns are read by their position in the SELECT: 0 is ID, 1 is Reg, 2 is Rabljeno
            ' and 3 is Br.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' For example, the row (5, "ABC", "NE", "") matches the typed text "ABC". After
                ' registration it holds "DA", so the same key is refused next time.
                If ds.Tables(0).Rows(i)(1).ToString = TextBox1.Text And ds.Tables(0).Rows(i)(2).ToString = "NE" Then
                    ' CInt throws on a non-numeric ID, and the outer Catch then closes the
                    ' connection.
                    Dim kverystr As String = "UPDATE fmm SET Rabljeno = 'DA' WHERE ID = '" & CInt(ds.Tables(0).Rows(i)(0).ToString) &
                "'"

                    Dim mysqlcmd As New MySqlCommand
                    Dim mysqladpt As New MySqlDataAdapter

                    Dim kverystr2 As String = "UPDATE fmm SET Br = @br WHERE ID = '" & CInt(ds.Tables(0).Rows(i)(0).ToString) &
                     "'"

                    Dim mysqlcmd2 As New MySqlCommand
                    Dim mysqladpt2 As New MySqlDataAdapter


                    mysqlcmd.Connection = mysqlconnection
                    mysqlcmd.CommandText = kverystr
                    mysqladpt.SelectCommand = mysqlcmd
                    mysqlcmd.ExecuteNonQuery()

                    mysqlcmd2.Connection = mysqlconnection
                    mysqlcmd2.CommandText = kverystr2
                    ' The processor ID stored here is what Form1_Load later compares with column
                    ' Br.
                    mysqlcmd2.Parameters.AddWithValue("@br", simen)
                    mysqladpt2.SelectCommand = mysqlcmd2
                    mysqlcmd2.ExecuteNonQuery()
                    WTR()
                    MsgBox("Thank you! Registration successful.")
                    ' The loop keeps running after a match, so every unused row with the same Reg
                    ' is updated too.
                    provera = False

                    My.Forms.hidemytoyspro.Show()
                    Me.Hide()
                End If
            Next
            If provera = True Then
                MsgBox("Wrong registration number!", MsgBoxStyle.Information, "Error")
            End If
            mysqlconnection.Close()
        Catch ex As Exception
            mysqlconnection.Close()
        End Try

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("This is a full version , please enter the registration key")
    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Once WTR has stored "SomeVariable", startup skips the database entirely and opens
        ' hidemytoyspro.
        If RFR() = "SomeVariable" Then
            Me.WindowState = FormWindowState.Minimized
            My.Forms.hidemytoyspro.Show()
        Else
            Try
                mysqlconnection3 = New MySqlConnection()
                mysqlconnection3.ConnectionString = "server=" & My.Settings.DatabaseServer & ";Port=3306; user id=YOUR_DB_USER; password=YOUR_DB_PASSWORD; database=fmmtrial"
                mysqlconnection3.Open()
            Catch ex As Exception
            End Try


            Dim ds2 As New DataSet

            Dim querytwo As String
            querytwo = "SELECT ID, Reg, Rabljeno, Br FROM fmm;"

            Dim sqlcmd2 As New MySqlCommand
            Dim adapter2 As New MySqlDataAdapter

            Try
                sqlcmd2.Connection = mysqlconnection3
                sqlcmd2.CommandText = querytwo
                adapter2.SelectCommand = sqlcmd2
                adapter2.Fill(ds2, "baze4")
            Catch ex As Exception
            End Try
            Dim simen As String

            simen = GetCPUId()



            Try
                For i As Integer = 0 To ds2.Tables(0).Rows.Count - 1
                    ' A row whose Br equals this machine's processor ID only minimizes this form.
                    ' When there is no such row, the form stays up for key entry.
                    If ds2.Tables(0).Rows(i)(3).ToString <> simen Then
                    Else
                        Me.WindowState = FormWindowState.Minimized
                    End If
                Next
                mysqlconnection3.Close()
            Catch ex As Exception
                mysqlconnection3.Close()
            End Try


        End If

    End Sub

    ''' <summary>
    ''' Asks WMI for Win32_Processor instances and keeps the ProcessorId of the first one returned.
    ''' It returns an empty string when there are none.
    ''' </summary>
    Public Function GetCPUId() As String
        Dim CpuId As String = String.Empty
        Dim cimClass As New ManagementClass("Win32_Processor")
        Dim cimCollection As ManagementObjectCollection = cimClass.GetInstances()
        Dim cimObject As ManagementObject
        For Each cimObject In cimCollection
            If CpuId = String.Empty Then CpuId = cimObject.Properties("ProcessorId").Value.ToString
        Next
        Return CpuId
    End Function


    ''' <summary>
    ''' Creates or opens HKEY_CURRENT_USER\corelibDefaultdsl and writes the flag that RFR reads
    ''' back. It returns no value.
    ''' </summary>
    Public Function WTR()
        regKey = Registry.CurrentUser
        regSubKey = regKey.CreateSubKey("corelibDefaultdsl")
        regSubKey.SetValue("SomeValue", "SomeVariable")
        MsgBox("Congratz! Your product is now registered!")
    End Function

    ''' <summary>
    ''' CreateSubKey ensures the key exists even on first run. A missing value yields Nothing, so
    ''' the check in Form1_Load falls through to the database path.
    ''' </summary>
    Public Function RFR()
        regKey = Registry.CurrentUser
        regSubKey = regKey.CreateSubKey("corelibDefaultdsl")
        Return regSubKey.GetValue("SomeValue")
    End Function

    ''' <summary>
    ''' Closes the form on the timer's first tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Me.Close()

    End Sub
End Class
