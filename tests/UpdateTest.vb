Imports System.IO
Imports Microsoft.Data.Sqlite
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Creates a temporary folder holding an SQLite database with two SQLConnection rows and records
''' that folder as the network path in the registry. It then runs the update program, presses Return
''' in its window until it exits, and checks that the table ends up empty.
''' </summary>
Public Class UpdateTest

    ''' <summary>Answers Yes and OK to the program.</summary>
    <Fact>
    Sub YesClearsSqlConnections()
        Dim strDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim cn As New SqliteConnection("Data Source=" & Path.Combine(strDir, "rpmdata.MDB"))
        cn.Open()
        Dim cmd As New SqliteCommand("Create Table SQLConnection (Name); Insert Into SQLConnection Values (1), (2)", cn)
        cmd.ExecuteNonQuery()

        ' Set before the program starts so that it inherits this registry location.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", strDir)
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\Complete Computer Solutions, Inc.\RPM Client")
            key.SetValue("NetworkPath", strDir)
        End Using

        Dim proc = Process.Start("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateUtility.exe"))
        Dim dtEnd = Now.AddMinutes(1)
        ' Waits one second at a time, with one minute at most; any prompt left is answered with
        ' Return.
        Do Until proc.WaitForExit(1000) OrElse Now > dtEnd
            Process.Start("xdotool", "search --name ""RPM Update Utility"" windowfocus --sync key Return").WaitForExit()
        Loop
        If Not proc.HasExited Then proc.Kill()

        cmd.CommandText = "Select Count(*) From SQLConnection"
        ' A count of zero means the program deleted both rows.
        Assert.Equal(0L, CLng(cmd.ExecuteScalar()))
    End Sub

End Class
