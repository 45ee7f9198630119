''' <summary>
''' ADO.NETでSQLSERVERに接続
''' </summary>
'''<version>2.0.0</version>
Public Class clsSQLCon
    Inherits clsADONETCon

    ''' <summary>
    ''' 接続タイムアウト
    ''' </summary>
    Public ConTimeOut As Integer = 0

    ''-----------------------------------------
    ''   関数名    : DBCONN
    ''   機能      : DB接続
    ''-----------------------------------------
    Public Function DBCONN(ByVal Sever As String, ByVal DBName As String, ByVal User As String, ByVal Pass As String, ByRef sERR As String) As Boolean
        ' Logs in to SQL Server with a user name and password. The builder assembles the key/value
        ' pairs into the connection string.
        Dim conBuilder As New System.Data.Common.DbConnectionStringBuilder
        Try
            ' The builder quotes values holding ; ' " or =, so such a password is passed whole.
            conBuilder("Provider") = "SQLOLEDB"
            conBuilder("Data Source") = Sever
            ' An empty DBName leaves Initial Catalog out, so the login's default database is used.
            If DBName <> "" Then
                conBuilder("Initial Catalog") = DBName
            End If
            conBuilder("User ID") = User
            conBuilder("Password") = Pass

            ' A ConTimeOut of zero or less leaves the provider's default connect timeout in place.
            If ConTimeOut > 0 Then
                conBuilder("Connect Timeout") = CStr(ConTimeOut)
            End If
            ' ConnectionString cannot be changed while pCN is open, so calling DBCONN on a live
            ' connection throws and returns False with the message.
            pCN.ConnectionString = conBuilder.ConnectionString
            pCN.Open()
            DBCONN = True
        Catch ex As Exception
            sERR = ex.Message
            DBCONN = False
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : DBCONN
    ''   機能      : DB接続
    ''-----------------------------------------　OSログインでSQLにログイン
    Public Function DBCONN(ByVal Sever As String, ByVal DBName As String, ByRef sERR As String) As Boolean
        ' Uses Windows authentication through SSPI. Here the values are joined by plain
        ' concatenation rather than through the builder.
        Dim strCon As String
        Try
            strCon = "Provider=SQLOLEDB"
            strCon = strCon & ";Integrated Security=SSPI"
            strCon = strCon & ";Data Source=" & Sever
            If DBName <> "" Then
                strCon = strCon & ";Initial Catalog=" & DBName
            End If
            If ConTimeOut > 0 Then
                strCon = strCon & ";Connect Timeout=" & CStr(ConTimeOut)
            End If
            pCN.ConnectionString = strCon

            pCN.Open()
            DBCONN = True
        Catch ex As Exception
            ' sERR is written only on failure; a successful call leaves any earlier text in it.
            sERR = ex.Message
            DBCONN = False
        End Try
    End Function

End Class
