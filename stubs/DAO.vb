' Stand-in for DAO (the Jet engine, COM) and ADODB, which don't run here: a database is an existing
' SQLite file, handed to Microsoft.Data.Sqlite.
Imports Microsoft.Data.Sqlite

Namespace DAO

    Public Class DBEngine
        Public SystemDB As String
        Public Workspaces As Workspace() = {New Workspace}
    End Class

    Public Class Workspace
        Public Function OpenDatabase(ByVal strName As String) As Database
            Dim db As New Database With {.ConnectionString = "Data Source=" & strName.Replace("\", "/") & ";Mode=ReadWrite"}
            db.Open()
            Return db
        End Function
    End Class

    Public Class Database
        Inherits SqliteConnection
        Public Function CreateQueryDef(ByVal strName As String) As QueryDef
            Return New QueryDef With {.db = Me}
        End Function
    End Class

    Public Class QueryDef
        Friend db As Database
        Public SQL As String
        Public Sub Execute()
            Call New SqliteCommand(SQL, db).ExecuteNonQuery()
        End Sub
    End Class

    Public Class Recordset
    End Class

    Public Class TableDef
    End Class

End Namespace

Namespace ADODB
    Public Class Recordset
    End Class
End Namespace
