' Base class for the OleDb connections. It owns one OleDbConnection in pCN, which subclasses
' configure and open, and it adds closing, a state check and a row counter on that same
' connection.
Imports System.Data.OleDb
''' <summary>
''' ADO.NETでDBに接続
''' </summary>
'''<version>2.0.0</version>
Public Class clsADONETCon
    Protected pCN As New OleDbConnection
    ''' <summary>
    ''' オブジェクトアクセス
    ''' </summary>
    Public ReadOnly Property DB() As System.Data.OleDb.OleDbConnection
        Get
            Return (pCN)
        End Get
    End Property
    ''' <summary>
    ''' 接続されているか
    ''' </summary>
    ''' <remarks>true 接続中:false:未接続</remarks>
    Public ReadOnly Property IsCon() As Boolean
        Get
            If Me.pCN Is Nothing Then Return False
            ' Any state other than Closed counts as connected, including Connecting and Broken.
            Return (Me.pCN.State <> ConnectionState.Closed)
        End Get
    End Property

    ''-----------------------------------------
    ''   関数名    : DBCLOSE
    ''   機能      : DB接続解除
    ''   返り値    : なし
    ''-----------------------------------------
    Public Function DBCLOSE() As Boolean
        Try
            ' Returns True even when the connection was already closed; False only if Close
            ' throws.
            If IsCon Then pCN.Close()
            DBCLOSE = True
        Catch ex As Exception
            DBCLOSE = False
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : GetRecCount
    ''   機能      : レコード数を返す
    ''-----------------------------------------
    Public Function GetRecCount(ByVal sSQL As String) As Long
        Dim COLM As OleDbCommand
        Dim Lng As Long = 0
        Dim reader As OleDbDataReader = Nothing
        Try
            COLM = pCN.CreateCommand
            COLM.CommandText = sSQL
            reader = COLM.ExecuteReader()
            ' Counts rows by reading the whole first result set on the client, so the time taken
            ' grows with the row count.
            Do While reader.Read() '一行づつ読み込み
                Lng += 1
            Loop

            reader.Close()
            GetRecCount = Lng
        Catch ex As Exception
            ' -1 on any failure, such as bad SQL or a closed connection, so callers can tell a
            ' failure apart from zero rows.
            GetRecCount = -1
        Finally
            ' Closes the reader when an exception skipped the Close inside the Try.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            reader = Nothing
            COLM = Nothing
        End Try
    End Function

End Class
