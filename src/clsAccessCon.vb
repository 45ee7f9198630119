' Opens the inherited connection on an Access database file through the Jet OLE DB provider. On
' failure the provider's message goes into sErr and the function returns False.
Imports System.Data.OleDb
''' <summary>
''' ADO.NETでアクセスに接続
''' </summary>
'''<version>2.0.0</version>
Public Class clsAccessCon
    Inherits clsADONETCon

    ''' <summary>
    ''' DB接続
    ''' </summary>
    ''' <param name="sPath">DBパスを入力</param>
    ''' <param name="sErr">ERRメッセージ（出力）</param>
    ''' <param name="sPassWD">DBパス</param>
    ''' <returns>成否：true 成功,false 失敗</returns>
    Public Function DBCONN(ByVal sPath As String, ByRef sErr As String, Optional ByVal sPassWD As String = "") As Boolean
        Dim strCon As String
        Try
            strCon = "Provider=Microsoft.Jet.OLEDB.4.0"
            strCon = strCon & ";Data Source=" & sPath
            ' An empty password leaves the password keyword out of the connection string.
            If sPassWD <> "" Then
                strCon = strCon & ";Jet OLEDB:Database Password=" & sPassWD
            End If
            pCN.ConnectionString = strCon
            pCN.Open()
            DBCONN = True
        Catch ex As Exception
            sErr = ex.Message
            DBCONN = False
        End Try
    End Function


End Class
