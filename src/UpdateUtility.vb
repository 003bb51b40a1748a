' Deletes every row from the SQLConnection table in rpmdata.MDB, which sits under the network path
' stored in the RPM Client registry key. Main warns and exits if that path is blank, then runs the
' delete through DAO only after the user confirms.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Deployment.Application
Imports Microsoft.VisualBasic.FileIO


Module UpdateUtility

    ''' <summary>
    ''' Title for every dialog Main shows.
    ''' </summary>
    Dim gsCaption As String = ""

#Region "Declarations"
    ''' <summary>
    ''' Opened on the MDB file by Main and closed right after the delete.
    ''' </summary>
    Dim db As DAO.Database
    Dim rs As DAO.Recordset
    ''' <summary>
    ''' Built with an empty name, so DAO does not save it in the database.
    ''' </summary>
    Dim qd As DAO.QueryDef
    Dim td As DAO.TableDef
    Dim dbeng As DAO.DBEngine
    Dim db2 As DAO.Database
    Dim rs2 As DAO.Recordset
    Dim xx As ADODB.Recordset
#End Region

    ''' <summary>
    ''' Each path ends in Environment.Exit(0), including a declined prompt; only
    ''' ApplicationException reaches RPMErrMsg.
    ''' </summary>
    Sub Main()
10:     Try

20:
30:         gsCaption = "RPM Update Utility - Delete SQL Conections"

40:         Dim strNetPath As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Complete Computer Solutions, Inc.\RPM Client", "NetworkPath", "")

50:         If strNetPath Is Nothing OrElse strNetPath.Trim = "" Then
60:             MessageBox.Show("You must install the RPM Client software on this computer to proceed.", gsCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
70:             Environment.Exit(0)
80:         End If

90:         dbeng = New DAO.DBEngine
100:        SetDBReference(dbeng, strNetPath)

110:        If MsgBox("This will clear the SQL Conections in " & strNetPath & ". Do you want to continue?", MsgBoxStyle.YesNo, gsCaption) = MsgBoxResult.Yes Then
120:            db = dbeng.Workspaces(0).OpenDatabase(strNetPath & "\rpmdata.MDB")
130:            qd = db.CreateQueryDef("")
140:            qd.SQL = "Delete From SQLConnection;"
150:            qd.Execute()
160:            db.Close()

170:            MessageBox.Show("Update Completed.", gsCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
180:        End If

190:        Environment.Exit(0)
200:    Catch ex As System.ApplicationException
210:        RPMErrMsg("Main", ex, gsCaption)
220:        Environment.Exit(0)
230:    End Try
    End Sub

End Module
