' Copies a WideBase (WDB) data file between an Access database on pMDB and a SQL Server database
' on pSQLDB, in either direction, and shows row-by-row progress on this form. MDBtoSQL reads the
' table list from pMDB, can first create a new database with its login and user, and then, inside
' one transaction on pSQLDB, builds each table with GetCreateSQL and copies its rows through
' cDbDataMDBInp. SQLtoMDB runs the other way: it first builds ID rank maps with MakeMainIDArr,
' then empties or recreates the Access tables inside one transaction on pMDB and copies rows
' through cDbDataMDBExp. The per-table rules for DDL generation (primary key, not-null, index,
' autonumber and default columns) come from lookup arrays filled by the constructor. Both
' connections must be open before either transfer method is called, and each of those methods
' closes the form when it ends, whatever the outcome.
Option Strict Off
Imports System.Data.OleDb
Public Class frmSqlMdb

    ''' <summary>
    ''' Connection to the Access (WDB) file; it is the source in MDBtoSQL, the target in SQLtoMDB,
    ''' and the only connection GetTableList reads table names from.
    ''' </summary>
    Public pMDB As New OleDbConnection
    ''' <summary>
    ''' Connection to SQL Server; the target in MDBtoSQL (where it may be switched to a newly
    ''' created database) and the source in SQLtoMDB.
    ''' </summary>
    Public pSQLDB As New OleDbConnection

    ''' <summary>
    ''' One column's description as gathered by GetCreateSQL; the constructor also uses this type
    ''' for the rule tables, filling only TableName, FieldName and, for defaults, DefVal.
    ''' </summary>
    Public Structure FIELDINFO
        Public TableName As String
        Public FieldName As String
        Public FieldType As String
        Public FieldSize As Integer
        Public PK As Boolean
        Public IDX As Boolean
        Public NoNull As Boolean
        Public AutoNum As Boolean
        Public DefVal As String
    End Structure
    ''' <summary>
    ''' Rule tables filled by the constructor and searched from index 1; slot 0 is never filled,
    ''' which is why every lookup loop starts at 1.
    ''' </summary>
    Private pFld_PK() As FIELDINFO
    Private pFld_NoNull() As FIELDINFO
    Private pFld_IDX() As FIELDINFO
    Private pFld_ANum() As FIELDINFO
    Private pFld_Def() As FIELDINFO
    ''' <summary>
    ''' Set by the Cancel button; both transfer loops test it after each row and stop the transfer
    ''' when it is true.
    ''' </summary>
    Private pCancel As Boolean = False

    ''' <summary>
    ''' Rank maps built by MakeMainIDArr from SQL Server IDs and passed to cDbDataMDBExp during
    ''' export: pExcMID for T_MainInfo.M_ID and pExcITMID for SYS_ItemInfo.ITM_ID.
    ''' </summary>
    Private pExcMID() As Integer
    Private pExcITMID() As Integer

    ''' <summary>
    ''' Becomes True only when MDBtoSQL creates the WDBUSER login itself; it is reset at the start
    ''' of each MDBtoSQL call.
    ''' </summary>
    Public NewUser As Boolean = False


    ''' <summary>
    ''' An empty sNewDB imports into the database pSQLDB already points at, dropping and recreating
    ''' the tables there; a non-empty sNewDB creates that database first and fills it. The result is
    ''' True only after the commit; every early return, the cancel path and any exception leave the
    ''' transaction to be rolled back in Finally.
    ''' </summary>
    Public Function MDBtoSQL(Optional ByVal sNewDB As String = "") As Boolean

        Dim i As Integer
        Dim sCreateSQL As String
        Dim rsTMP As OleDbDataReader
        Dim rsDAT As OleDbDataReader
        Dim cmdTMP As OleDbCommand = Nothing
        Dim cmdDAT As OleDbCommand = Nothing
        Dim sSQL As String = ""

        Try

            Dim sTableNames() As String
            Dim sRet As String
            Dim sTName As String
            Dim iCnt As Integer
            Dim sPKList() As String
            Dim MFData As cDbDataMDBInp
            Dim sWHR As String
            Dim bExecFlg As Boolean
            Dim lID As Integer
            Dim eFname As String
            Dim eTitle As String
            Dim eOrder As String
            Dim eErr As String

            '' テーブル一覧取得
            sRet = ""
            ' Cleared on every call so that a value left over from an earlier call cannot be read
            ' as this run's result.
            NewUser = False

            sTableNames = Nothing
            ' A non-empty return means the schema read failed or the Access file has no tables, so
            ' the file is not treated as WDB data.
            sRet = GetTableList(sTableNames)
            If sRet <> "" Then
                MsgBox("ワイドベースのデータファイルとして認識できません。", MsgBoxStyle.Exclamation, Application.ProductName)
                Return False
            End If

            '' プログレスバー範囲指定
            Prog1.Maximum = GetWdbDataCount(Me.pMDB, sTableNames)
            Prog1.Value = 0

            '' プログレスバーのテキスト表示
            lblProg1.Text = "( " & Prog1.Value & " / " & Prog1.Maximum & " )"

            Application.DoEvents()

            ' The form is shown only for an import into an existing database; when a new database
            ' is being created, the progress controls are updated without this call.
            If sNewDB = "" Then
                lblExec.Text = "WDBファイルを取り込み中・・・・"
                Me.Show()
            End If

            ''Command定義
            cmdDAT = Me.pMDB.CreateCommand
            cmdTMP = Me.pSQLDB.CreateCommand


            ' CREATE DATABASE, CREATE LOGIN and CREATE USER run here before BeginTransaction,
            ' because SQL Server does not allow CREATE DATABASE inside a user transaction; a later
            ' rollback therefore does not remove the new database or login.
            If sNewDB <> "" Then
                '' データベース作成
                sSQL = "CREATE DATABASE [" & Replace(sNewDB, "]", "]]") & "]"
                cmdTMP.CommandText = sSQL
                cmdTMP.ExecuteNonQuery()


                '' ログイン作成
                Dim bUserFlg As Boolean = False
                ' Scans the existing logins without regard to case; a new login is created only if
                ' no name matches WDBUSER.
                sSQL = "SELECT name FROM SYSLOGINS"
                cmdTMP.CommandText = sSQL
                rsTMP = cmdTMP.ExecuteReader
                Do While rsTMP.Read
                    sTName = cDBstr.dbStr(rsTMP("name"))
                    If StrComp(sTName, "WDBUSER", vbTextCompare) = 0 Then
                        bUserFlg = True
                        Exit Do
                    End If
                Loop
                rsTMP.Close()
                If Not bUserFlg Then
                    sSQL = "CREATE LOGIN WDBUSER WITH PASSWORD = '<WDBUSER_PASSWORD>'"
                    cmdTMP.CommandText = sSQL
                    cmdTMP.ExecuteNonQuery()
                    NewUser = True
                End If

                '' ユーザー作成
                pSQLDB.ChangeDatabase(sNewDB)
                sSQL = "CREATE USER WDBUSER FOR LOGIN WDBUSER"
                cmdTMP.CommandText = sSQL
                cmdTMP.ExecuteNonQuery()

                '' ロール設定
                sSQL = "sp_addrolemember db_owner,WDBUSER"
                cmdTMP.CommandText = sSQL
                cmdTMP.ExecuteNonQuery()

            End If
            '' トランザクション処理開始
            cmdTMP.Transaction = Me.pSQLDB.BeginTransaction


            '' 各テーブルに対してテーブル生成
            For i = 0 To UBound(sTableNames)
                Try
                    bExecFlg = False

                    '' テーブル存在チェック
                    If sNewDB = "" AndAlso UCase(sTableNames(i)) = UCase("T_USER") Then
                        bExecFlg = ExistsTable(cmdTMP, "T_USER")
                    End If

                    ' bExecFlg is True only when T_USER already exists, so this branch builds
                    ' every other table.
                    If Not bExecFlg Then

                        '' Drop Table
                        If sNewDB = "" Then
                            ' Only for an import into an existing database: the old table is
                            ' dropped so CREATE TABLE below does not fail on a duplicate name.
                            DeleteTable(cmdTMP, sTableNames(i))
                        End If


                        '' Create Table
                        sCreateSQL = GetCreateSQL(pMDB, sTableNames(i), True)
                        cmdTMP.CommandText = sCreateSQL
                        cmdTMP.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    MsgBox(sTableNames(i) & " データテーブルの作成に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
                    Return False
                End Try

                '' データセット
                sWHR = ""
                ' When importing into an existing database, T_USER rows are filtered to U_ID = -1,
                ' so the user rows stored in the Access file are copied only where U_ID is -1.
                If sNewDB = "" And UCase(sTableNames(i)) = UCase("T_USER") Then
                    sWHR = " WHERE U_ID = -1"
                End If

                sPKList = Nothing
                ' Primary key columns for this table, taken from pFld_PK; cDbDataMDBInp receives
                ' them along with the table name.
                Call GetWDB_PKList(sTableNames(i), sPKList)
                MFData = New cDbDataMDBInp(sTableNames(i), sPKList)                             '' MdbData
                sSQL = "SELECT * FROM " & QuoteIdent(sTableNames(i)) & sWHR
                cmdDAT.CommandText = sSQL
                rsDAT = cmdDAT.ExecuteReader
                Do While rsDAT.Read

                    '' ファイルデータが含まれる場合
                    If UCase(sTableNames(i)) = UCase("T_RefFile") Then
                        lID = cDBstr.dbInt(rsDAT("M_ID"))
                        eFname = cDBstr.dbStr(rsDAT("F_FileName"))
                        eErr = ""
                        eErr = UpDateFile(cmdTMP, lID, eFname, False)
                        If eErr <> "" Then
                            eErr = "関連ファイルの登録に失敗しました。" & eErr & vbCrLf & "無視してこのまま続けますか？"
                            If MsgBox(eErr, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Application.ProductName) = MsgBoxResult.No Then
                                Return False
                            End If
                        End If
                    ElseIf UCase(sTableNames(i)) = UCase("SYS_OutputExcel") Then
                        ' EX_Order is held as text in eOrder and converted back for the call.
                        eFname = cDBstr.dbStr(rsDAT("EX_FileName"))
                        eTitle = cDBstr.dbStr(rsDAT("EX_Title"))
                        eOrder = CStr(cDBstr.dbInt(rsDAT("EX_Order")))
                        eErr = ""
                        eErr = UpDateOutputExcelFile(cmdTMP, eFname, eTitle, CInt(eOrder))
                        If eErr <> "" Then
                            eErr = "帳票エクセルファイルの登録に失敗しました。" & eErr & vbCrLf & "無視してこのまま続けますか？"
                            If MsgBox(eErr, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Application.ProductName) = MsgBoxResult.No Then
                                Return False
                            End If
                        End If

                    Else

                        '' データ取得
                        If MFData.NewDataCmd(cmdTMP) Then
                            For iCnt = 0 To MFData.FCount - 1
                                MFData(iCnt) = rsDAT(MFData.FName(iCnt))
                            Next
                            '' データ書き込み
                            If Not MFData.UpdateDataCmd(cmdTMP, IsWDB_ANUM(sTableNames(i))) Then
                                MsgBox(sTableNames(i) & " データテーブルの作成に失敗しました。" & MFData.ERRSTR, MsgBoxStyle.Exclamation, Application.ProductName)
                                Return False
                            End If
                        Else
                            MsgBox(sTableNames(i) & " データテーブルの作成に失敗しました。" & MFData.ERRSTR, MsgBoxStyle.Exclamation, Application.ProductName)
                            Return False
                        End If
                    End If

                    '' プログレスバー更新
                    If Prog1.Maximum > Prog1.Value Then
                        Prog1.Value = Prog1.Value + 1

                        '' プログレスバーのテキスト表示
                        lblProg1.Text = "( " & Prog1.Value & " / " & Prog1.Maximum & " )"

                        ' Lets the form repaint and handle a Cancel click while the copy loop
                        ' runs.
                        Application.DoEvents()
                    End If

                    '' キャンセル処理
                    If Me.pCancel Then
                        MFData = Nothing
                        rsDAT.Close()
                        Exit Function
                    End If
                Loop
                rsDAT.Close()
                MFData = Nothing

            Next
            ' After all tables are copied, the PASSWORD entry in SYS_Configuration is set to NULL,
            ' so a stored password is not carried into SQL Server.
            sSQL = "UPDATE SYS_Configuration SET CNF_Value = NULL "
            sSQL = sSQL & " WHERE CNF_ID = 'PASSWORD'"
            cmdTMP.CommandText = sSQL
            cmdTMP.ExecuteNonQuery()


            '' ビュー再作成
            sRet = ""
            ' The second argument is True only when a new database was created.
            sRet = UpDateView(cmdTMP, sNewDB <> "")
            If sRet <> "" Then
                MsgBox("データテーブルの作成に失敗しました。" & sRet, MsgBoxStyle.Exclamation, Application.ProductName)
                Return False
            End If

            '' トランザクションコミット
            cmdTMP.Transaction.Commit()
            cmdTMP.Transaction = Nothing

            If sNewDB = "" Then
                MsgBox("WDBファイルの取り込みが正常に完了しました。", MsgBoxStyle.Information, Application.ProductName)
            End If

            Return True


        Catch ex As Exception
            MsgBox(" SQLサーバーへのデータ作成に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            Return False
        Finally

            '' トランザクション処理
            If cmdTMP IsNot Nothing AndAlso cmdTMP.Transaction IsNot Nothing Then cmdTMP.Transaction.Rollback()
            If rsDAT IsNot Nothing AndAlso Not rsDAT.IsClosed Then rsDAT.Close()
            rsDAT = Nothing
            cmdTMP = Nothing
            cmdDAT = Nothing

            ' The form is closed on success, failure and cancel alike.
            Me.Close()
        End Try

    End Function

    ''' <summary>
    ''' Writes the SQL Server data back into the Access file. Tables excluded by GetTableList keep
    ''' their Access contents, except the three saved-search tables, which are emptied and not
    ''' refilled. The result is True only after the commit.
    ''' </summary>
    Public Function SQLtoMDB() As Boolean

        Dim i As Integer
        Dim sCreateSQL As String
        Dim sAlterSQL As String
        Dim rsDAT As OleDbDataReader
        Dim cmdTMP As OleDbCommand = Nothing
        Dim cmdDAT As OleDbCommand = Nothing
        Dim sSQL As String = ""

        Try

            Dim sTableNames() As String
            Dim sRet As String
            Dim iCnt As Integer
            Dim sPKList() As String
            Dim MFData As cDbDataMDBExp
            Dim sCMD3 As Object

            Dim j As Integer


            '' テーブル一覧取得
            gUniCodeSQL = False
            sRet = ""

            sTableNames = Nothing
            ' ExpFlg drops the user, log, configuration, file, report and saved-search tables from
            ' the list, so they are not exported. Table names still come from pMDB, so only tables
            ' present in the Access file are exported.
            sRet = GetTableList(sTableNames, True)
            If sRet <> "" Then
                MsgBox("ワイドベースのデータファイルとして認識できません。", MsgBoxStyle.Exclamation, Application.ProductName)
                Return False
            End If

            '' プログレスバー範囲指定
            Prog1.Maximum = GetWdbDataCount(Me.pSQLDB, sTableNames)
            Prog1.Value = 0

            '' プログレスバーのテキスト表示
            lblProg1.Text = "( " & Prog1.Value & " / " & Prog1.Maximum & " )"

            Application.DoEvents()

            lblExec.Text = "WDBファイルへエクスポート中・・・・"
            Me.Show()

            ' The rank maps must exist before any T_MainInfo or SYS_ItemInfo row is written,
            ' because UpdateDataCmd is handed pExcMID and pExcITMID.
            Call MakeMainIDArr()

            ''Command定義
            cmdTMP = Me.pMDB.CreateCommand
            cmdDAT = Me.pSQLDB.CreateCommand


            '' トランザクション処理開始
            cmdTMP.Transaction = Me.pMDB.BeginTransaction

            '' DELETE保存データ
            sSQL = "DELETE FROM SYS_SaveName"
            cmdTMP.CommandText = sSQL
            cmdTMP.ExecuteNonQuery()
            sSQL = "DELETE FROM SYS_SaveSchItem"
            cmdTMP.CommandText = sSQL
            cmdTMP.ExecuteNonQuery()
            sSQL = "DELETE FROM SYS_SaveDispItem"
            cmdTMP.CommandText = sSQL
            cmdTMP.ExecuteNonQuery()


            '' 各テーブルに対してテーブル生成
            For i = 0 To UBound(sTableNames)
                Try

                    ' These two tables are dropped and rebuilt from the SQL Server schema in
                    ' Access syntax (MdbExpFlg True) instead of being emptied, which gives their
                    ' autonumber columns a fresh IDENTITY(1,1) before rows are inserted.
                    If UCase(sTableNames(i)) = UCase("T_MainInfo") Or UCase(sTableNames(i)) = UCase("T_MainRelationInfo") Then
                        Call DeleteTable(cmdTMP, sTableNames(i))


                        '' レコード作成順序の関係上作成手順制御あり
                        sCreateSQL = GetCreateSQL(pSQLDB, sTableNames(i), True, True)
                        ' GetCreateSQL ends each statement with three CR/LF pairs, so splitting on
                        ' that marker yields one CREATE or ALTER statement per piece; each piece
                        ' is run as its own command. Remaining line breaks are removed and blank
                        ' pieces are skipped.
                        sCMD3 = Split(sCreateSQL, vbCrLf & vbCrLf & vbCrLf)
                        For j = 0 To UBound(sCMD3)
                            sAlterSQL = Replace(sCMD3(j), vbCrLf, "")
                            If sAlterSQL <> "" Then
                                cmdTMP.CommandText = sAlterSQL
                                cmdTMP.ExecuteNonQuery()
                            End If
                        Next


                        ' Skips the DELETE below, since the table was just created empty.
                        GoTo ExpData
                    End If

                    '' DELETE Table
                    sSQL = "DELETE FROM " & QuoteIdent(sTableNames(i))
                    cmdTMP.CommandText = sSQL
                    cmdTMP.ExecuteNonQuery()

                    If UCase(sTableNames(i)) = UCase("SYS_ItemInfo") Then
                        ' Resets the ITM_ID counter to start at 1 with step 1 after the table has
                        ' been emptied.
                        sSQL = "ALTER TABLE SYS_ItemInfo ALTER COLUMN ITM_ID COUNTER (1,1)"
                        cmdTMP.CommandText = sSQL
                        cmdTMP.ExecuteNonQuery()
                    End If

                Catch ex As Exception
                    MsgBox(sTableNames(i) & " データテーブルの作成に失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
                    Return False
                End Try

ExpData:
                '' データセット
                sPKList = Nothing
                Call GetWDB_PKList(sTableNames(i), sPKList)
                MFData = New cDbDataMDBExp(sTableNames(i), sPKList)                             '' MdbData
                sSQL = "SELECT * FROM " & QuoteIdent(sTableNames(i))
                ' Rows are read in ascending ID order, the same order in which MakeMainIDArr
                ' ranked them.
                If UCase(sTableNames(i)) = UCase("T_MainInfo") Then
                    sSQL = sSQL & " ORDER BY M_ID"
                ElseIf UCase(sTableNames(i)) = UCase("SYS_ItemInfo") Then
                    sSQL = sSQL & " ORDER BY ITM_ID"
                End If
                cmdDAT.CommandText = sSQL
                rsDAT = cmdDAT.ExecuteReader
                Do While rsDAT.Read

                    '' データ取得
                    If MFData.NewDataCmd(cmdTMP) Then
                        For iCnt = 0 To MFData.FCount - 1
                            MFData(iCnt) = rsDAT(MFData.FName(iCnt))
                        Next
                        '' データ書き込み
                        If Not MFData.UpdateDataCmd(cmdTMP, IsWDB_ANUM(sTableNames(i)), pExcMID, pExcITMID) Then
                            MsgBox(sTableNames(i) & " データテーブルの作成に失敗しました。" & MFData.ERRSTR, MsgBoxStyle.Exclamation, Application.ProductName)
                            Return False
                        End If
                    Else
                        MsgBox(sTableNames(i) & " データテーブルの作成に失敗しました。" & MFData.ERRSTR, MsgBoxStyle.Exclamation, Application.ProductName)
                        Return False
                    End If

                    '' プログレスバー更新
                    If Prog1.Maximum > Prog1.Value Then
                        Prog1.Value = Prog1.Value + 1

                        '' プログレスバーのテキスト表示
                        lblProg1.Text = "( " & Prog1.Value & " / " & Prog1.Maximum & " )"

                        Application.DoEvents()
                    End If

                    '' キャンセル処理
                    If Me.pCancel Then
                        ' Cancelling returns False; Finally rolls back the Access transaction,
                        ' including the drops and deletes above.
                        MFData = Nothing
                        rsDAT.Close()
                        Exit Function
                    End If
                Loop
                rsDAT.Close()
                MFData = Nothing

            Next


            '' ビュー再作成
            sRet = ""
            ' False is passed here; MDBtoSQL passes True only for a newly created database.
            sRet = UpDateView(cmdTMP, False)
            If sRet <> "" Then
                MsgBox("データテーブルの作成に失敗しました。" & sRet, MsgBoxStyle.Exclamation, Application.ProductName)
                Return False
            End If

            '' トランザクションコミット
            cmdTMP.Transaction.Commit()
            cmdTMP.Transaction = Nothing

            ' This success message is shown on every successful export; MDBtoSQL shows its message
            ' only for an import into an existing database.
            MsgBox("WDBファイルへのエクスポートは正常に完了しました。", MsgBoxStyle.Information, Application.ProductName)
            Return True


        Catch ex As Exception
            MsgBox("WDBファイルへのエクスポートに失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            Return False
        Finally

            '' トランザクション処理
            If cmdTMP IsNot Nothing AndAlso cmdTMP.Transaction IsNot Nothing Then cmdTMP.Transaction.Rollback()
            If rsDAT IsNot Nothing AndAlso Not rsDAT.IsClosed Then rsDAT.Close()
            rsDAT = Nothing
            cmdTMP = Nothing
            cmdDAT = Nothing

            Me.Close()
            gUniCodeSQL = False
        End Try

    End Function

    ''' <summary> システムIDを保持する配列を作成する </summary>
    Private Sub MakeMainIDArr()
        Dim cmdDAT As OleDbCommand = Nothing
        Dim rsDAT As OleDbDataReader
        Dim sSQL As String = ""
        Try
            ''Command定義
            cmdDAT = Me.pSQLDB.CreateCommand
            Dim iCnt As Integer
            Dim iMX As Integer = 0

            '' T_MainInfo
            sSQL = "SELECT MAX(M_ID) AS MX FROM T_MainInfo"
            cmdDAT.CommandText = sSQL
            rsDAT = cmdDAT.ExecuteReader
            If rsDAT.Read Then
                iMX = cDBstr.dbInt(rsDAT("MX"))
            End If
            rsDAT.Close()

            ' The array has one slot per possible ID from 0 to the maximum, so any ID up to the
            ' maximum can be used directly as an index.
            ReDim pExcMID(iMX)
            iCnt = 0
            sSQL = "SELECT M_ID FROM T_MainInfo ORDER BY M_ID"
            cmdDAT.CommandText = sSQL
            rsDAT = cmdDAT.ExecuteReader
            Do While rsDAT.Read
                iCnt = iCnt + 1
                ' A row whose rank would exceed the highest ID is not stored.
                If iCnt <= iMX Then
                    pExcMID(cDBstr.dbInt(rsDAT("M_ID"))) = iCnt
                End If
            Loop
            rsDAT.Close()

            '' SYS_ItemInfo
            iMX = 0
            ' The same ranking is repeated for SYS_ItemInfo.ITM_ID into pExcITMID.
            sSQL = "SELECT MAX(ITM_ID) AS MX FROM SYS_ItemInfo"
            cmdDAT.CommandText = sSQL
            rsDAT = cmdDAT.ExecuteReader
            If rsDAT.Read Then
                iMX = cDBstr.dbInt(rsDAT("MX"))
            End If
            rsDAT.Close()

            ReDim pExcITMID(iMX)
            iCnt = 0
            sSQL = "SELECT ITM_ID FROM SYS_ItemInfo ORDER BY ITM_ID"
            cmdDAT.CommandText = sSQL
            rsDAT = cmdDAT.ExecuteReader
            Do While rsDAT.Read
                iCnt = iCnt + 1
                If iCnt <= iMX Then
                    pExcITMID(cDBstr.dbInt(rsDAT("ITM_ID"))) = iCnt
                End If
            Loop
            rsDAT.Close()

        Catch ex As Exception
        Finally
            rsDAT = Nothing
            cmdDAT = Nothing
        End Try
    End Sub

    ''' <summary> [WDB]テーブル一覧を取得する </summary>
    ''' <param name="ExpFlg">   Data Export (SQL -> WDB) の時:true</param>
    ''' <returns>          成功:空白 失敗時:メッセージ </returns>
    Private Function GetTableList(ByRef sTName() As String, Optional ByVal ExpFlg As Boolean = False) As String

        Try
            Dim iNum As Integer
            Dim i As Integer
            Dim dtSCM As DataTable
            Dim sTN As String
            Dim bKeepFlg As Boolean

            iNum = 0
            ' The "TABLE" restriction limits the result to user tables, leaving out views and
            ' system tables.
            dtSCM = pMDB.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            If dtSCM.Rows.Count > 0 Then

                For i = 0 To dtSCM.Rows.Count - 1
                    sTN = dtSCM.Rows(i).Item("TABLE_NAME").ToString
                    bKeepFlg = True
                    ' During an export, each of the nine named tables is tested case-insensitively
                    ' and excluded; during an import, every table is kept.
                    If ExpFlg Then
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("T_RefFile"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_Operation_Log"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_SaveName"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_SaveSchItem"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_SaveDispItem"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("T_USER"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_Configuration"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_OutputExcel"), True, False)
                        bKeepFlg = IIf(bKeepFlg And UCase(sTN) <> UCase("SYS_EditInfo"), True, False)
                    End If
                    If bKeepFlg Then
                        ' The array grows by one slot for each kept name.
                        ReDim Preserve sTName(iNum)
                        sTName(iNum) = sTN
                        iNum = iNum + 1
                    End If
                Next

            Else
                Return "ワイドベースのデータファイルとして認識できません。"
            End If

            Return ""

        Catch ex As Exception
            ' An exception while reading the schema is returned as its message, which the callers
            ' treat as failure.
            Return ex.Message
        End Try

    End Function

    ''' <summary> [SQL]CREATE文を作成する </summary>
    ''' <param name="CN">      DB Connection </param>
    ''' <param name="sTable">  CREATE文を作成するTable </param>
    ''' <param name="ANum">    AutoMunber属性を作成する場合:true (Not_ExpDataFlg(mdb or csv) </param>
    ''' <returns>          失敗:String.Empty 成功:CREATE文 </returns>
    Public Function GetCreateSQL(ByVal CN As OleDbConnection, _
                                  ByVal sTable As String, _
                                  ByVal ANum As Boolean, _
                                  Optional ByVal MdbExpFlg As Boolean = False) As String

        Dim sCreateSQL As String = ""
        Dim cmdTMP As OleDbCommand
        Dim rsTMP As OleDbDataReader
        Dim b As Integer
        Dim bFirstFlg As Boolean
        Dim FI() As FIELDINFO
        Dim FNum As Integer
        Dim FSize As Integer

        Try
            Dim sSQL As String
            Dim sType As String

            cmdTMP = CN.CreateCommand
            sSQL = "SELECT TOP 1 * FROM " & QuoteIdent(sTable)
            cmdTMP.CommandText = sSQL
            rsTMP = cmdTMP.ExecuteReader
            FNum = rsTMP.FieldCount - 1
            ReDim FI(FNum)
            For b = 0 To FNum
                FI(b).TableName = sTable
                FI(b).FieldName = rsTMP.GetName(b)
                ' ColumnSize from the reader's schema table is the length used for NVARCHAR; for
                ' example, 50 gives NVARCHAR(50).
                FSize = rsTMP.GetSchemaTable.Rows(b).Item("ColumnSize")
                FI(b).FieldSize = FSize
                sType = rsTMP.GetFieldType(b).Name
                FI(b).FieldType = GetSQLType(sType, FSize, MdbExpFlg)
                FI(b).PK = IsWDB_PK(sTable, FI(b).FieldName)
                ' A primary key column is always indexed and NOT NULL, whatever the other rule
                ' tables say.
                If FI(b).PK Then
                    FI(b).IDX = True
                    FI(b).NoNull = True
                Else
                    FI(b).IDX = IsWDB_IDX(sTable, FI(b).FieldName)
                    FI(b).NoNull = IsWDB_NONULL(sTable, FI(b).FieldName)
                End If
                FI(b).AutoNum = IsWDB_ANUM(sTable, FI(b).FieldName)
                FI(b).DefVal = CStr(GetWDB_DEF(sTable, FI(b).FieldName))
            Next

            rsTMP.Close()

            ' T_RefFile is given four columns that are not in the source table: file size, two
            ' timestamps and the file contents. Because these are added after the reader is
            ' closed, they have no PK, index, not-null, autonumber or default flags.
            If UCase(sTable) = UCase("T_RefFile") Then
                FNum = FNum + 4
                ReDim Preserve FI(FNum)
                FI(FNum - 3).FieldName = "F_SIZE"
                FI(FNum - 3).FieldType = "INT"
                FI(FNum - 3).TableName = "T_RefFile"
                FI(FNum - 2).FieldName = "F_DateEdit"
                FI(FNum - 2).FieldType = "DATETIME"
                FI(FNum - 2).TableName = "T_RefFile"
                FI(FNum - 1).FieldName = "F_DateUpLoad"
                FI(FNum - 1).FieldType = "DATETIME"
                FI(FNum - 1).TableName = "T_RefFile"
                FI(FNum).FieldName = "F_FileData"
                FI(FNum).FieldType = "Image"
                FI(FNum).TableName = "T_RefFile"
            End If
            ' SYS_OutputExcel likewise gets an extra EX_FileData column, of type Image, for the
            ' template file.
            If UCase(sTable) = UCase("SYS_OutputExcel") Then
                FNum = FNum + 1
                ReDim Preserve FI(FNum)
                FI(FNum).FieldName = "EX_FileData"
                FI(FNum).FieldType = "Image"
                FI(FNum).TableName = "SYS_OutputExcel"
            End If

            '' CREATE TABLE文
            sCreateSQL = "CREATE TABLE "
            If Not MdbExpFlg Then
                sCreateSQL = sCreateSQL & "[dbo]." & QuoteIdent(sTable) & " ("
            Else
                sCreateSQL = sCreateSQL & QuoteIdent(sTable) & " ("
            End If
            ' Each column is written as name, type, optional IDENTITY(1,1) when ANum is set, then
            ' NOT NULL or NULL; a comma goes before every column except the first.
            For b = 0 To FNum
                sCreateSQL = sCreateSQL & IIf(b = 0, "", ",")
                sCreateSQL = sCreateSQL & QuoteIdent(FI(b).FieldName)
                sCreateSQL = sCreateSQL & " " & FI(b).FieldType & ""
                If ANum Then
                    If FI(b).AutoNum Then
                        sCreateSQL = sCreateSQL & " IDENTITY(1,1)"
                    End If
                End If
                If FI(b).NoNull Then
                    sCreateSQL = sCreateSQL & " NOT NULL"
                Else
                    sCreateSQL = sCreateSQL & " NULL"
                End If
            Next
            sCreateSQL = sCreateSQL & vbCrLf
            If Not MdbExpFlg Then
                sCreateSQL = sCreateSQL & ") ON [PRIMARY]"
            Else
                sCreateSQL = sCreateSQL & ")"
            End If
            sCreateSQL = sCreateSQL & vbCrLf & vbCrLf & vbCrLf

            '' Primary Kye
            sSQL = "ALTER TABLE "
            If Not MdbExpFlg Then
                sSQL = sSQL & "[dbo]." & QuoteIdent(sTable)
            Else
                sSQL = sSQL & QuoteIdent(sTable)
            End If
            If Not MdbExpFlg Then
                sSQL = sSQL & " WITH NOCHECK ADD"
            Else
                sSQL = sSQL & " ADD"
            End If
            sSQL = sSQL & " CONSTRAINT " & QuoteIdent("PK_" & sTable) & " PRIMARY KEY CLUSTERED ("
            bFirstFlg = True
            For b = 0 To FNum
                If FI(b).PK Then
                    sSQL = sSQL & vbTab & vbCrLf
                    sSQL = sSQL & IIf(bFirstFlg, "", ",")
                    sSQL = sSQL & QuoteIdent(FI(b).FieldName)
                    bFirstFlg = False
                End If
            Next
            sSQL = sSQL & vbCrLf
            If Not MdbExpFlg Then
                sSQL = sSQL & ") ON [PRIMARY]"
            Else
                sSQL = sSQL & ")"
            End If
            sSQL = sSQL & vbCrLf & vbCrLf & vbCrLf
            ' bFirstFlg is still True only if no column is a primary key, in which case no
            ' constraint statement is appended.
            If Not bFirstFlg Then
                sCreateSQL = sCreateSQL & sSQL
            End If


            '' Default
            sSQL = "ALTER TABLE "
            If Not MdbExpFlg Then
                sSQL = sSQL & "[dbo]." & QuoteIdent(sTable)
            Else
                sSQL = sSQL & QuoteIdent(sTable)
            End If
            If Not MdbExpFlg Then
                sSQL = sSQL & " WITH NOCHECK ADD"
            Else
                sSQL = sSQL & " ADD"
            End If
            bFirstFlg = True
            For b = 0 To FNum
                ' Each column with a default gets its own named constraint DF_table_column. The
                ' value is wrapped in quotes only when the SQL type contains CHAR; for example,
                ' ITM_VISIBLE with the value 1 on a numeric column gives DEFAULT (1) FOR
                ' [ITM_VISIBLE].
                If FI(b).DefVal <> "" Then
                    sSQL = sSQL & vbTab & vbCrLf
                    sSQL = sSQL & IIf(bFirstFlg, "", ",")
                    sSQL = sSQL & " CONSTRAINT " & QuoteIdent("DF_" & sTable & "_" & FI(b).FieldName)
                    If InStr(FI(b).FieldType, "CHAR", vbTextCompare) > 0 Then
                        sSQL = sSQL & " DEFAULT ('" & FI(b).DefVal & "') FOR "
                    Else
                        sSQL = sSQL & " DEFAULT (" & FI(b).DefVal & ") FOR "
                    End If
                    sSQL = sSQL & QuoteIdent(FI(b).FieldName)
                    bFirstFlg = False
                End If
            Next
            sSQL = sSQL & vbCrLf & vbCrLf & vbCrLf
            If Not bFirstFlg Then
                sCreateSQL = sCreateSQL & sSQL
            End If

            '' INDEX
            sSQL = "CREATE INDEX "
            sSQL = sSQL & QuoteIdent("IX_" & sTable)
            If Not MdbExpFlg Then
                sSQL = sSQL & " ON [dbo]." & QuoteIdent(sTable) & "("
            Else
                sSQL = sSQL & " ON " & QuoteIdent(sTable) & "("
            End If
            bFirstFlg = True
            For b = 0 To FNum
                If FI(b).IDX Then
                    sSQL = sSQL & vbTab & vbCrLf
                    sSQL = sSQL & IIf(bFirstFlg, "", ",")
                    sSQL = sSQL & QuoteIdent(FI(b).FieldName)
                    bFirstFlg = False
                End If
            Next
            sSQL = sSQL & vbCrLf
            If Not MdbExpFlg Then
                sSQL = sSQL & ") ON [PRIMARY]"
            Else
                sSQL = sSQL & ")"
            End If
            sSQL = sSQL & vbCrLf & vbCrLf & vbCrLf
            If Not bFirstFlg Then
                sCreateSQL = sCreateSQL & sSQL
            End If


            Return sCreateSQL

        Catch ex As Exception
            ' An empty string tells the caller that the statement could not be built.
            Return ""
        Finally
            cmdTMP = Nothing
            rsTMP = Nothing
        End Try

    End Function

    ''' <summary>データベースのデータ数を取得する</summary>
    ''' <param name="CN">ADOコネクション</param>
    ''' <param name="sTBL">テーブル名一覧</param>
    ''' <returns>データ数</returns>
    Public Function GetWdbDataCount(ByVal CN As OleDbConnection, _
                               ByVal sTBL() As String) As Integer

        Dim cmdTMP As OleDbCommand
        Dim rsTMP As OleDbDataReader
        Dim i As Integer
        Dim lngCnt As Integer = 0

        Try
            Dim sSQL As String

            cmdTMP = CN.CreateCommand

            '' テーブル分ループ
            For i = 0 To UBound(sTBL)
                sSQL = "SELECT COUNT(*) AS CNT FROM " & QuoteIdent(sTBL(i))
                cmdTMP.CommandText = sSQL
                rsTMP = cmdTMP.ExecuteReader
                If rsTMP.Read Then
                    lngCnt = lngCnt + cDBstr.dbInt(rsTMP("CNT"))
                End If
                rsTMP.Close()
            Next

            Return lngCnt

        Catch ex As Exception
            Return 0
        Finally
            cmdTMP = Nothing
            rsTMP = Nothing
        End Try

    End Function

    ''' <summary>[SQL]データ型を取得する </summary>
    ''' <param name="dType">    テーブル定義から取得したSQLデータ型 </param>
    ''' <param name="dSize">    テーブル定義から取得した最大サイズ </param>
    Public Function GetSQLType(ByVal dType As String, ByVal dSize As Integer, Optional ByVal MdbExpFlg As Boolean = False) As String
        ' Maps a .NET type name from the reader to SQL text. Int64 is narrowed to INT, and both
        ' Double and Single become FLOAT. A text column under 10000 characters becomes
        ' NVARCHAR(n); a longer one becomes NVARCHAR(MAX), or MEMO when targeting Access. Any
        ' other name, such as Decimal or Guid, returns an empty string, and the column is then
        ' written without a type.
        Try
            Select Case UCase(dType) 'SQLServer
                Case UCase("Double"), UCase("Single")
                    Return "FLOAT"
                Case UCase("Int64"), UCase("Int32")
                    Return "INT"
                Case UCase("Int16")
                    Return "SMALLINT"
                Case UCase("Byte")
                    Return "TINYINT"
                Case UCase("Boolean")
                    Return "BIT"
                Case UCase("Char"), UCase("String")
                    If dSize < 10000 Then
                        Return "NVARCHAR(" & dSize & ")"
                    Else
                        If Not MdbExpFlg Then
                            Return "NVARCHAR(MAX)"
                        Else
                            Return "MEMO"
                        End If
                    End If
                Case UCase("DateTime")
                    Return "DATETIME"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary> 識別子を角括弧で囲む </summary>
    Private Function QuoteIdent(ByVal sName As String) As String
        ' Closing brackets are doubled so the name stays one identifier; for example, A]B becomes
        ' [A]]B].
        Return "[" & Replace(sName, "]", "]]") & "]"
    End Function

    ''' <summary>PKの項目を取得する</summary>
    ''' <param name="sTB">      [WDB]テーブル </param>
    ''' <param name="sPK">      PK項目を格納する配列 </param>
    Public Sub GetWDB_PKList(ByVal sTB As String, _
                                ByRef sPK() As String)
        ' Collects every pFld_PK entry whose table matches sTB, case-insensitively, in table
        ' order; for example, SYS_SaveSchItem gives {SV_ID, SV_Order}. If nothing matches, sPK
        ' stays a one-slot array holding Nothing.
        Dim i As Integer
        Dim iPointer As Integer
        Try
            iPointer = 0
            ReDim sPK(0)
            For i = 1 To UBound(pFld_PK)
                If UCase(sTB) = UCase(pFld_PK(i).TableName) Then
                    ReDim Preserve sPK(iPointer)
                    sPK(iPointer) = pFld_PK(i).FieldName
                    iPointer = iPointer + 1
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary> PK項目かどうか判断する </summary>
    ''' <param name="sTB">      [WDB]テーブル </param>
    ''' <param name="sFD">      [WDB]項目名 </param>
    ''' <returns>          true:PK </returns>
    Public Function IsWDB_PK(ByVal sTB As String, _
                              ByVal sFD As String) As Boolean
        ' Case-insensitive linear search of pFld_PK for a table and column pair.
        Dim i As Integer
        Try
            For i = 1 To UBound(pFld_PK)
                If UCase(sTB) = UCase(pFld_PK(i).TableName) And UCase(sFD) = UCase(pFld_PK(i).FieldName) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary> NOT NULL項目かどうか判断する </summary>
    ''' <param name="sTB">      [WDB]テーブル </param>
    ''' <param name="sFD">      [WDB]項目名 </param>
    ''' <returns>          true:NOT NULL </returns>
    Public Function IsWDB_NONULL(ByVal sTB As String, _
                              ByVal sFD As String) As Boolean
        ' Case-insensitive search of pFld_NoNull; GetCreateSQL calls it only for columns that are
        ' not primary keys.
        Dim i As Integer
        Try
            For i = 1 To UBound(pFld_NoNull)
                If UCase(sTB) = UCase(pFld_NoNull(i).TableName) And UCase(sFD) = UCase(pFld_NoNull(i).FieldName) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary> INDEX項目かどうか判断する </summary>
    ''' <param name="sTB">      [WDB]テーブル </param>
    ''' <param name="sFD">      [WDB]項目名 </param>
    ''' <returns>          true:INDEX </returns>
    Public Function IsWDB_IDX(ByVal sTB As String, _
                              ByVal sFD As String) As Boolean
        ' Case-insensitive search of pFld_IDX; primary key columns are indexed whether or not they
        ' appear here.
        Dim i As Integer
        Try
            For i = 1 To UBound(pFld_IDX)
                If UCase(sTB) = UCase(pFld_IDX(i).TableName) And UCase(sFD) = UCase(pFld_IDX(i).FieldName) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary> AutoNumber項目かどうか判断する </summary>
    ''' <param name="sTB">      [WDB]テーブル </param>
    ''' <param name="sFD">      [WDB]項目名 </param>
    ''' <returns>          true:自動番号 </returns>
    Public Function IsWDB_ANUM(ByVal sTB As String, _
                               Optional ByVal sFD As String = "" _
                              ) As Boolean
        ' When sFD is empty, only the table name is compared, so the answer is whether the table
        ' has any autonumber column; otherwise both table and column must match.
        Dim i As Integer
        Try
            For i = 1 To UBound(pFld_ANum)
                '' テーブルかつフィールド
                If sFD <> "" Then
                    If UCase(sTB) = UCase(pFld_ANum(i).TableName) And UCase(sFD) = UCase(pFld_ANum(i).FieldName) Then
                        Return True
                    End If
                Else
                    If UCase(sTB) = UCase(pFld_ANum(i).TableName) Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary> Default値を取得する </summary>
    ''' <param name="sTB">      [WDB]テーブル </param>
    ''' <param name="sFD">      [WDB]項目名 </param>
    ''' <returns>          Default値 (該当なし:空白) </returns>
    Public Function GetWDB_DEF(ByVal sTB As String, _
                              ByVal sFD As String) As Object
        ' Returns the DefVal of the first matching pFld_Def entry, or an empty string, which
        ' GetCreateSQL reads as "no default".
        Dim i As Integer
        Try
            For i = 1 To UBound(pFld_Def)
                If UCase(sTB) = UCase(pFld_Def(i).TableName) And UCase(sFD) = UCase(pFld_Def(i).FieldName) Then
                    Return pFld_Def(i).DefVal
                End If
            Next
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary> キャンセルボタン         </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only sets the flag; the running transfer loop reads it after its current row and stops.
        Try
            pCancel = True
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary> 新規作成 </summary>
    Public Sub New()
        ' WORK is a 1-based cursor for filling each rule table; each ReDim gives exactly one slot
        ' per entry plus the unused slot 0.
        Dim WORK As Integer

        ' InitializeComponent() は、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Try

            ''PK配列設定
            '' Mdb→SQLでの取得条件なし またPKとして扱う
            '' Mdb→SQLの時にTableにCreate
            '' Primary_Key
            WORK = 1
            ' Primary key rules; a table with a composite key, such as SYS_ItemSelectList, has one
            ' entry per key column.
            ReDim pFld_PK(17)
            pFld_PK(WORK).TableName = "T_MainInfo"
            pFld_PK(WORK).FieldName = "M_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "T_MainRelationInfo"
            pFld_PK(WORK).FieldName = "R_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "T_RefFile"
            pFld_PK(WORK).FieldName = "F_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_ItemInfo"
            pFld_PK(WORK).FieldName = "ITM_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_ItemSelectList"
            pFld_PK(WORK).FieldName = "ITM_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_ItemSelectList"
            pFld_PK(WORK).FieldName = "LST_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_Configuration"
            pFld_PK(WORK).FieldName = "CNF_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_Operation_Log"
            pFld_PK(WORK).FieldName = "OL_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_FolderInfo"
            pFld_PK(WORK).FieldName = "FD_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_SaveName"
            pFld_PK(WORK).FieldName = "SV_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_SaveSchItem"
            pFld_PK(WORK).FieldName = "SV_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_SaveSchItem"
            pFld_PK(WORK).FieldName = "SV_Order"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_SaveDispItem"
            pFld_PK(WORK).FieldName = "SV_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_SaveDispItem"
            pFld_PK(WORK).FieldName = "SV_Order"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "T_USER"
            pFld_PK(WORK).FieldName = "U_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_OutputExcel"
            pFld_PK(WORK).FieldName = "EX_ID"
            WORK = WORK + 1
            pFld_PK(WORK).TableName = "SYS_EditInfo"
            pFld_PK(WORK).FieldName = "ED_ID"

            ''NoNull配列設定
            WORK = 1
            ' Columns that GetCreateSQL marks NOT NULL in addition to primary key columns.
            ReDim pFld_NoNull(12)
            pFld_NoNull(WORK).TableName = "SYS_ItemInfo"
            pFld_NoNull(WORK).FieldName = "ITM_KIND"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_ItemInfo"
            pFld_NoNull(WORK).FieldName = "ITM_NAME"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_ItemInfo"
            pFld_NoNull(WORK).FieldName = "ITM_TYPE"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_Operation_Log"
            pFld_NoNull(WORK).FieldName = "OL_Date"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_Operation_Log"
            pFld_NoNull(WORK).FieldName = "OL_Type"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_Operation_Log"
            pFld_NoNull(WORK).FieldName = "OL_Memo"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_Operation_Log"
            pFld_NoNull(WORK).FieldName = "OL_PcName"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_FolderInfo"
            pFld_NoNull(WORK).FieldName = "FD_Field1"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_SaveName"
            pFld_NoNull(WORK).FieldName = "SV_Kind"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_SaveSchItem"
            pFld_NoNull(WORK).FieldName = "ITM_ID"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "SYS_SaveDispItem"
            pFld_NoNull(WORK).FieldName = "ITM_ID"
            WORK = WORK + 1
            pFld_NoNull(WORK).TableName = "T_USER"
            pFld_NoNull(WORK).FieldName = "U_Name"

            ''INDEX配列設定
            WORK = 1
            ' Columns added to each table's single composite index.
            ReDim pFld_IDX(9)
            pFld_IDX(WORK).TableName = "T_MainInfo"
            pFld_IDX(WORK).FieldName = "M_NAME"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "T_MainInfo"
            pFld_IDX(WORK).FieldName = "M_NAMEKANA"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "T_MainRelationInfo"
            pFld_IDX(WORK).FieldName = "M_ID"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "T_RefFile"
            pFld_IDX(WORK).FieldName = "M_ID"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "SYS_Operation_Log"
            pFld_IDX(WORK).FieldName = "OL_Date"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "SYS_Operation_Log"
            pFld_IDX(WORK).FieldName = "OL_Type"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "SYS_Operation_Log"
            pFld_IDX(WORK).FieldName = "OL_Memo"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "SYS_Operation_Log"
            pFld_IDX(WORK).FieldName = "OL_PcName"
            WORK = WORK + 1
            pFld_IDX(WORK).TableName = "T_USER"
            pFld_IDX(WORK).FieldName = "U_Name"

            ''AutoNum
            WORK = 1
            ' Columns that get IDENTITY(1,1) when GetCreateSQL is called with ANum True, and whose
            ' tables make IsWDB_ANUM(table) return True.
            ReDim pFld_ANum(5)
            pFld_ANum(WORK).TableName = "T_MainInfo"
            pFld_ANum(WORK).FieldName = "M_ID"
            WORK = WORK + 1
            pFld_ANum(WORK).TableName = "T_MainRelationInfo"
            pFld_ANum(WORK).FieldName = "R_ID"
            WORK = WORK + 1
            pFld_ANum(WORK).TableName = "T_RefFile"
            pFld_ANum(WORK).FieldName = "F_ID"
            WORK = WORK + 1
            pFld_ANum(WORK).TableName = "SYS_Operation_Log"
            pFld_ANum(WORK).FieldName = "OL_ID"
            WORK = WORK + 1
            pFld_ANum(WORK).TableName = "SYS_ItemInfo"
            pFld_ANum(WORK).FieldName = "ITM_ID"

            ''Default
            ReDim pFld_Def(5)
            WORK = 1
            pFld_Def(WORK).TableName = "SYS_ItemInfo"
            pFld_Def(WORK).FieldName = "ITM_VISIBLE"
            pFld_Def(WORK).DefVal = "1"
            WORK = WORK + 1
            pFld_Def(WORK).TableName = "SYS_ItemInfo"
            pFld_Def(WORK).FieldName = "ITM_EDIT"
            pFld_Def(WORK).DefVal = "1"
            WORK = WORK + 1
            pFld_Def(WORK).TableName = "SYS_ItemInfo"
            pFld_Def(WORK).FieldName = "ITM_NULL"
            pFld_Def(WORK).DefVal = "1"

        Catch ex As Exception
        End Try

    End Sub

End Class
