Imports System.Data.OleDb
''' <summary>
''' ADO.NETでExcelに接続
''' </summary>
'''<version>1.0.1</version>
Public Class clsExcelCon
    Inherits clsADONETCon

    ''' <summary>
    ''' DB接続
    ''' </summary>
    ''' <param name="sPath">Excelパス入力</param>
    ''' <param name="sErr">エラーメッセージ（出力）</param>
    ''' <returns>成否：true 成功,false 失敗</returns>
    ''' <remarks>1行目はヘッダーであるものとして扱う</remarks>
    Public Function DBCONN(ByVal sPath As String, ByRef sErr As String) As Boolean
        Dim strCon As String
        Try
            ' The Jet 4.0 OLE DB provider with Excel 8.0 properties opens an .xls workbook as a
            ' data source, and HDR=YES makes its first row supply the column names.
            strCon = "Provider=Microsoft.Jet.OLEDB.4.0"
            strCon = strCon & ";Data Source=" & sPath
            'DB取得用のオプション
            strCon = strCon & ";Extended Properties=""Excel 8.0; HDR=YES;"";"
            pCN.ConnectionString = strCon
            ' Any failure while opening, such as a missing file or an absent provider, jumps to
            ' the Catch.
            pCN.Open()
            DBCONN = True
        Catch ex As Exception
            ' On failure sErr receives the exception text; on success it is left unchanged.
            sErr = ex.Message
            DBCONN = False
        End Try
    End Function

End Class
