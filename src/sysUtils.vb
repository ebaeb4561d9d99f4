''' <summary>
''' SQL helpers over pubConn.
''' </summary>
Public Class sysUtils
    ''' <summary>
    ''' The text as a quoted SQL literal with its inner quotes doubled; intTyp 3 asks for the
    ''' single-quoted form, the only one the forms use.
    ''' </summary>
    Public Shared Function AddYh(ByVal strText As String, ByVal intTyp As Integer) As String
        Return "'" + (strText & "").Replace("'", "''") + "'"
    End Function

    ''' <summary>
    ''' Opens a reader on pubConn for strSql into dr. With blClose, the reader left in dr is closed
    ''' first.
    ''' </summary>
    Public Shared Sub ExecSQL(ByVal strSql As String, ByVal blRead As Boolean, ByRef dr As OdbcDataReader, ByVal blClose As Boolean, ByVal trans As OdbcTransaction)
        If blClose AndAlso dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        Dim cmd As New OdbcCommand(strSql, pubConn, trans)
        dr = cmd.ExecuteReader()
    End Sub

    ''' <summary>Closes the shared reader that a form's queries left open.</summary>
    Public Shared Sub closeAll(ByVal frm As Form)
        If pubRead1 IsNot Nothing AndAlso Not pubRead1.IsClosed Then pubRead1.Close()
    End Sub
End Class
