Module RPMCommon

    ''' <summary>
    ''' Points the engine at the RPM network folder's workgroup file.
    ''' </summary>
    Sub SetDBReference(ByVal dbeng As DAO.DBEngine, ByVal strNetPath As String)
        dbeng.SystemDB = strNetPath & "\System.mdw"
    End Sub

    Sub RPMErrMsg(ByVal strProc As String, ByVal ex As Exception, ByVal strCaption As String)
        MessageBox.Show("Error in " & strProc & ": " & ex.Message, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Module
