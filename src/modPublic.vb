''' <summary>
''' The globals and helpers that the forms share: the connection and reader, the current employee,
''' and the two hashes that a pick-list hands its selection back in.
''' </summary>
Public Module modPublic
    Public pubConn As OdbcConnection
    ''' <summary>The reader that sysUtils.ExecSQL fills.</summary>
    Public pubRead1 As OdbcDataReader
    Public pubStrTmp3 As String = ""
    Public pubEmpNo As String = ""
    Public pubEmpNam As String = ""
    ''' <summary>Passed as the default of headers that readValue shows.</summary>
    Public ShowTyp As String = ""
    Public pubTempHash1 As New Hashtable
    Public pubTempHash2 As New Hashtable

    ''' <summary>The value, or vDefault where the value is Nothing or DBNull.</summary>
    Public Function readValue(ByVal vValue As Object, ByVal vDefault As Object) As Object
        If vValue Is Nothing OrElse IsDBNull(vValue) Then Return vDefault
        Return vValue
    End Function

    Public Function returnStr(ByVal blCondi As Boolean, ByVal strTrue As String, ByVal strFalse As String) As String
        If blCondi Then Return strTrue
        Return strFalse
    End Function

    ''' <summary>
    ''' The field of the first row that "select field from table whereClause" returns; Nothing where
    ''' there is no row.
    ''' </summary>
    Public Function getFieldValue(ByVal strTable As String, ByVal strField As String, ByVal strWhere As String) As Object
        Using cmd As New OdbcCommand("select " + strField + " from " + strTable + " " + strWhere, pubConn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' The id that a tree node's Tag holds. With blDigits, only its digits, so "" where it holds none.
    ''' </summary>
    Public Function ParseBH(ByVal strTag As String, ByVal blDigits As Boolean) As String
        If Not blDigits Then Return strTag
        Return Text.RegularExpressions.Regex.Replace(strTag & "", "\D", "")
    End Function
End Module
