' Shared helpers for a database whose records are main rows in T_MainInfo, with related history
' rows in T_MainRelationInfo, attached files in T_RefFile and Excel report templates in
' SYS_OutputExcel, all described by item definitions in SYS_ItemInfo. Many functions open a
' command on the global connection gDB.DB or take one from the caller, build SQL text, and read a
' single value or a list. Failures are reported by returning a default such as -1, "" or False, or
' by showing a message box. Item arrays loaded by GetItemInfo drive the grid setup in SetEltData
' and SetEltData2, the worksheet copy in SetELTtoST and the report fill in OutputExcelReport.
' Other parts handle schema migration by a stored version string, SQL Server connection, backup
' and restore, moving .wdb files to and from SQL Server, per-field row heights kept in the
' registry, operation logging and the trial period check.
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Path

Imports GrapeCity.Win.ElTabelle.Editors
Imports SpreadsheetGear
Imports JRO

Module modWDBFunc
#Region "ログタイプ列挙"
    ''' <summary>
    ''' LOGTYPE values are stored as OL_Type in SYS_Operation_Log by SetOPLog. With default
    ''' numbering LOGIN is 0, OUTPUT 1 and EDIT 2, and GetLoginUser filters on OL_Type = 0, so
    ''' reordering the members changes which log rows count as logins.
    ''' </summary>
    Public Enum LOGTYPE
        LOGIN
        OUTPUT
        EDIT
    End Enum
#End Region

#Region "WDB関連"
    '************************************************
    ' 機能：項目情報の取得
    '　引数：pIInfo 項目情報配列 IKind 項目区分
    '　戻値：なし
    '************************************************
    Public Sub GetItemInfo(ByRef pIInfo() As clsItemInfo, ByVal IKind As Integer)
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            CMD = gDB.DB.CreateCommand

            ' pIInfo is cleared first, so a failure in the ID query leaves the caller with Nothing
            ' rather than the array passed in.
            pIInfo = Nothing

            Dim sql As String
            ' IDs are collected and the reader is closed before any clsItemInfo is loaded. Each
            ' ReadData then runs its own query on gDB.DB with no reader still open on that
            ' connection.
            sql = "SELECT ITM_ID FROM SYS_ItemInfo"
            sql = sql & " WHERE ITM_KIND = " & IKind
            sql = sql & " ORDER BY ITM_ORDER"
            CMD.CommandText = sql

            RD = CMD.ExecuteReader

            Dim i As Integer = 0
            ' pIID starts as an empty array (UBound -1) and grows by one slot per row, so its
            ' order is the ITM_ORDER order from the query.
            Dim pIID(-1) As Integer
            While RD.Read
                ReDim Preserve pIID(i)
                pIID(i) = dbInt(RD("ITM_ID"))
                i += 1
            End While

            RD.Close()

            ' A kind with no items gives an empty array, not Nothing.
            ReDim pIInfo(UBound(pIID))
            For i = 0 To UBound(pIID)
                ReDim Preserve pIInfo(i)
                pIInfo(i) = New clsItemInfo
                ' Each item loads its own row by ID, which is one extra query per item; index i
                ' keeps the ITM_ORDER position.
                pIInfo(i).ReadData(gDB.DB, pIID(i))
            Next
        Catch ex As Exception
            ' Errors are shown, not rethrown. pIInfo may then be Nothing or hold only the items
            ' loaded before the failure.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Sub

    '************************************************
    ' 機能：メインと対応で見つけたＩＤの行名を返す
    '　引数：MIDor対応ID
    '　戻値：行名
    '************************************************
    Public Function GetMNamefromMID(ByVal iMID As Integer) As String
        ' Returns "" when no main row has this ID or when the query fails. The ID is concatenated
        ' into the SQL as a number.
        GetMNamefromMID = ""

        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            CMD = gDB.DB.CreateCommand

            Dim sql As String
            sql = "SELECT M_NAME FROM T_MainInfo"
            sql = sql & " WHERE M_ID = " & iMID
            CMD.CommandText = sql

            RD = CMD.ExecuteReader
            If RD.Read Then
                GetMNamefromMID = dbStr(RD("M_NAME"))
            End If
            RD.Close()

        Catch ex As Exception
            GetMNamefromMID = ""
        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up the main record that owns relation row RID. The empty Catch keeps the initial
    ''' value, so -1 means either no such row or a failed query.
    ''' </summary>
    Public Function GetMIDfromRID(ByVal RID As Integer) As Integer
        GetMIDfromRID = -1

        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            CMD = gDB.DB.CreateCommand

            Dim sql As String
            sql = "SELECT M_ID FROM T_MainRelationInfo"
            sql = sql & " WHERE R_ID = " & RID
            CMD.CommandText = sql

            RD = CMD.ExecuteReader
            If RD.Read Then
                GetMIDfromRID = dbInt(RD("M_ID"))
            End If
            RD.Close()

        Catch ex As Exception
        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetMIDfromRID for a file row: -1 for an unknown F_ID or a failed query.
    ''' </summary>
    Public Function GetMIDfromFID(ByVal FID As Integer) As Integer
        GetMIDfromFID = -1

        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            CMD = gDB.DB.CreateCommand

            Dim sql As String
            sql = "SELECT M_ID FROM T_RefFile"
            sql = sql & " WHERE F_ID = " & FID
            CMD.CommandText = sql

            RD = CMD.ExecuteReader
            If RD.Read Then
                GetMIDfromFID = dbInt(RD("M_ID"))
            End If
            RD.Close()

        Catch ex As Exception
        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns F_FileName as stored. Rows written by UpDateRefFile hold GetFileName of the source
    ''' path, but its DELETE also matches rows that hold a full path.
    ''' </summary>
    Public Function GetPathfromFID(ByVal FID As Integer) As String
        GetPathfromFID = ""

        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            CMD = gDB.DB.CreateCommand

            Dim sql As String
            sql = "SELECT F_FileName FROM T_RefFile"
            sql = sql & " WHERE F_ID = " & FID
            CMD.CommandText = sql

            RD = CMD.ExecuteReader
            If RD.Read Then
                GetPathfromFID = dbStr(RD("F_FileName"))
            End If
            RD.Close()

        Catch ex As Exception
        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Function

    '項目リストの並び順を変更する
    Public Sub ChangeItemNo(ByRef pIInfo() As clsItemInfo, ByVal LI As clsListItem)
        Try
            Dim i As Integer
            ' cI keeps the old array while pIInfo is rebuilt in the order of LI's 1-based ItemID
            ' list. Each listed ID takes the first item with that ITM_ID, IDs with no match are
            ' skipped, and items not listed in LI are dropped. Example: old IDs 5, 7, 9 with LI
            ' listing 9 then 5 give pIInfo = [9, 5].
            Dim cI() As clsItemInfo = pIInfo
            Dim c2 As Integer = -1

            ' With LI.ItemCount = 0 the loop never runs, so the result is a one-slot array holding
            ' Nothing, not an empty array.
            ReDim pIInfo(0)

            For i = 1 To LI.ItemCount
                For s = 0 To UBound(cI)
                    If LI.ItemID(i) = cI(s).Item("ITM_ID") Then
                        c2 += 1
                        ReDim Preserve pIInfo(c2)
                        pIInfo(c2) = cI(s)
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '*******************************************
    ' 機能：項目名の重複をチェック
    '　引数：LI 項目情報  IKind 項目区分
    '　戻値：true 同じ項目名が存在 ，false 存在せず
    '*******************************************
    Public Function CheckItemName(ByVal LI As clsListItem, ByVal IKind As Integer) As Boolean
        ' Each listed item's current name is read back from SYS_ItemInfo by its ID, then
        ' IsItemName checks it against the other items of the same kind. The first clash shows a
        ' message and returns True, so later items are not checked.
        Try
            Dim i As Integer

            Dim sMsg As String
            Dim sItemName As String

            Dim p As Integer = -1

            For i = 1 To LI.ItemCount
                sItemName = GetItemName(LI.ItemID(i))

                '同じ項目名が存在するかチェック
                If IsItemName(sItemName, LI.ItemID(i), IKind) Then
                    ' IKind 0 is named main information in the message; any other value is named
                    ' relation information.
                    If IKind = 0 Then
                        sMsg = "メイン情報の項目名に"
                    Else
                        sMsg = "関連情報の項目名に"
                    End If
                    sMsg = sMsg & "重複している項目名が存在しています。"
                    sMsg = sMsg & "項目名の修正をしてください。"

                    MsgBox(sMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            ' An exception returns False, the same answer as no duplicate.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when at least one installed printer is reported. Otherwise the function's default of
    ''' False is returned, including after an error.
    ''' </summary>
    Private Function IsPrinter() As Boolean
        Try
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
                IsPrinter = True
            End If
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region "DB関連"

    '*******************************************
    ' 機能：パッチファイルの内容に従って、モジュールの更新を行う
    ' 　引数：CN 操作対象のコネクション
    ' 　戻値：true 正常終了 false 異常終了
    '*******************************************
    Public Function UpdateDB(ByVal CN As OleDbConnection) As Boolean
        ' Migrates the schema of the database on CN step by step, starting from the version string
        ' stored under DBVERSION in SYS_Configuration. Returns True only after every needed step
        ' and the version update are committed.
        Dim CMDT As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Dim sSQL As String = ""
        Dim oErr As String = ""
        Dim DBVer As String = ""

        Try
            UpdateDB = False

            CMDT = CN.CreateCommand

            'バージョン確認
            sSQL = "SELECT CNF_Value FROM SYS_Configuration WHERE CNF_ID = 'DBVERSION'"
            ' DBVer stays "" when no DBVERSION row exists. An empty string sorts before every
            ' step's version string, so in that case all steps run.
            CMDT.CommandText = sSQL
            RD = CMDT.ExecuteReader
            If RD.Read Then
                DBVer = dbStr(RD("CNF_Value"))
            End If
            ' The reader is closed before BeginTransaction and before any DDL runs on the same
            ' connection.
            RD.Close()

            ' All migration steps and the final version update share one transaction on CMDT. Any
            ' failing statement jumps to Catch, and Finally rolls back because Transaction is
            ' still set.
            CMDT.Transaction = CN.BeginTransaction

            '**********************************************
            '区部のテーブル拡張　　2.0.0.0→2.1.0.2
            '**********************************************
            If DBVer < "01.02" Then
                ' Versions are compared as strings, so they must keep the two-digit "NN.NN" form.
                ' Example: a stored "02.01" skips this step and the next, then runs only the 02.02
                ' and 02.03 steps.
                sSQL = "CREATE TABLE SYS_SaveName ("
                sSQL = sSQL & " SV_ID int NOT NULL"
                sSQL = sSQL & " ,SV_Kind Tinyint NOT NULL"
                sSQL = sSQL & " ,SV_Name Nvarchar(50) NULL"
                sSQL = sSQL & " ,FD_ID Smallint NULL"
                sSQL = sSQL & " ,SV_SView Bit"
                sSQL = sSQL & ")"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_SaveName ADD"
                sSQL = sSQL & " CONSTRAINT PK_SYS_SaveName PRIMARY KEY CLUSTERED (SV_ID)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                ' SYS_SaveName is created with two item tables, SYS_SaveSchItem and
                ' SYS_SaveDispItem. Both are keyed by SV_ID plus SV_Order, so one saved entry owns
                ' an ordered list of rows in each.
                sSQL = "CREATE TABLE SYS_SaveSchItem ("
                sSQL = sSQL & " SV_ID int NOT NULL"
                sSQL = sSQL & " ,SV_Order Smallint NOT NULL"
                sSQL = sSQL & " ,ITM_ID Smallint NOT NULL"
                sSQL = sSQL & " ,SV_Agree Tinyint NULL"
                sSQL = sSQL & " ,SV_Word Nvarchar(255) NULL"
                sSQL = sSQL & ")"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_SaveSchItem ADD"
                sSQL = sSQL & " CONSTRAINT PK_SYS_SaveSchItem PRIMARY KEY CLUSTERED (SV_ID,SV_Order)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "CREATE TABLE SYS_SaveDispItem ("
                sSQL = sSQL & " SV_ID int NOT NULL"
                sSQL = sSQL & " ,SV_Order Smallint NOT NULL"
                sSQL = sSQL & " ,ITM_ID Smallint NOT NULL"
                sSQL = sSQL & " ,SV_Sort Tinyint NULL"
                sSQL = sSQL & " ,SV_SortNum Smallint NULL"
                sSQL = sSQL & " ,SV_Width DOUBLE NULL"
                sSQL = sSQL & ")"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_SaveDispItem ADD"
                sSQL = sSQL & " CONSTRAINT PK_SYS_SaveDispItem PRIMARY KEY CLUSTERED (SV_ID,SV_Order)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                ' DBVer is advanced after each step. The next If then sees the new version, and
                ' the final UPDATE writes the highest version reached.
                DBVer = "01.02"
            End If

            '**********************************************
            ' ワードの列の拡張　　2.1.0.2
            '**********************************************
            If DBVer < "02.01" Then

                '検索条件表の一致項目の更新
                sSQL = "SELECT SS.SV_ID, SS.SV_Order, SS.SV_Agree, II.ITM_TYPE FROM SYS_SaveSchItem SS"
                ' Saved search rows are renumbered by item type before the views and column
                ' changes below. The inner join leaves out rows whose ITM_ID has no SYS_ItemInfo
                ' entry, so those rows keep their SV_Agree.
                sSQL = sSQL & " INNER JOIN SYS_ItemInfo II ON SS.ITM_ID = II.ITM_ID"
                CMDT.CommandText = sSQL

                RD = CMDT.ExecuteReader

                Dim i As Integer = 0

                Dim SID() As Integer
                Dim SOD() As Integer
                Dim SAG() As Integer
                Dim IT() As Integer

                ' These arrays are 1-based: index 0 is a placeholder and the loop below reads from
                ' 1.
                ReDim SID(0), SOD(0), SAG(0), IT(0)

                While RD.Read
                    i += 1
                    ReDim Preserve SID(i)
                    ReDim Preserve SOD(i)
                    ReDim Preserve SAG(i)
                    ReDim Preserve IT(i)
                    SID(i) = dbInt(RD("SV_ID"))
                    SOD(i) = dbInt(RD("SV_Order"))
                    SAG(i) = dbInt(RD("SV_Agree"))
                    IT(i) = dbInt(RD("ITM_TYPE"))
                End While

                ' All rows are buffered and the reader is closed before the UPDATEs, which run on
                ' the same command.
                RD.Close()

                For i = 1 To UBound(SID)
                    sSQL = ""
                    Dim iNumAgree As Integer
                    Dim iFlgAgree As Integer
                    ' Renumbering by type: text and memo change value 3 to 6, number, date and
                    ' time shift 1 to 5 up by one (3 becomes 4), and flags shift 1 to 2 up by six
                    ' (2 becomes 8). Other types and values are left as they are.
                    Select Case IT(i)
                        Case cDBstr.FTYPE.TStr, cDBstr.FTYPE.TMemo
                            If SAG(i) = 3 Then   '文字列
                                sSQL = "UPDATE SYS_SaveSchItem SET SV_Agree = 6 WHERE SV_ID = " & SID(i) & " AND SV_Order = " & SOD(i)
                            End If
                        Case cDBstr.FTYPE.TNun, cDBstr.FTYPE.TDate, cDBstr.FTYPE.TTime
                            If SAG(i) >= 1 And SAG(i) <= 5 Then  '数値・日付
                                iNumAgree = SAG(i) + 1
                                sSQL = "UPDATE SYS_SaveSchItem SET SV_Agree = " & iNumAgree & " WHERE SV_ID = " & SID(i) & " AND SV_Order = " & SOD(i)
                            End If
                        Case cDBstr.FTYPE.TBit
                            If SAG(i) >= 1 And SAG(i) <= 2 Then   'フラグ
                                iFlgAgree = SAG(i) + 6
                                sSQL = "UPDATE SYS_SaveSchItem SET SV_Agree = " & iFlgAgree & " WHERE SV_ID = " & SID(i) & " AND SV_Order = " & SOD(i)
                            End If
                    End Select
                    ' Rows whose value needs no change leave sSQL empty and issue no statement.
                    If sSQL <> "" Then
                        CMDT.CommandText = sSQL
                        CMDT.ExecuteNonQuery()
                    End If
                Next

                ' These views join with T_MainInfo.* and the other table's *. UpDateView drops and
                ' recreates the same two views with explicit column lists.
                sSQL = "CREATE VIEW V_MainRelationInfo AS "
                sSQL = sSQL & "SELECT T_MainInfo.*, T_MainRelationInfo.* FROM T_MainInfo INNER JOIN T_MainRelationInfo ON T_MainInfo.M_ID=T_MainRelationInfo.M_ID"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "CREATE VIEW V_MainFileInfo AS "
                sSQL = sSQL & "SELECT T_MainInfo.*, T_RefFile.* FROM T_MainInfo INNER JOIN T_RefFile ON T_MainInfo.M_ID=T_RefFile.M_ID"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                '行名を255文字に増やす
                sSQL = "ALTER TABLE T_MainInfo ADD M_NAME_TEMP TEXT(255) NULL"
                ' M_NAME is widened to TEXT(255) by copying through M_NAME_TEMP. The index on
                ' M_NAME is dropped first so the column can be dropped, and it is recreated on the
                ' new column before the data is copied back.
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "UPDATE T_MainInfo SET M_NAME_TEMP = M_NAME"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "DROP INDEX M_NAME ON T_MainInfo"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE T_MainInfo DROP COLUMN M_NAME"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE T_MainInfo ADD M_NAME TEXT(255) NULL"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "CREATE INDEX M_NAME ON T_MainInfo(M_NAME)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "UPDATE T_MainInfo SET M_NAME = M_NAME_TEMP"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE T_MainInfo DROP COLUMN M_NAME_TEMP"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                DBVer = "02.01"
            End If

            '**********************************************
            ' ユーザーテーブルの追加、関連項目の追加　　2.1.1.0
            '**********************************************
            If DBVer < "02.02" Then

                'ユーザーテーブル追加
                sSQL = "CREATE TABLE T_USER ("
                ' Adds T_USER and seeds user 0 with U_KIND 0, which UKindText labels as system
                ' administrator. U_Pass is NULL for this user.
                sSQL = sSQL & " U_ID int NOT NULL"
                sSQL = sSQL & " ,U_Name Nvarchar(50) NOT NULL"
                sSQL = sSQL & " ,U_Pass Nvarchar(100) NULL"
                sSQL = sSQL & " ,U_Group Nvarchar(50) NULL"
                sSQL = sSQL & " ,U_ORDER Smallint NULL"
                sSQL = sSQL & " ,U_KIND Smallint NULL"
                sSQL = sSQL & " ,U_Memo MEMO NULL"
                sSQL = sSQL & ")"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE T_USER ADD"
                sSQL = sSQL & " CONSTRAINT PK_T_USER PRIMARY KEY CLUSTERED (U_ID)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "INSERT INTO T_USER(U_ID,U_Name,U_Pass,U_Group,U_ORDER,U_KIND)"
                sSQL = sSQL & " VALUES(0,'システム管理者',NULL,'システム',0,0)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                '検索表のユーザーＩＤ
                sSQL = "ALTER TABLE SYS_SaveName ADD U_ID int NULL"
                ' Saved searches gain an owning user. The operation log gains operator and record
                ' columns, which SetOPLog fills.
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                'ログにユーザー・ＩＤ追加
                sSQL = "ALTER TABLE SYS_Operation_Log ADD OL_Operator Nvarchar(50) NULL"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_Operation_Log ADD OL_MID int NULL"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_Operation_Log ADD OL_RID int NULL"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                '帳票テーブル追加
                sSQL = "CREATE TABLE SYS_OutputExcel ("
                ' SYS_OutputExcel holds report templates that SetOutputMenu lists in EX_Order
                ' order and OutputExcelReport opens by EX_ID.
                sSQL = sSQL & " EX_ID int NOT NULL"
                sSQL = sSQL & " ,EX_Title Nvarchar(50) NULL"
                sSQL = sSQL & " ,EX_Order int NULL"
                sSQL = sSQL & " ,EX_FileName Nvarchar(255) NULL"  '拡張なし
                sSQL = sSQL & ")"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_OutputExcel ADD"
                sSQL = sSQL & " CONSTRAINT PK_SYS_OutputExcel PRIMARY KEY CLUSTERED (EX_ID)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                '編集情報テーブル追加
                sSQL = "CREATE TABLE SYS_EditInfo ("
                ' SYS_EditInfo rows mark a main or relation record as being edited. CheckEditMID
                ' and CheckEditRID look them up by ED_MID and ED_RID.
                sSQL = sSQL & " ED_ID int NOT NULL"
                sSQL = sSQL & " ,ED_Date DATETIME NULL"
                sSQL = sSQL & " ,ED_PcName Nvarchar(255) NULL"
                sSQL = sSQL & " ,ED_Operator Nvarchar(50) NULL"
                sSQL = sSQL & " ,ED_MID int NULL"
                sSQL = sSQL & " ,ED_RID int NULL"
                sSQL = sSQL & ")"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE SYS_EditInfo ADD"
                sSQL = sSQL & " CONSTRAINT PK_SYS_EditInfo PRIMARY KEY CLUSTERED (ED_ID)"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                DBVer = "02.02"
            End If

            '**********************************************
            ' ユーザー、パスワードの追加オプション　　2.1.2.0
            '**********************************************
            If DBVer < "02.03" Then

                'ユーザーに関連項目追加
                sSQL = "ALTER TABLE T_USER ADD U_OPTION1 int NULL"
                ' Two optional user columns are added; nothing in this module reads them.
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                sSQL = "ALTER TABLE T_USER ADD U_OPTION2 Nvarchar(50) NULL"
                CMDT.CommandText = sSQL
                CMDT.ExecuteNonQuery()

                DBVer = "02.03"
            End If

            ' The version row is written inside the same transaction, so the stored version
            ' changes only if every step before it succeeded.
            sSQL = "UPDATE SYS_Configuration SET"
            sSQL = sSQL & " CNF_Value = '" & DBVer & "'"
            sSQL = sSQL & " WHERE CNF_ID = 'DBVERSION'"
            CMDT.CommandText = sSQL
            CMDT.ExecuteNonQuery()

            CMDT.Transaction.Commit()
            ' Clearing Transaction after Commit stops Finally from rolling back a transaction that
            ' is already committed.
            CMDT.Transaction = Nothing

            UpdateDB = True

        Catch ex As Exception
            ' Any failure returns False; the exception text is not kept.
            UpdateDB = False

        Finally
            ' Finally closes a reader left open by a failure in mid-read, then rolls back when a
            ' transaction was begun but not committed.
            If Not RD Is Nothing Then
                If Not RD.IsClosed Then
                    RD.Close()
                End If
            End If
            If Not CMDT.Transaction Is Nothing Then
                CMDT.Transaction.Rollback()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Recreates the two join views from the current item list. Returns "" on success or the
    ''' exception message.
    ''' </summary>
    Public Function UpDateView(ByVal cmd As OleDbCommand, Optional ByVal NewFlg As Boolean = False) As String
        Dim RD As OleDbDataReader = Nothing

        Dim sSQL As String = ""

        Try
            Dim i As Integer = 0

            ' ITM_FIELD of every item of both kinds is collected. ItemList is 1-based with index 0
            ' unused.
            sSQL = "SELECT ITM_FIELD,ITM_KIND FROM SYS_ItemInfo"
            cmd.CommandText = sSQL
            RD = cmd.ExecuteReader

            Dim ItemList() As String
            ReDim ItemList(0)
            While RD.Read
                i += 1
                ReDim Preserve ItemList(i)
                ItemList(i) = dbStr(RD("ITM_FIELD"))
            End While
            RD.Close()

            If Not NewFlg Then
                '関連表のビュー
                DeleteView(cmd, "V_MainRelationInfo")
            End If

            ' NewFlg skips the DROP for a database where the views do not exist yet. DeleteView
            ' swallows its own failure anyway. Example: fields F1 and F2 give SELECT
            ' T_MainInfo.M_ID, T_MainRelationInfo.R_ID, F1, F2. The fields are inserted
            ' unqualified, so each name must resolve to a single column across both tables.
            sSQL = "CREATE VIEW V_MainRelationInfo AS "
            sSQL = sSQL & "SELECT T_MainInfo.M_ID, T_MainRelationInfo.R_ID"
            For i = 1 To UBound(ItemList)
                sSQL = sSQL & ", " & ItemList(i)
            Next
            sSQL = sSQL & " FROM T_MainInfo INNER JOIN T_MainRelationInfo ON T_MainInfo.M_ID=T_MainRelationInfo.M_ID"
            cmd.CommandText = sSQL
            cmd.ExecuteNonQuery()

            If Not NewFlg Then
                'ファイルのビューの作成
                DeleteView(cmd, "V_MainFileInfo")
            End If

            sSQL = "CREATE VIEW V_MainFileInfo AS "
            ' The file view takes all main columns plus only F_ID and F_FileName, leaving out
            ' F_FileData, and repeats M_ID under the alias DAMY.
            sSQL = sSQL & "SELECT T_MainInfo.M_ID AS DAMY, T_MainInfo.*, T_RefFile.F_ID, T_RefFile.F_FileName FROM T_MainInfo INNER JOIN T_RefFile ON T_MainInfo.M_ID=T_RefFile.M_ID"
            cmd.CommandText = sSQL
            cmd.ExecuteNonQuery()

            UpDateView = ""

        Catch ex As Exception
            ' The caller receives the error text; a view dropped before the failure is not
            ' recreated here.
            UpDateView = ex.Message
        Finally
            RD = Nothing
        End Try
    End Function

    '********************************************************************
    ' 機能：テーブルの存在をテスト
    '********************************************************************
    Public Function ExistsTable(ByVal cmd As OleDbCommand, ByVal sTable As String) As Boolean
        Dim RD As OleDbDataReader = Nothing
        Dim sSQL As String = ""

        Try
            ' Existence is probed by selecting at most one row. Any exception, including a wrong
            ' name or a closed connection, gives False.
            sSQL = "SELECT TOP 1 * FROM " & sTable
            cmd.CommandText = sSQL
            RD = cmd.ExecuteReader

            RD.Close()

            Return True
        Catch ex As Exception
            Return False
        Finally
            RD = Nothing
        End Try
    End Function

    '********************************************************************
    ' 機能：テーブルの削除
    '********************************************************************
    Public Function DeleteTable(ByVal cmd As OleDbCommand, ByVal sTable As String) As Boolean
        Dim sSQL As String = ""

        Try
            ' Returns False instead of throwing, so a caller can drop a table that may not exist.
            sSQL = "DROP TABLE " & sTable
            cmd.CommandText = sSQL
            cmd.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    '********************************************************************
    ' 機能：ビューの削除
    '********************************************************************
    Public Function DeleteView(ByVal cmd As OleDbCommand, ByVal sView As String) As Boolean
        Dim sSQL As String = ""

        Try
            ' Same as DeleteTable for a view. UpDateView relies on this to ignore a missing view.
            sSQL = "DROP VIEW " & sView
            cmd.CommandText = sSQL
            cmd.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    '********************************************************************
    ' 機能：項目配列情報からフィールド名で項目名を返す
    '＊項目配列名はDBｎ含む
    '********************************************************************
    Public Function GetINameFromFName(ByVal ItemDT() As clsItemInfo, ByVal FName As String) As String
        ' Linear search of a loaded item array. The first item whose ITM_FIELD equals FName gives
        ' its ITM_NAME, and no match gives "". A Nothing array makes UBound throw, which shows the
        ' message and also returns "".
        Try
            Dim ti As Integer

            For ti = 0 To UBound(ItemDT)
                If dbStr(ItemDT(ti)("ITM_FIELD")) = FName Then
                    GetINameFromFName = dbStr(ItemDT(ti)("ITM_NAME"))
                    Exit Function
                End If
            Next
            GetINameFromFName = ""


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            GetINameFromFName = ""
        End Try
    End Function

    '********************************************************************
    ' 機能：項目配列情報からＩＤで項目名を返す
    '＊項目配列名はDBｎ含む
    '********************************************************************
    Public Function GetINameFromID(ByVal ItemDT() As clsItemInfo, ByVal ITM_ID As Integer) As String
        ' Same search keyed on ITM_ID after conversion with dbInt. The first match wins and no
        ' match gives "".
        Try
            Dim ti As Integer

            For ti = 0 To UBound(ItemDT)
                If dbInt(ItemDT(ti)("ITM_ID")) = ITM_ID Then
                    GetINameFromID = dbStr(ItemDT(ti)("ITM_NAME"))
                    Exit Function
                End If
            Next
            GetINameFromID = ""

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            GetINameFromID = ""
        End Try
    End Function

    '********************************************************************
    ' 機能：項目配列情報からフィールド名で項目のタイプを返す
    '＊項目配列名はDBｎ含む
    '********************************************************************
    Public Function GetITypeFromFName(ByVal ItemDT() As clsItemInfo, ByVal FName As String) As Integer
        ' Returns ITM_TYPE of the first item with this field name, or -1 for no match or an error.
        Try
            Dim ti As Integer

            For ti = 0 To UBound(ItemDT)
                If dbStr(ItemDT(ti)("ITM_FIELD")) = FName Then
                    GetITypeFromFName = dbInt(ItemDT(ti)("ITM_TYPE"))
                    Exit Function
                End If
            Next
            GetITypeFromFName = -1

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            GetITypeFromFName = -1
        End Try
    End Function

    '********************************************************************
    ' 機能：項目名の重複を判定
    '  引数：項目名  チェック対象の項目名,IKind項目区分 メイン／対応
    '        ItemID対象ID
    '********************************************************************
    Public Function IsItemName(ByVal ItemName As String, ByVal ItemID As Integer, ByVal IKind As Integer) As Boolean
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            CMD = gDB.DB.CreateCommand

            Dim sql As String
            ' Only items of the same ITM_KIND are compared. The ITM_ID <> condition excludes the
            ' item being checked, so an item keeps its own name without counting as a duplicate.
            sql = "SELECT ITM_ID FROM SYS_ItemInfo"
            sql = sql & " WHERE ITM_KIND = " & IKind
            sql = sql & " AND ITM_NAME = " & cDBstr.SetDB(ItemName)
            sql = sql & " AND ITM_ID <> " & cDBstr.SetDB(ItemID)
            CMD.CommandText = sql

            RD = CMD.ExecuteReader
            ' If the query fails before this line, the empty Catch leaves the function's implicit
            ' default of False.
            IsItemName = False  'デフォルト
            If RD.Read Then
                IsItemName = True
            End If
            RD.Close()

        Catch ex As Exception
        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Function

    '********************************************************************
    ' 機能：項目名を取得 引数：ID 戻値：項目名
    '********************************************************************
    Public Function GetItemName(ByVal ItemID As Integer) As String
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        ' Returns "" for an unknown ID or a failed query.
        GetItemName = ""
        Try
            CMD = gDB.DB.CreateCommand

            Dim sql As String
            sql = "SELECT ITM_NAME FROM SYS_ItemInfo"
            sql = sql & " WHERE ITM_ID = " & cDBstr.SetDB(ItemID)
            CMD.CommandText = sql

            RD = CMD.ExecuteReader
            If RD.Read Then
                GetItemName = dbStr(RD("ITM_NAME"))
            End If
            RD.Close()

        Catch ex As Exception

        Finally
            RD = Nothing
            CMD = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Lays out a vertical edit sheet with one column. Row ti shows item ti's name in its row
    ''' header and its value in column 0. Each cell gets an editor, IME mode and alignment chosen by
    ''' ITM_TYPE.
    ''' </summary>
    Public Sub SetEltData(ByVal elt As GrapeCity.Win.ElTabelle.Sheet, ByVal ItemDT() As clsItemInfo)
        Try
            Dim ti As Integer
            Dim Ht As Single
            ' One row per item. An empty array has UBound -1, which gives zero rows.
            elt.MaxRows = UBound(ItemDT) + 1
            For ti = 0 To UBound(ItemDT)
                elt.RowHeaders.Item(ti).Caption = dbStr(ItemDT(ti)("ITM_NAME"))
            Next

            Dim DType As cDBstr.FTYPE
            Dim EditC As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor

            Dim iMem As Integer
            Dim sFld As String

            For ti = 0 To UBound(ItemDT)
                ' Range takes (column, row, column, row), matching elt.Item(0, ti). The Cell*
                ' properties assigned below follow this CellRange, which covers the single value
                ' cell of row ti.
                elt.CellRange = New GrapeCity.Win.ElTabelle.Range(0, ti, 0, ti)

                ' Clears any value left in the cell from an earlier fill.
                elt.Item(0, ti).Value = Nothing

                sFld = dbStr(ItemDT(ti)("ITM_FIELD"))
                DType = dbInt(ItemDT(ti)("ITM_TYPE"))

                ' Memo rows start at 100 and others at 30. GetItemHeight returns a height saved in
                ' the registry for this field when one exists, and this default otherwise.
                Ht = IIf(DType = cDBstr.FTYPE.TMemo, 100, 30)

                elt.Rows(ti).Height = GetItemHeight(sFld, Ht)

                ' The row Tag keeps the item type, so SetELTtoST can later pick Value or Text per
                ' row and find the memo and number rows.
                elt.Rows(ti).Tag = dbInt(ItemDT(ti)("ITM_TYPE"))
                Select Case DType
                    Case cDBstr.FTYPE.TStr
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.TextEditor = New GrapeCity.Win.ElTabelle.Editors.TextEditor
                        cEditor.MultiLine = False
                        cEditor.WordWrap = True
                        cEditor.MaxLength = 150
                        elt.CellEditor = cEditor

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With
                        ' A string item that has list entries gets a combo editor in place of the
                        ' text editor. pListItem is read from 1 to ListCount.
                        If ItemDT(ti).ListCount > 0 Then
                            EditC = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor
                            Dim ci As Integer
                            For ci = 1 To ItemDT(ti).ListCount
                                EditC.Items.Add(ItemDT(ti).pListItem(ci))
                            Next
                            EditC.ItemHeight = 30

                            elt.CellEditor = EditC
                        End If

                        Dim hStr As String
                        hStr = elt.RowHeaders.Item(ti).Caption
                        ' IME input is turned off when the header contains 番号 or ID, and set to
                        ' Hiragana otherwise. CompareMethod.Text makes the match case-insensitive,
                        ' so "id" also matches.
                        If InStr(hStr, "番号", CompareMethod.Text) > 0 Or InStr(hStr, "ID", CompareMethod.Text) > 0 Then
                            elt.CellImeMode = ImeMode.Off
                        Else
                            elt.CellImeMode = ImeMode.Hiragana
                        End If
                    Case cDBstr.FTYPE.TNun
                        elt.CellImeMode = ImeMode.Off

                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.NumberEditor = New GrapeCity.Win.ElTabelle.Editors.NumberEditor

                        'フォーマット
                        Dim Format As String
                        Dim DecNum As Integer
                        Dim TC As Boolean

                        ' Format starts with nine digit places. ITM_OPTION2 = "k" switches to a
                        ' grouped pattern, and ITM_OPTION1 adds that many zero decimals. Example:
                        ' "k" with 2 gives "###,###,##0.00", while no "k" with 0 keeps
                        ' "########0".
                        Format = "########0"

                        DecNum = dbInt(ItemDT(ti)("ITM_OPTION1"))
                        TC = IIf(dbStr(ItemDT(ti)("ITM_OPTION2")) = "k", True, False)

                        If TC Then
                            Format = "###,###,##0"
                        End If

                        If DecNum > 0 Then
                            Format = Format & "." & New String("0", DecNum)
                        End If

                        cEditor.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat(Format, "", "", "-", "", "", "")
                        cEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.NumberFormat(Format, "", "", "-", "", "", "")
                        ' Negative values keep black text instead of the editor's negative colour.
                        cEditor.NegativeColor = Color.Black

                        elt.CellEditor = cEditor

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Left
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    Case cDBstr.FTYPE.TDate
                        elt.CellImeMode = ImeMode.Off
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.DateEditor = New GrapeCity.Win.ElTabelle.Editors.DateEditor
                        ' Date and time editors accept only 1900/1/1 to 2099/12/31. The date
                        ' editor uses yyyy/MM/dd and the time editor uses HH:mm.
                        cEditor.MinDate = CDate("1900/1/1")
                        cEditor.MaxDate = CDate("2099/12/31")
                        cEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("", "", "")
                        cEditor.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("yyyy/MM/dd", "", "")

                        cEditor.ShowDropDown = GrapeCity.Win.ElTabelle.Editors.Visibility.Auto

                        cEditor.ShowLiterals = GrapeCity.Win.ElTabelle.Editors.ShowLiterals.Auto

                        elt.CellEditor = cEditor

                        ' Date and time cells use the list font size gV_LIST_FS here, while
                        ' SetEltData2 uses a fixed size of 14.
                        elt.CellFont = New Font("ＭＳ ゴシック", gV_LIST_FS, FontStyle.Regular)
                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    Case cDBstr.FTYPE.TTime
                        elt.CellImeMode = ImeMode.Off
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.DateEditor = New GrapeCity.Win.ElTabelle.Editors.DateEditor
                        cEditor.MinDate = CDate("1900/1/1")
                        cEditor.MaxDate = CDate("2099/12/31")
                        cEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("", "", "")
                        cEditor.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("HH:mm", "", "")

                        cEditor.ShowLiterals = GrapeCity.Win.ElTabelle.Editors.ShowLiterals.Auto

                        elt.CellEditor = cEditor
                        elt.CellFont = New Font("ＭＳ ゴシック", gV_LIST_FS, FontStyle.Regular)
                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    Case cDBstr.FTYPE.TMemo
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.TextEditor = New GrapeCity.Win.ElTabelle.Editors.TextEditor
                        cEditor.MultiLine = True
                        cEditor.WordWrap = True
                        ' Memo cells allow multi-line text up to 5000 characters and align to the
                        ' top. String cells are single-line with a limit of 150.
                        cEditor.MaxLength = 5000

                        elt.CellEditor = cEditor

                        elt.CellImeMode = ImeMode.Hiragana

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Top
                        End With

                    Case cDBstr.FTYPE.TBit
                        ' Flag items get a checkbox, left-aligned here and centred in SetEltData2.
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor = New GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor
                        elt.CellEditor = cEditor

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Left
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With


                End Select
            Next

        Catch ex As Exception
            ' An error shows a message and stops the layout partway; rows already set keep their
            ' editors.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub


    ''' <summary>
    ''' Column-based counterpart of SetEltData for a list sheet. Item ti goes to column stCol + ti
    ''' with its caption, type Tag and DataField, and the editor settings apply to a row span of
    ''' that column.
    ''' </summary>
    Public Sub SetEltData2(ByVal elt As GrapeCity.Win.ElTabelle.Sheet, ByVal ItemDT() As clsItemInfo, ByVal stCol As Integer,
                           Optional ByVal stRow As Integer = -1, Optional ByVal edRow As Integer = -1, Optional ByVal BKColor As Boolean = False)
        Try
            Dim ti, ni As Integer
            Dim ci As Integer
            Dim iMem As Integer

            ' Every header caption is set before any editor, because the ColumnHeaders caption is
            ' read back below for the IME rule.
            For ti = 0 To UBound(ItemDT)
                ni = ti + stCol
                elt.ColumnHeaders.Item(ni).Caption = dbStr(ItemDT(ti)("ITM_NAME"))
            Next

            Dim EditC As GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor

            For ti = 0 To UBound(ItemDT)
                ni = ti + stCol
                ' A row span is used only when both bounds are given and ordered; for example
                ' stRow 2 and edRow 5 cover rows 2 to 5. Otherwise the span is the whole column
                ' from row 0 to MaxRows - 1, so MaxRows must already be set.
                If stRow >= 0 And edRow >= 0 And stRow <= edRow Then
                    elt.CellRange = New GrapeCity.Win.ElTabelle.Range(ni, stRow, ni, edRow)
                Else
                    elt.CellRange = New GrapeCity.Win.ElTabelle.Range(ni, 0, ni, elt.MaxRows - 1)
                End If
                ' BKColor tints the span light blue and draws thin borders on all sides of its
                ' cells.
                If BKColor Then
                    elt.CellBackColor = Color.LightBlue
                    elt.SetBorder(elt.CellRange, New GrapeCity.Win.ElTabelle.BorderLine(Color.Lavender, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)
                    elt.SetBorder(elt.CellRange, New GrapeCity.Win.ElTabelle.BorderLine(Color.FromArgb(192, 192, 192), GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.All)

                End If

                elt.Columns.Item(ni).Tag = dbInt(ItemDT(ti)("ITM_TYPE"))
                ' DataField ties the column to the item's ITM_FIELD name, and Tag keeps ITM_TYPE
                ' for code that later reads the column type.
                elt.Columns.Item(ni).DataField = dbStr(ItemDT(ti)("ITM_FIELD"))

                Select Case dbInt(ItemDT(ti)("ITM_TYPE"))
                    Case cDBstr.FTYPE.TStr
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.TextEditor = New GrapeCity.Win.ElTabelle.Editors.TextEditor
                        cEditor.MultiLine = False
                        cEditor.WordWrap = True
                        cEditor.MaxLength = 150

                        elt.CellEditor = cEditor

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With
                        If ItemDT(ti).ListCount > 0 Then
                            EditC = New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor
                            For ci = 1 To ItemDT(ti).ListCount
                                EditC.Items.Add(ItemDT(ti).pListItem(ci))
                            Next
                            EditC.ItemHeight = 30

                            elt.CellEditor = EditC
                        End If
                        Dim hStr As String
                        hStr = elt.ColumnHeaders.Item(ni).Caption
                        If InStr(hStr, "番号", CompareMethod.Text) > 0 Or InStr(hStr, "ID", CompareMethod.Text) > 0 Then
                            elt.CellImeMode = ImeMode.Off
                        Else
                            elt.CellImeMode = ImeMode.Hiragana
                        End If
                    Case cDBstr.FTYPE.TNun
                        elt.CellImeMode = ImeMode.Off

                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.NumberEditor = New GrapeCity.Win.ElTabelle.Editors.NumberEditor

                        'フォーマット
                        Dim Format As String
                        Dim DecNum As Integer
                        Dim TC As Boolean

                        Format = "########0"

                        DecNum = dbInt(ItemDT(ti)("ITM_OPTION1"))
                        TC = IIf(dbStr(ItemDT(ti)("ITM_OPTION2")) = "k", True, False)

                        If TC Then
                            Format = "###,###,##0"
                        End If

                        If DecNum > 0 Then
                            Format = Format & "." & New String("0", DecNum)
                        End If

                        cEditor.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat(Format, "", "", "-", "", "", "")
                        cEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.NumberFormat(Format, "", "", "-", "", "", "")
                        cEditor.NegativeColor = Color.Black

                        elt.CellEditor = cEditor

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Left
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    Case cDBstr.FTYPE.TDate
                        elt.CellImeMode = ImeMode.Off
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.DateEditor = New GrapeCity.Win.ElTabelle.Editors.DateEditor
                        cEditor.MinDate = CDate("1900/1/1")
                        cEditor.MaxDate = CDate("2099/12/31")
                        cEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("", "", "")
                        cEditor.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("yyyy/MM/dd", "", "")

                        cEditor.ShowDropDown = GrapeCity.Win.ElTabelle.Editors.Visibility.Auto

                        cEditor.ShowLiterals = GrapeCity.Win.ElTabelle.Editors.ShowLiterals.Auto

                        elt.CellEditor = cEditor
                        ' Unlike SetEltData, date and time columns use a fixed font size of 14
                        ' rather than gV_LIST_FS.
                        elt.CellFont = New Font("ＭＳ ゴシック", 14, FontStyle.Regular)
                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    Case cDBstr.FTYPE.TTime
                        elt.CellImeMode = ImeMode.Off
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.DateEditor = New GrapeCity.Win.ElTabelle.Editors.DateEditor
                        cEditor.MinDate = CDate("1900/1/1")
                        cEditor.MaxDate = CDate("2099/12/31")
                        cEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("", "", "")
                        cEditor.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("HH:mm", "", "")
                        cEditor.ShowLiterals = GrapeCity.Win.ElTabelle.Editors.ShowLiterals.Auto
                        elt.CellEditor = cEditor
                        elt.CellFont = New Font("ＭＳ ゴシック", 14, FontStyle.Regular)
                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    ' Memo columns differ from SetEltData: they are centred vertically and the
                    ' editor's drop-down is hidden.
                    Case cDBstr.FTYPE.TMemo
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.TextEditor = New GrapeCity.Win.ElTabelle.Editors.TextEditor
                        cEditor.MultiLine = True
                        cEditor.WordWrap = True
                        cEditor.MaxLength = 5000
                        cEditor.ShowDropDown = GrapeCity.Win.ElTabelle.Editors.Visibility.Hidden

                        elt.CellEditor = cEditor

                        elt.CellImeMode = ImeMode.Hiragana

                        With elt
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Default
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                    Case cDBstr.FTYPE.TBit
                        Dim cEditor As GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor = New GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor
                        elt.CellEditor = cEditor

                        With elt
                            ' Flag checkboxes are centred here, while SetEltData left-aligns them.
                            .CellAlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
                            .CellAlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Center
                        End With

                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Copies a vertical sheet built by SetEltData into worksheet oST. A title goes in A1, item
    ''' names in column A and values in column B from row 1, followed by borders, a colour on the
    ''' title column and the font size.
    ''' </summary>
    Public Sub SetELTtoST(ByRef oST As SpreadsheetGear.IWorksheet, ByVal elt As GrapeCity.Win.ElTabelle.Sheet, ByVal DatFlg As Integer)
        Dim ti As Integer
        Dim rCnt As Integer = elt.Rows.Count

        Try
            ' DatFlg 0 labels and colours the sheet as main items; any other value labels it as
            ' relation-history items.
            oST.Cells.Item(0, 0).Value = IIf(DatFlg = 0, "メイン項目", "対応履歴項目")

            For ti = 0 To rCnt - 1
                oST.Cells.Item(ti + 1, 0).Value = elt.RowHeaders.Item(ti).Caption
                ' Row Tags set by SetEltData choose the copy mode. Flag rows copy the raw Value so
                ' the worksheet gets a Boolean, and other rows copy the editor's displayed Text.
                If elt.Rows(ti).Tag = cDBstr.FTYPE.TBit Then
                    oST.Cells.Item(ti + 1, 1).Value = elt.Item(0, ti).Value
                Else
                    oST.Cells.Item(ti + 1, 1).Value = elt.Item(0, ti).Text
                End If

                If elt.Rows(ti).Tag = cDBstr.FTYPE.TMemo Then
                    oST.Cells(ti + 1, 1).VerticalAlignment = SpreadsheetGear.VAlign.Top
                End If

                If elt.Rows(ti).Tag = cDBstr.FTYPE.TNun Then
                    'フォーマット
                    Dim EditC As GrapeCity.Win.ElTabelle.Editors.NumberEditor = New GrapeCity.Win.ElTabelle.Editors.NumberEditor
                    ' The cell's own editor is cast to NumberEditor and its Format.Digit pattern
                    ' becomes the Excel number format. If that editor is not a NumberEditor the
                    ' cast throws, and the empty Catch ends the copy with the remaining rows
                    ' unwritten.
                    EditC = elt.Item(0, ti).Editor
                    oST.Cells(ti + 1, 1).NumberFormat = EditC.Format.Digit
                End If

                ' Row heights come from the grid, so heights that GetItemHeight supplied carry
                ' over into the worksheet.
                oST.Cells(ti + 1, 0).RowHeight = elt.Rows.Item(ti).Height
            Next

            '罫線
            oST.Cells(0, 0, rCnt, 1).Borders(SpreadsheetGear.BordersIndex.EdgeRight).LineStyle = SpreadsheetGear.LineStyle.Continuous
            ' Borders cover rows 0 to rCnt in columns A and B. With 3 items that is rows 0 to 3:
            ' the title row plus one row per item.
            oST.Cells(0, 0, rCnt, 1).Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
            oST.Cells(0, 0, rCnt, 1).Borders(SpreadsheetGear.BordersIndex.EdgeLeft).LineStyle = SpreadsheetGear.LineStyle.Continuous
            oST.Cells(0, 0, rCnt, 1).Borders(SpreadsheetGear.BordersIndex.EdgeBottom).LineStyle = SpreadsheetGear.LineStyle.Continuous
            oST.Cells(0, 0, rCnt, 1).Borders(SpreadsheetGear.BordersIndex.InsideVertical).LineStyle = SpreadsheetGear.LineStyle.Continuous
            oST.Cells(0, 0, rCnt, 1).Borders(SpreadsheetGear.BordersIndex.InsideHorizontal).LineStyle = SpreadsheetGear.LineStyle.Continuous

            '項目タイトルに色をつける
            oST.Cells(1, 0, rCnt, 0).HorizontalAlignment = SpreadsheetGear.HAlign.Center
            oST.Cells(1, 0, rCnt, 0).VerticalAlignment = SpreadsheetGear.VAlign.Center

            If DatFlg = 0 Then
                oST.Cells(1, 0, rCnt, 0).Interior.Color = Color.FromArgb(255, 204, 153)
            Else
                oST.Cells(1, 0, rCnt, 0).Interior.Color = Color.FromArgb(204, 255, 255)
            End If

            ' The font size is applied to every cell of the worksheet after the layout is
            ' complete.
            oST.Cells().Font.Size = gV_LIST_FS

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills ArrID with the ID in column 0 of each selected row. SelectedRow is treated as 1-based,
    ''' so ArrID(0) is unused and UBound(ArrID) = 0 means nothing was selected.
    ''' </summary>
    Public Sub GetSelectID(ByVal tg As ucTableGrid, ByRef ArrID() As Integer)
        Dim SRow() As Integer
        Try
            ReDim ArrID(0)
            SRow = tg.SelectedRow

            '選択があればIDを取得
            For i As Integer = 1 To UBound(SRow)
                ReDim Preserve ArrID(i)
                ' Val followed by CInt turns a blank or non-numeric cell into 0 instead of
                ' throwing.
                ArrID(i) = CInt(Val(tg.ElSheet(0, SRow(i)).Value))
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '単一行選択の該当の行をかえす
    Public Function GetSelectRow(ByVal tg As ucTableGrid) As Integer
        ' Returns the first selected row from the 1-based SelectedRow array. Returns -1 when the
        ' array has no entry past index 0 or when anything throws.
        Try
            Dim SR As Integer = -1
            Dim SRow() As Integer = tg.SelectedRow

            If UBound(SRow) > 0 Then
                SR = SRow(1)
            End If

            Return SR
        Catch ex As Exception
            Return -1
        End Try
    End Function

    '単一の行から該当のＩＤを返す
    Public Function GetRowID(ByVal tg As ucTableGrid, Optional ByVal row As Integer = -1) As Integer
        Dim iRow As Integer = -1
        Dim iID As Integer

        Try
            ' A negative row means "use the selection".
            ' Returns -1 for an empty grid, no selection, or an ID that is not positive. After an
            ' exception the message is shown and 0 is returned.
            If tg.MaxRow = 0 Then Return -1
            If row < 0 Then
                iRow = GetSelectRow(tg)
            Else
                iRow = row
            End If

            If iRow >= 0 Then
                ' The ID is the value in column 0 of the row, read the same way as in GetSelectID;
                ' a blank cell gives 0, which becomes -1 below.
                iID = CInt(Val(tg.ElSheet(0, iRow).Value))
            Else
                iID = -1
            End If

            If iID > 0 Then
                Return iID
            Else
                Return -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Function

    '単一の行から該当のＩＤを返す
    Public Function GetRowMainID(ByVal tg As ucTableGrid, Optional ByVal row As Integer = -1) As Integer
        Try
            ' A -1 from GetRowID is passed on unchanged. GetMIDfromRID then returns -1 unless some
            ' relation row has R_ID -1.
            Dim RID As Integer = GetRowID(tg, row)
            Return GetMIDfromRID(RID)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            Return -1
        End Try
    End Function

    'SQLサーバーの接続と必要であればインストールを行う
    'Return　True：接続成功　False：終了
    '引数：データベースに接続する情報が設定されていない場合に直接設定画面を出すか
    Public Function IsSQLConnect(Optional ByVal SetFlg As Boolean = False) As Boolean
        ' Tests a connection with the saved global settings. While it fails, the settings form is
        ' shown until a connection succeeds or the form is cancelled, and success copies the
        ' form's values into the gSQL_* globals. The test connection is closed in Finally, so
        ' callers must open their own.
        Dim CN As New clsSQLCon
        Dim frmC As New frmSQLInfo
        Dim ConFlg As Boolean

        Dim oErr As String = ""

        Try
            ' SetFlg skips only the first connection attempt, so the form opens at once; sFlg is
            ' cleared after that pass. Attempts are made only when both server and database names
            ' are filled in.
            Dim sFlg As Boolean = SetFlg

            With frmC
                .SqlSName = gSQL_SRV
                .SqlDName = gSQL_DB
                .SqlUName = gSQL_USER
                .SqlPass = gSQL_PASS
                .SqlSecType = gSQL_SEC
            End With


            ConFlg = False

            Do
                'サーバー、データベース名が入っていればまずは接続
                If Not frmC.SqlSName = "" And Not frmC.SqlDName = "" And Not sFlg Then
                    ' Security type 1 passes user name and password. Any other value calls the
                    ' DBCONN overload without them.
                    If frmC.SqlSecType = 1 Then
                        ConFlg = CN.DBCONN(frmC.SqlSName, frmC.SqlDName, frmC.SqlUName, frmC.SqlPass, oErr)
                    Else
                        ConFlg = CN.DBCONN(frmC.SqlSName, frmC.SqlDName, oErr)
                    End If
                    If ConFlg = False Then
                        Dim msg As String
                        msg = "SQLServerへの接続に失敗しました。" & vbCrLf
                        msg = msg & oErr & vbCrLf
                        msg = msg & "接続情報を確認してください。"
                        MsgBox(msg, MsgBoxStyle.Exclamation, "ワイドベース")
                    End If
                End If

                sFlg = False

                'データベースに接続できるならＯＫ
                If ConFlg Then
                    gSQL_SRV = frmC.SqlSName
                    gSQL_DB = frmC.SqlDName
                    gSQL_USER = frmC.SqlUName
                    gSQL_PASS = frmC.SqlPass
                    gSQL_SEC = frmC.SqlSecType
                Else
                    ' Cancelling the form exits with the default False; Finally still runs and
                    ' closes the test connection.
                    If Not frmC.ShowForm() Then
                        Exit Function
                    End If
                End If

            Loop Until ConFlg

            IsSQLConnect = ConFlg

        Catch ex As Exception
            IsSQLConnect = False
            Exit Function

        Finally
            ' The connection was opened only to test the settings, so it is closed here on every
            ' path.
            If CN.DB.State <> ConnectionState.Closed Then
                CN.DBCLOSE()
            End If

            frmC = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens oCN with the global settings chosen by IsSQLConnect. User and password are used only
    ''' when gSQL_SEC is 1, and the connection error is shown on failure.
    ''' </summary>
    Public Function SQLConnect(ByRef oCN As clsSQLCon) As Boolean
        Dim oErr As String = ""

        Try
            If gSQL_SEC = 1 Then
                SQLConnect = oCN.DBCONN(gSQL_SRV, gSQL_DB, gSQL_USER, gSQL_PASS, oErr)
            Else
                SQLConnect = oCN.DBCONN(gSQL_SRV, gSQL_DB, oErr)
            End If

            If Not SQLConnect Then
                MsgBox("データベース接続エラー：" & oErr, MsgBoxStyle.Exclamation, "ワイドベース")
            End If
        Catch ex As Exception
            MsgBox("データベース接続エラー：" & oErr, MsgBoxStyle.Exclamation, "ワイドベース")
            Return False
        End Try
    End Function

    Public Function SQLConnect(ByRef oCN As clsAccessCon) As Boolean
        Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the DBEZip folder under the program's startup folder as value FOLDER of a fixed key
    ''' under HKEY_LOCAL_MACHINE. CreateSubKey creates the key if it is missing, and any error is
    ''' ignored.
    ''' </summary>
    Public Sub SetRegPathDBEntry()
        Try
            Dim oReg As Microsoft.Win32.RegistryKey
            Dim sPath As String = "SOFTWARE\Gallano\DBEntry\1.0\ZipDBE"
            Dim sValue As String = AddBS(Application.StartupPath) & "DBEZip"

            oReg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(sPath)
            oReg.SetValue("FOLDER", sValue) '値の書き込み
            oReg.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Imports a chosen .wdb file into the SQL Server connection SQLDB. The file is opened, its
    ''' schema is upgraded with UpdateDB, a login against it is required, and then frmSqlMdb copies
    ''' the data.
    ''' </summary>
    Public Function InportMDBtoSQL(ByVal SQLDB As OleDbConnection) As Boolean
        Dim pFilePath As String = ""

        Dim OFD As OpenFileDialog = New OpenFileDialog()
        Dim MDB As New clsAccessCon
        Dim oErr As String = ""
        Dim Msg As String = ""

        Dim frmM As New frmSqlMdb

        Try
            OFD.DefaultExt = "wdb"
            OFD.Filter = "ﾜｲﾄﾞﾍﾞｰｽﾌｧｲﾙ|*.wdb"

            If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                pFilePath = OFD.FileName
            Else
                Return False
            End If

            If Not MDB.DBCONN(pFilePath, oErr, "<MDB_PASSWORD>") Then
                Msg = "ワイドベースファイルが開けませんでした。正しいワイドベースファイルであるか確認してください。" & vbCrLf & oErr
                MsgBox(Msg, MsgBoxStyle.Critical, "ワイドベース")
                Return False
            End If

            ' UpdateDB runs on the chosen file itself and commits its migrations there before any
            ' copying, so the file stays changed even if the import stops later.
            If Not UpdateDB(MDB.DB) Then
                Msg = "ワイドベースファイルが開けませんでした。正しいワイドベースファイルであるか確認してください。"
                MsgBox(Msg, MsgBoxStyle.Critical, "ワイドベース")
                Return False
            End If

            Dim LIN As New frmLogin
            ' The login is checked against the file's own user table through its connection, not
            ' against SQL Server.
            If Not LIN.ShowLogin(MDB.DB) Then
                LIN = Nothing
                Return False
            End If

            LIN = Nothing

            frmM.pMDB = MDB.DB
            frmM.pSQLDB = SQLDB

            If Not frmM.MDBtoSQL Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox("WDBファイルの取り込みに失敗しました。" & ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
            Return False
        Finally
            ' The file is closed in Finally on every path, including a cancelled login after it
            ' was opened.
            If MDB.IsCon Then
                MDB.DBCLOSE()
            End If

            OFD = Nothing
            frmM = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Exports the current SQL Server data in gDB.DB into a new .wdb file made from the template
    ''' file named New in the startup folder. Every early Exit Function returns the default False.
    ''' </summary>
    Public Function ExportSQLtoMDB() As Boolean
        Dim pFilePath As String = ""
        Dim FilePath As String = ""

        Dim SFD As SaveFileDialog = New SaveFileDialog()
        Dim MDB As New clsAccessCon
        Dim CN As New clsSQLCon
        Dim oErr As String = ""
        Dim Msg As String = ""

        Dim frmM As New frmSqlMdb

        Try
            SFD.DefaultExt = "wdb"
            SFD.FileName = "ワイドベース出力.wdb"
            SFD.Title = "出力先の選択"
            SFD.Filter = "ﾜｲﾄﾞﾍﾞｰｽﾌｧｲﾙ|*.wdb"

            If SFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                FilePath = SFD.FileName
                ' The extension check runs only for names longer than three characters and
                ' compares the last three case-insensitively. For example "out.WDB" passes and
                ' "out.mdb" is rejected.
                If Len(FilePath) > Len("wdb") Then
                    If StrComp(Right(FilePath, Len("wdb")), "wdb", CompareMethod.Text) <> 0 Then
                        Msg = "無効な拡張子のファイルを指定しています。"
                        MsgBox(Msg, MsgBoxStyle.Exclamation, "ワイドベース")
                        Exit Function
                    End If
                End If
            Else
                Exit Function
            End If

            '出力ファイルの設定
            Dim sPath As String = AddBS(Application.StartupPath) & "New"

            ' An existing target is deleted first because File.Copy without overwrite fails when
            ' the destination exists.
            If System.IO.File.Exists(sPath) Then
                If System.IO.File.Exists(FilePath) Then
                    System.IO.File.Delete(FilePath)
                End If
                System.IO.File.Copy(sPath, FilePath)
            Else
                Msg = "ﾜｲﾄﾞﾍﾞｰｽﾃﾝﾌﾟﾚｰﾄが見つかりません。"
                MsgBox(Msg, MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Function
            End If

            If Not MDB.DBCONN(FilePath, oErr, "<MDB_PASSWORD>") Then
                Msg = "ワイドベースファイルが開けませんでした。正しいワイドベースファイルであるか確認してください。" & vbCrLf & oErr
                MsgBox(Msg, MsgBoxStyle.Critical, "ワイドベース")
                Exit Function
            End If

            frmM.pMDB = MDB.DB
            frmM.pSQLDB = gDB.DB
            If Not frmM.SQLtoMDB() Then
                Exit Function
            End If

            ExportSQLtoMDB = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ワイドベース")
            ExportSQLtoMDB = False

        Finally
            If MDB.IsCon Then
                MDB.DBCLOSE()
            End If

            SFD = Nothing
            frmM = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps U_KIND to its label: 0 system administrator, 1 general user, 2 view-only user, 3
    ''' restricted user. Any other value gives "".
    ''' </summary>
    Public Function UKindText(ByVal iKind As Integer) As String
        Try
            Select Case iKind
                Case 0
                    UKindText = "システム管理者"
                Case 1
                    UKindText = "一般ユーザー"
                Case 2
                    UKindText = "閲覧ユーザー"
                Case 3
                    UKindText = "制限ユーザー"
                Case Else
                    UKindText = ""
            End Select
        Catch ex As Exception
            UKindText = ""
        End Try
    End Function

    ''' <summary>
    ''' Validates a file before storing it for main record MainID. The file must exist and be at
    ''' most 30 MB (31,457,280 bytes). Returns "" when CheckOnly validation passes, and otherwise
    ''' UpDateRefFile's result; any non-empty text is an error message.
    ''' </summary>
    Public Function UpDateFile(ByVal cmd As OleDbCommand, ByVal MainID As Integer, ByVal sFilePath As String,
                               Optional ByVal CheckOnly As Boolean = False) As String
        Try
            If Not FileExistsE(sFilePath) Then
                Return "ファイルが見つかりません。" & vbCrLf & sFilePath
            End If
            Dim Size As Double = FileSize(sFilePath)
            '30MBまで
            If Size > CDbl(1024 * 1024 * 30) Then
                Return "ファイルサイズの上限は約30MBまでです。" & vbCrLf & sFilePath
            End If

            'チェックのみの場合は抜ける
            If CheckOnly Then
                Return ""
            End If

            Return UpDateRefFile(cmd, MainID, sFilePath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
            ' On an exception the message is shown here and "" is returned.
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Stores a file's bytes in T_RefFile for main record iMID, replacing any earlier copy of the
    ''' same file, and returns "" or the error text. The 30 MB limit is checked only in UpDateFile.
    ''' </summary>
    Public Function UpDateRefFile(ByVal cmd As OleDbCommand, ByVal iMID As Integer, ByVal sFilePath As String) As String
        Dim RD As OleDbDataReader = Nothing

        Dim FileName As String = ""

        Try
            If Not FileExistsE(sFilePath) Then
                Return "ファイルが見つかりません。" & vbCrLf & sFilePath
            End If

            FileName = GetFileName(sFilePath)

            Dim FDate As Date = GetFileDateEdit(sFilePath)
            ' A default Date value from GetFileDateEdit is treated as a failure to read the file's
            ' date.
            If FDate = Nothing Then
                Return "ファイル情報の取得ができません。" & vbCrLf & sFilePath
            End If

            Dim sSQL As String

            sSQL = "DELETE FROM T_RefFile"
            cDBstr.SetDB("AA")
            ' iMID of 0 or less targets files not attached to any main record (M_ID IS NULL). The
            ' match covers both the bare name and the full path, so rows stored either way are
            ' replaced.
            If iMID > 0 Then
                sSQL = sSQL & " WHERE M_ID = " & iMID
            Else
                sSQL = sSQL & " WHERE M_ID IS NULL"
            End If
            sSQL = sSQL & " AND (F_FileName = " & cDBstr.SetDB(FileName)
            sSQL = sSQL & " OR F_FileName = " & cDBstr.SetDB(sFilePath) & ")"
            cmd.CommandText = sSQL
            cmd.ExecuteNonQuery()

            Dim fs As FileStream = New FileStream(sFilePath, FileMode.Open, FileAccess.Read)
            Dim BR As BinaryReader = New BinaryReader(fs)
            ' CInt(fs.Length) limits the read to files under 2 GB. BinaryReader.Close also closes
            ' fs.
            Dim FileLength As Integer = CInt(fs.Length)
            Dim buffer As Byte() = BR.ReadBytes(FileLength)
            BR.Close()

            If iMID > 0 Then
                ' OleDb binds ? placeholders by position. Parameters are therefore added in column
                ' order, and @MID is added only when M_ID is in the column list.
                sSQL = "INSERT INTO T_RefFile(M_ID, F_FileName, F_SIZE, F_DateEdit, F_DateUpLoad, F_FileData) VALUES(?, ?, ?, ?, ?, ?)"
            Else
                sSQL = "INSERT INTO T_RefFile(F_FileName, F_SIZE, F_DateEdit, F_DateUpLoad, F_FileData) VALUES(?, ?, ?, ?, ?)"
            End If

            cmd.CommandText = sSQL
            cmd.Parameters.Clear()

            If iMID > 0 Then
                cmd.Parameters.Add("@MID", OleDbType.Integer).Value = iMID
            End If
            cmd.Parameters.Add("@FileName", OleDbType.VarWChar).Value = FileName
            cmd.Parameters.Add("@SIZE", OleDbType.Integer).Value = FileLength
            cmd.Parameters.Add("@DateEdit", OleDbType.Date).Value = FDate
            ' F_DateUpLoad records the local time of this upload; F_DateEdit holds the file's own
            ' date.
            cmd.Parameters.Add("@DateUpLoad", OleDbType.Date).Value = Now
            cmd.Parameters.Add("@FileData", OleDbType.VarBinary).Value = buffer

            cmd.ExecuteNonQuery()

            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Loads F_FileData of file row iFID into buffer. Returns True only when a row exists and the
    ''' value is an array, so a NULL column or a missing row gives False and leaves buffer
    ''' unchanged.
    ''' </summary>
    Public Function ReadRefFile(ByVal cmd As OleDbCommand, ByVal iFID As Integer, ByRef buffer() As Byte) As Boolean
        Dim RD As OleDbDataReader = Nothing

        ReadRefFile = False

        Try
            Dim sSQL As String = "SELECT F_FileData FROM T_RefFile WHERE F_ID = " & iFID
            cmd.CommandText = sSQL
            RD = cmd.ExecuteReader

            If RD.Read Then
                Dim RO As Object = RD("F_FileData")
                If IsArray(RO) Then
                    buffer = CType(RO, Byte())
                    ReadRefFile = True
                End If
            End If
            RD.Close()
            Return ReadRefFile
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores a report template file in SYS_OutputExcel with a new ID and, by default, the next
    ''' display order. Returns "" or the error text.
    ''' </summary>
    Public Function UpDateOutputExcelFile(ByVal cmd As OleDbCommand, ByVal sFilePath As String,
                                          Optional ByVal sTitle As String = "", Optional ByVal iODR As Integer = 0) As String
        Dim RD As OleDbDataReader = Nothing

        Dim FileName As String = ""

        Try
            If Not FileExistsE(sFilePath) Then
                Return "ファイルが見つかりません。" & vbCrLf & sFilePath
            End If

            FileName = GetFileName(sFilePath)

            Dim fs As FileStream = New FileStream(sFilePath, FileMode.Open, FileAccess.Read)
            Dim BR As BinaryReader = New BinaryReader(fs)
            Dim FileLength As Integer = CInt(fs.Length)
            Dim buffer As Byte() = BR.ReadBytes(FileLength)
            BR.Close()

            Dim iID As Integer = 0
            Dim iMaxOdr As Integer = 0

            Dim sSQL As String

            ' The new EX_ID is the current maximum plus one, read in the same query as the maximum
            ' order. Example: EX_IDs 1 to 3 and orders up to 7 give ID 4 and, when iODR is 0,
            ' order 8.
            sSQL = "SELECT MAX(EX_ID) AS MXID, MAX(EX_Order) AS MXOD FROM SYS_OutputExcel"
            cmd.CommandText = sSQL

            RD = cmd.ExecuteReader
            If RD.Read Then
                iID = dbInt(RD("MXID")) + 1
                iMaxOdr = dbInt(RD("MXOD")) + 1
            End If
            RD.Close()

            sSQL = "INSERT INTO SYS_OutputExcel(EX_ID, EX_Title, EX_Order, EX_FileName, EX_FileData) VALUES(?, ?, ?, ?, ?)"

            cmd.CommandText = sSQL
            cmd.Parameters.Clear()

            cmd.Parameters.Add("@EX_ID", OleDbType.Integer).Value = iID
            ' An empty title falls back to CutType(FileName), which becomes the menu text in
            ' SetOutputMenu.
            If sTitle = "" Then
                cmd.Parameters.Add("@EX_Title", OleDbType.VarWChar).Value = CutType(FileName)
            Else
                cmd.Parameters.Add("@EX_Title", OleDbType.VarWChar).Value = sTitle
            End If

            ' iODR 0 means append after the highest order. Any other value is stored as given,
            ' even if another template already uses it.
            If iODR = 0 Then
                cmd.Parameters.Add("@EX_Order", OleDbType.Integer).Value = iMaxOdr
            Else
                cmd.Parameters.Add("@EX_Order", OleDbType.Integer).Value = iODR
            End If

            cmd.Parameters.Add("@EX_FileName", OleDbType.VarWChar).Value = DelFPath(FileName)
            cmd.Parameters.Add("@EX_FileData", OleDbType.VarBinary).Value = buffer

            cmd.ExecuteNonQuery()

            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ReadRefFile for EX_FileData. Returns True only for an existing row whose
    ''' value is an array.
    ''' </summary>
    Public Function ReadOutputExcelFile(ByVal cmd As OleDbCommand, ByVal iEXID As Integer, ByRef buffer() As Byte) As Boolean
        Dim RD As OleDbDataReader = Nothing

        ReadOutputExcelFile = False

        Try
            Dim sSQL As String = "SELECT EX_FileData FROM SYS_OutputExcel WHERE EX_ID = " & iEXID
            cmd.CommandText = sSQL
            RD = cmd.ExecuteReader

            If RD.Read Then
                Dim RO As Object = RD("EX_FileData")
                If IsArray(RO) Then
                    buffer = CType(RO, Byte())
                    ReadOutputExcelFile = True
                End If
            End If
            RD.Close()
            Return ReadOutputExcelFile
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Select Case takes the first matching Case, so shared bounds fall into the lower range. 0 to
    ''' 1024 bytes show "1 KB", 2048 shows "2 KB", 1,048,576 shows "1,024 KB", 5,242,880 shows "5.00
    ''' MB" and 20,971,520 shows "20 MB". A negative size reports that the file was not found.
    ''' </summary>
    Public Function FSizeStr(ByVal iSize) As String
        Try
            Select Case iSize
                Case Is < 0
                    Return "見つかりません"
                Case 0 To 1024
                    Return "1 KB"
                Case 1024 To 1048576
                    Return Format(iSize / 1024, "#,##0 KB")
                Case 1048576 To 10485760
                    Return Format(iSize / 1048576, "#,##0.00 MB")
                Case Is > 10485760
                    Return Format(iSize / 1048576, "#,##0 MB")
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes an attached file from T_RefFile to disk and returns its path. Returns "" after an
    ''' error message or a silent exception. Without sFilePath the file goes to a temp subfolder
    ''' under its stored name; with sFilePath that path is written.
    ''' </summary>
    Public Function RefDBtoFile(ByVal CN As OleDbConnection, ByVal FID As Integer, Optional ByVal sFilePath As String = "") As String
        Dim CMD As OleDbCommand = Nothing
        Dim FileData As Byte() = Nothing
        Dim FI As New cFileInfo

        Dim oFile As String = ""
        Dim iFile As String = ""
        Dim sErr As String = ""

        Try
            If Not FI.ReadData(CN, FID) Then
                sErr = "ファイル情報のに失敗しました。"
                sErr = sErr & vbCrLf & FI.ERRSTR
                MsgBox(sErr, MsgBoxStyle.Exclamation, "ワイドベース")
                RefDBtoFile = ""
                Exit Function
            End If

            iFile = dbStr(FI("F_FileName"))

            If sFilePath = "" Then
                Dim cPath As String
                Dim CNT As Integer
                Dim FileEx As String
                Dim sName As String

                cPath = AddBS(GetTempPath) & "JalviRel"
                FoldCreateE(cPath)

                'テンポラリ用ファイル作成
                FileEx = GetFileType(iFile)
                sName = CutType(iFile)
                CNT = 0

                ' Files are written to %TEMP%\JalviRel under their stored name. An existing copy
                ' is deleted first. If it cannot be deleted, for example because it is still open,
                ' it is made read-only again and a numbered name is tried instead: name(1).ext,
                ' name(2).ext and so on, until a free name is found.
                oFile = cPath & "\" & sName & "." & FileEx

                '現在のファイルが見つかればファイルが開けない状態かをテストする
                'メインで処理中の場合で開くと削除されない
                Do While FileExistsE(oFile)
                    FileReadOnly(oFile, False)
                    If Not FileDelete(oFile) Then
                        ' Re-marking the file read-only restores the attribute cleared just above
                        ' on a file that stays in place.
                        FileReadOnly(oFile, True)
                        '削除できない場合は枝番を追加
                        CNT = CNT + 1
                        oFile = cPath & "\" & sName & "(" & CNT & ")." & FileEx
                    End If
                Loop
            Else
                oFile = sFilePath
            End If

            CMD = CN.CreateCommand
            ' The bytes are fetched only after the target path is settled, using a new command on
            ' CN.
            Dim Flg As Boolean = ReadRefFile(CMD, FID, FileData)

            If Not Flg Or FileData Is Nothing Then
                sErr = "ファイルの取得に失敗しました。"
                sErr = sErr & vbCrLf & DelFPath(oFile)
                MsgBox(sErr, MsgBoxStyle.Exclamation, "ワイドベース")
                RefDBtoFile = ""
                Exit Function
            End If

            ' FileMode.Create truncates an existing file, which matters when sFilePath names one.
            Dim fs As FileStream = New FileStream(oFile, FileMode.Create, FileAccess.Write)
            fs.Write(FileData, 0, FileData.Length)  'バイナリデータをファイルへ書き込み
            fs.Close()

            RefDBtoFile = oFile

        Catch ex As Exception
            RefDBtoFile = ""
        Finally
            CMD = Nothing
            FI = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same flow as RefDBtoFile for a report template in SYS_OutputExcel. EX_FileName gives the
    ''' temp file name and EX_FileData gives the bytes.
    ''' </summary>
    Public Function OutputExcelDBtoFile(ByVal CN As OleDbConnection, ByVal EXID As Integer, Optional ByVal sFilePath As String = "") As String
        Dim CMD As OleDbCommand = Nothing
        Dim EX As New cDbDataOne("SYS_OutputExcel", "EX_ID")
        Dim FileData As Byte() = Nothing

        Dim oFile As String = ""
        Dim iFile As String = ""
        Dim sErr As String = ""

        Try
            If Not EX.ReadData(CN, EXID) Then
                sErr = "ファイル情報のに失敗しました。"
                sErr = sErr & vbCrLf & EX.ERRSTR
                MsgBox(sErr, MsgBoxStyle.Exclamation, "ワイドベース")
                OutputExcelDBtoFile = ""
                Exit Function
            End If

            iFile = dbStr(EX("EX_FileName"))

            If sFilePath = "" Then
                Dim cPath As String
                Dim CNT As Integer
                Dim FileEx As String
                Dim sName As String

                cPath = AddBS(GetTempPath) & "JalviRel"
                FoldCreateE(cPath)

                'テンポラリ用ファイル作成
                FileEx = GetFileType(iFile)
                sName = CutType(iFile)
                CNT = 0

                oFile = cPath & "\" & sName & "." & FileEx

                Do While FileExistsE(oFile)
                    FileReadOnly(oFile, False)
                    If Not FileDelete(oFile) Then
                        FileReadOnly(oFile, True)
                        CNT = CNT + 1
                        oFile = cPath & "\" & sName & "(" & CNT & ")." & FileEx
                    End If
                Loop
            Else
                oFile = sFilePath
            End If

            CMD = CN.CreateCommand
            Dim Flg As Boolean = ReadOutputExcelFile(CMD, EXID, FileData)

            If Not Flg Or FileData Is Nothing Then
                sErr = "ファイルの取得に失敗しました。"
                sErr = sErr & vbCrLf & DelFPath(oFile)
                MsgBox(sErr, MsgBoxStyle.Exclamation, "ワイドベース")
                OutputExcelDBtoFile = ""
                Exit Function
            End If

            Dim fs As FileStream = New FileStream(oFile, FileMode.Create, FileAccess.Write)
            fs.Write(FileData, 0, FileData.Length)  'バイナリデータをファイルへ書き込み
            fs.Close()

            OutputExcelDBtoFile = oFile

        Catch
            OutputExcelDBtoFile = ""
        Finally
            CMD = Nothing
            EX = Nothing
        End Try
    End Function

    '********************************************************************
    ' 機能：データのアクセスログの記録
    '********************************************************************
    Public Sub SetOPLog(ByVal iLogType As LOGTYPE, ByVal sMemo As String,
                        Optional ByVal iMID As Integer = -1, Optional ByVal iRID As Integer = -1)

        Dim OL As New cDbDataAutoOne("SYS_Operation_Log", "OL_ID")

        Try
            If True Or Not gDB.IsCon Then Exit Sub

            '記録
            If OL.NewData(gDB.DB) Then
                ' The record holds the time, the LOGTYPE value, the memo, the machine name and the
                ' current user. OL_MID and OL_RID are set only for positive IDs and otherwise stay
                ' unset.
                OL("OL_Date") = Now
                OL("OL_Type") = iLogType
                OL("OL_Memo") = sMemo
                OL("OL_PcName") = System.Environment.MachineName
                ' GetLoginUser groups these rows by OL_Operator and OL_PcName, then reads the memo
                ' of the newest OL_Type 0 row for each pair.
                OL("OL_Operator") = gUser("U_Name")
                If iMID > 0 Then
                    OL("OL_MID") = iMID
                End If
                If iRID > 0 Then
                    OL("OL_RID") = iRID
                End If

                OL.UpdateData(gDB.DB, -1)
            End If

        Catch ex As Exception
        Finally
            OL = Nothing
        End Try
    End Sub

    Public Function SetEditInfo(ByVal iMID As Integer, Optional ByVal iRID As Integer = -1) As Integer
        Dim ED As New cDbDataOne("SYS_EditInfo", "ED_ID")
        Dim EditID As Integer

        Try
            If True Or Not gDB.IsCon Then Exit Function
            EditID = -1

            '記録
            If ED.NewData(gDB.DB) Then
                ' The row names the current user and machine. CheckEditMID and CheckEditRID show
                ' these two values to whoever finds the row.
                ED("ED_Date") = Now
                ED("ED_PcName") = System.Environment.MachineName
                ED("ED_Operator") = gUser("U_Name")
                If iMID > 0 Then
                    ED("ED_MID") = iMID
                End If
                If iRID > 0 Then
                    ED("ED_RID") = iRID
                End If

                ED.UpdateData(gDB.DB, -1)

                ' ED_ID is read after UpdateData, so the key comes from the saved record; a
                ' non-positive ID is reported as -1.
                EditID = dbInt(ED("ED_ID"))
            End If

            If EditID > 0 Then
                Return EditID
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        Finally
            ED = Nothing
        End Try
    End Function

    Public Sub DelEditInfo(ByVal EDID As Integer)
        Dim ED As New cDbDataOne("SYS_EditInfo", "ED_ID")

        Try
            If True Or Not gDB.IsCon Then Exit Sub

            ' EDID is the key returned by SetEditInfo; the row is removed by that key alone.
            ED.DeleteData(gDB.DB, EDID)
        Catch ex As Exception
        Finally
            ED = Nothing
        End Try
    End Sub

    Public Sub IniEditInfo()
        Dim CMD As OleDbCommand = Nothing

        Try

        Catch ex As Exception
        Finally
            CMD = Nothing
        End Try
    End Sub

    Public Function CheckEditMID(ByVal iMID As Integer, ByRef sMsg As String) As Boolean
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing


        Try
            Dim sSQL As String
            CheckEditMID = False

            CMD = gDB.DB.CreateCommand
            ' Any SYS_EditInfo row for this main record counts as in use, whoever wrote it,
            ' including the current user. sMsg is filled from the first row read and is left
            ' untouched when none is found.
            sSQL = "SELECT * FROM SYS_EditInfo WHERE ED_MID = " & cDBstr.SetDB(iMID)
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader
            If RD.Read Then
                sMsg = "表示しようとしているデータは次のユーザーが編集中です。" & vbCrLf & vbCrLf
                sMsg = sMsg & "ユーザー：" & dbStr(RD("ED_Operator")) & vbCrLf
                sMsg = sMsg & "ＰＣ名　：" & dbStr(RD("ED_PcName"))
                CheckEditMID = True
            End If
            RD.Close()

        Catch ex As Exception
            ' A failed query returns False, the same answer as not in use.
            Return False
        Finally
            CMD = Nothing
        End Try
    End Function

    Public Function CheckEditRID(ByVal iRID As Integer, ByRef sMsg As String) As Boolean
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            Dim sSQL As String
            CheckEditRID = False

            CMD = gDB.DB.CreateCommand
            ' Same check for a relation record by ED_RID; only the wording of the message differs.
            sSQL = "SELECT * FROM SYS_EditInfo WHERE ED_RID = " & cDBstr.SetDB(iRID)
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader
            If RD.Read Then
                sMsg = "表示しようとしているデータは次のユーザーにより開かれています。" & vbCrLf & vbCrLf
                sMsg = sMsg & "ユーザー：" & dbStr(RD("ED_Operator")) & vbCrLf
                sMsg = sMsg & "ＰＣ名　：" & dbStr(RD("ED_PcName"))
                CheckEditRID = True
            End If
            RD.Close()
        Catch ex As Exception
            Return False
        Finally
            CMD = Nothing
        End Try
    End Function

    Public Sub SetHaitaMode(ByVal HFlg As Boolean)
        Dim HD As New cDbDataCom("SYS_Configuration", "CNF_ID")

        Try
            '記録
            If Not HD.ReadData(gDB.DB, "HAITA") Then
                ' Read, create if missing, then save under the same key: the HAITA row ends with
                ' CNF_Value 1 or 0 either way.
                HD.NewData(gDB.DB)
            End If

            HD("CNF_ID") = "HAITA"
            HD("CNF_Value") = IIf(HFlg, 1, 0)

            HD.UpdateData(gDB.DB, "HAITA")


        Catch ex As Exception
        Finally
            HD = Nothing
        End Try
    End Sub

    Public Function GetHaitaMode() As Boolean
        Dim HD As New cDbDataCom("SYS_Configuration", "CNF_ID")

        Try
            ' A missing HAITA row means the mode is off; otherwise CNF_Value is converted with
            ' dbBoo.
            If Not HD.ReadData(gDB.DB, "HAITA") Then
                GetHaitaMode = False
                Exit Function
            End If

            Return dbBoo(HD("CNF_Value"))

        Catch ex As Exception
            Return False
        Finally
            HD = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Compacts an Access/Jet database in place. JRO writes a compacted copy to a temporary file,
    ''' and that copy then overwrites the original.
    ''' </summary>
    Public Function MdbReNew(ByVal sMdbPath As String, ByRef sErr As String, Optional ByVal sPassWD As String = "") As Boolean
        Try

            Dim jro As JetEngine = New JetEngine()
            Dim prov As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
            Dim tmpmdb As String = System.IO.Path.GetTempFileName()
            ' GetTempFileName creates an empty file, and CompactDatabase needs a destination that
            ' does not exist yet, so the file is deleted and only its name is used.
            System.IO.File.Delete(tmpmdb)
            ' The password goes into the provider string used for both source and destination, so
            ' the compacted file opens with the same password.
            If sPassWD <> "" Then
                prov = prov & ";Jet OLEDB:Database Password=" & sPassWD & ";"
            End If

            jro.CompactDatabase(prov & "Data Source=" & sMdbPath, prov & "Data Source=" & tmpmdb)
            ' The original is overwritten only after compaction succeeded; a failure before this
            ' point leaves it unchanged and returns the message in sErr.
            System.IO.File.Copy(tmpmdb, sMdbPath, True)
            System.IO.File.Delete(tmpmdb)

            Return True
        Catch ex As Exception
            sErr = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs BACKUP DATABASE for sBakDB to sBakPath, a path resolved on the SQL Server machine, not
    ''' the client. Closing brackets in the name and single quotes in the path are doubled so they
    ''' stay inside their delimiters.
    ''' </summary>
    Public Function BackUpSQL(ByVal oCon As OleDbConnection, ByVal sBakDB As String, ByVal sBakPath As String, ByRef sErr As String) As Boolean
        Dim oCMD As OleDbCommand = Nothing

        Try
            Dim sSQL As String

            oCMD = oCon.CreateCommand

            sSQL = "BACKUP DATABASE [" & Replace(sBakDB, "]", "]]") & "] TO DISK = '" & Replace(sBakPath, "'", "''") & "'"

            oCMD.CommandText = sSQL
            oCMD.ExecuteNonQuery()

            BackUpSQL = True

        Catch ex As Exception
            sErr = ex.Message
            Return False

        Finally
            oCMD = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Restores sBakDB from a backup file over its current files, with oCon connected to that
    ''' database. Its physical file paths are read first and the backup's logical names next. Then
    ''' the connection switches to master, other sessions on the database are ended, and the restore
    ''' runs with MOVE to the same paths before switching back.
    ''' </summary>
    Public Function RestoreSQL(ByVal oCon As OleDbConnection, ByVal sBakDB As String, ByVal sBakPath As String, ByRef sErr As String) As Boolean
        Dim oCMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            Dim sSQL As String

            Dim LogName As String = ""
            Dim DataName As String = ""
            Dim mdfPath As String = ""
            Dim ldfPath As String = ""

            Dim cName As String
            Dim [cType] As String

            oCMD = oCon.CreateCommand

            ' sys.database_files describes the connection's current database, where type 0 is a
            ' data file and 1 is the log. The first file of each kind is kept.
            sSQL = "SELECT * FROM sys.database_files"
            oCMD.CommandText = sSQL

            RD = oCMD.ExecuteReader
            While RD.Read
                cName = dbStr(RD("physical_name"))
                [cType] = dbStr(RD("Type"))

                If UCase([cType]) = "0" Then  'データ
                    mdfPath = cName
                ElseIf UCase([cType]) = "1" Then  'ログ
                    ldfPath = cName
                End If

                If mdfPath <> "" And ldfPath <> "" Then
                    Exit While
                End If
            End While

            RD.Close()

            ' A database without both a data file and a log file is refused before anything is
            ' changed.
            If mdfPath = "" Or ldfPath = "" Then
                sErr = "このデータベースはワイドベースではバックアップできません。"
                Return False
            End If

            Try
                ' FILELISTONLY lists the backup's files with type D for data and L for log; their
                ' logical names are what the MOVE clauses need.
                sSQL = "RESTORE FILELISTONLY FROM DISK = '" & Replace(sBakPath, "'", "''") & "' WITH FILE = 1"

                oCMD.CommandText = sSQL

                RD = oCMD.ExecuteReader

                While RD.Read
                    cName = dbStr(RD("Logicalname"))
                    [cType] = dbStr(RD("type"))

                    If UCase([cType]) = "D" Then  'データ
                        DataName = cName
                    ElseIf UCase([cType]) = "L" Then  'ログ
                        LogName = cName
                    End If

                    If DataName <> "" And LogName <> "" Then
                        Exit While
                    End If
                End While

                RD.Close()

                If DataName = "" Or LogName = "" Then
                    sErr = "バックアップファイルが正しくありません。"
                    Return False
                End If

            Catch ex As Exception
                ' A file that cannot be read as a backup is reported here, before the connection
                ' leaves the database.
                sErr = "バックアップファイルが正しくありません。" & ex.Message
                Return False

            End Try

            ' Moving to master first keeps this connection's own session off the database being
            ' replaced.
            oCon.ChangeDatabase("master")

            sSQL = "SELECT spid FROM sysprocesses WHERE dbid=DB_ID('" & Replace(sBakDB, "'", "''") & "')"

            oCMD.CommandText = sSQL

            RD = oCMD.ExecuteReader

            Dim spid(0) As Integer
            Dim cnt As Integer = 0
            While RD.Read
                cnt = cnt + 1
                ReDim Preserve spid(cnt)
                spid(cnt) = dbInt(RD("spid"))
            End While

            RD.Close()

            '蹴散らし
            Dim c As Integer
            ' Each KILL is tried on its own and failures are ignored, so a session that already
            ' ended does not stop the restore.
            For c = 1 To UBound(spid)
                Try
                    sSQL = "KILL " & spid(c)
                    oCMD.CommandText = sSQL
                    oCMD.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            Next

            sSQL = "RESTORE DATABASE [" & Replace(sBakDB, "]", "]]") & "] FROM DISK = '" & Replace(sBakPath, "'", "''") & "' WITH FILE = 1 "
            sSQL = sSQL & ",MOVE '" & Replace(DataName, "'", "''") & "' TO '" & Replace(mdfPath, "'", "''") & "'"
            sSQL = sSQL & ",MOVE '" & Replace(LogName, "'", "''") & "' TO '" & Replace(ldfPath, "'", "''") & "'"
            ' REPLACE lets the restore overwrite the existing database, and the MOVE clauses place
            ' its files at the paths the database already used.
            sSQL = sSQL & ",NOUNLOAD, REPLACE"

            oCMD.CommandText = sSQL
            oCMD.ExecuteNonQuery()

            ' The connection returns to the restored database, so callers continue on the same
            ' database they started with.
            oCon.ChangeDatabase(sBakDB)

            RestoreSQL = True

        Catch ex As Exception
            sErr = ex.Message
            Return False

        Finally
            oCMD = Nothing

        End Try
    End Function


    'レジストリの調整
    Public Function GetItemHeight(ByVal sColName As String, Optional ByVal DefH As Single = 30) As Integer
        Try
            Dim oReg As Microsoft.Win32.RegistryKey
            Dim sPath As String
            Dim sKey As String

            Dim dbname As String = System.IO.Path.GetFileNameWithoutExtension(gDBName)

            ' Heights are stored per database and per field, under
            ' HKCU\Software\JalviRel\<database name>\HEIGHT_<field>. DefH applies until a height
            ' is saved, and any error returns 30.
            sPath = REGPATH & "\" & dbname

            sKey = "HEIGHT_" & sColName

            ' CreateSubKey opens the key or creates it, so even a read leaves the key in place.
            oReg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sPath)

            ' The stored value, or DefH, goes through CInt, which rounds halves to even; a DefH of
            ' 30.5 gives 30.
            Dim iHeight As Integer = CInt(oReg.GetValue(sKey, DefH))

            oReg.Close()

            Return iHeight
        Catch ex As Exception
            Return 30
        End Try
    End Function

    ''' <summary>
    ''' Saves the height that GetItemHeight reads back. sColName must be the same ITM_FIELD key that
    ''' SetEltData passes, and the value is kept per database name taken from gDBName.
    ''' </summary>
    Public Sub SetItemHeight(ByVal sColName As String, ByVal ColH As Integer)
        Try
            Dim oReg As Microsoft.Win32.RegistryKey
            Dim sPath As String
            Dim sKey As String

            Dim dbname As String = System.IO.Path.GetFileNameWithoutExtension(gDBName)

            sPath = REGPATH & "\" & dbname

            sKey = "HEIGHT_" & sColName

            oReg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sPath)

            oReg.SetValue(sKey, ColH) '値の書き込み

            oReg.Close()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a workbook as a report template only if it has sheets named メイン情報 and 対応履歴 plus at
    ''' least one more. Returns "" when accepted and a message otherwise; a workbook with exactly
    ''' those two sheets is rejected because the count is not above 2.
    ''' </summary>
    Public Function IsWDBOutputExcel(ByVal sPath As String) As String
        Try
            Dim oWB As SpreadsheetGear.IWorkbook
            Dim oST As SpreadsheetGear.IWorksheet

            Dim sMsg As String

            If Not FileExistsE(sPath) Then
                sMsg = "エクセルテンプレートファイルが見つかりません。"
                Return sMsg
            End If

            oWB = SpreadsheetGear.Factory.GetWorkbook(sPath)

            Dim cnt As Integer = 0
            For Each oST In oWB.Worksheets
                ' Sheet names are unique within a workbook, so cnt reaches 2 only when both data
                ' sheets exist.
                If oST.Name = "メイン情報" Or oST.Name = "対応履歴" Then
                    cnt = cnt + 1
                End If
            Next

            If oWB.Worksheets.Count <= 2 Or cnt < 2 Then
                oWB.Close()
                sMsg = "エクセルテンプレートファイルではありません。"
                Return sMsg
            End If

            oWB.Close()
            oWB = Nothing

            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Makes a valid template open on a report sheet. When the active sheet is one of the two data
    ''' sheets, the first other sheet is selected and the file is saved; otherwise the file is
    ''' closed without saving.
    ''' </summary>
    Public Sub SetActSTOutputExcel(ByVal sPath As String)
        Dim oWB As SpreadsheetGear.IWorkbook
        Dim oST As SpreadsheetGear.IWorksheet

        Try
            If IsWDBOutputExcel(sPath) <> "" Then
                Return
            End If

            oWB = SpreadsheetGear.Factory.GetWorkbook(sPath)

            Dim actName As String = oWB.ActiveSheet.Name

            If actName = "メイン情報" Or actName = "対応履歴" Then
                actName = ""
            End If

            If actName = "" Then
                For Each oST In oWB.Worksheets
                    If Not oST.Name = "メイン情報" And Not oST.Name = "対応履歴" Then
                        actName = oST.Name
                        Exit For
                    End If
                Next
                ' IsWDBOutputExcel has already required a third sheet, so the loop always finds a
                ' name to select.
                oWB.Worksheets(actName).Select()
                oWB.Save()
            End If

            oWB.Close()
            oWB = Nothing
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the submenu with one item per template in EX_Order order. Tag carries EX_ID and
    ''' names run MIREP_1, MIREP_2 and so on. With no templates a single disabled (未登録) item with
    ''' Tag -1 is added.
    ''' </summary>
    Public Sub SetOutputMenu(ByVal oPMenu As System.Windows.Forms.ToolStripMenuItem)
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            oPMenu.DropDownItems.Clear()

            Dim sSQL As String
            Dim cnt As Integer = 0

            CMD = gDB.DB.CreateCommand

            sSQL = "SELECT EX_ID,EX_Title FROM SYS_OutputExcel ORDER BY EX_Order"
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader

            While RD.Read
                cnt = cnt + 1

                Dim miMen As New System.Windows.Forms.ToolStripMenuItem

                miMen.Name = "MIREP_" & cnt
                miMen.Text = dbStr(RD("EX_Title"))
                miMen.Tag = dbInt(RD("EX_ID"))

                oPMenu.DropDownItems.Add(miMen)
            End While
            RD.Close()

            If cnt = 0 Then
                Dim miMen As New System.Windows.Forms.ToolStripMenuItem

                miMen.Name = "MIREP_0"
                miMen.Text = "（未登録）"
                miMen.Tag = -1
                miMen.Enabled = False

                oPMenu.DropDownItems.Add(miMen)
            End If


        Catch ex As Exception
        Finally
            CMD = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Fills a template with one main record and its relation rows, then either opens it in Excel
    ''' (iOut 0) or prints it on sPrinter, and finally logs an OUTPUT entry. Returns True on
    ''' success; errors show a message and return False.
    ''' </summary>
    Public Function OutputExcelReport(ByVal iMainID As Integer, ByVal iExID As Integer, ByVal iOut As Integer, ByVal sPrinter As String) As Boolean
        Dim EX As New cDbDataOne("SYS_OutputExcel", "EX_ID")
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            Dim sItem() As String
            Dim iCnt As Integer

            Dim sMsg As String
            Dim sFilePath As String = ""
            Dim sExTitle As String = ""

            '出力エクセルファイルの取得
            If Not EX.ReadData(gDB.DB, iExID) Then
                sMsg = "ファイル情報のに失敗しました。"
                sMsg = sMsg & vbCrLf & EX.ERRSTR
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Return False
            End If

            ' The template is opened from the path stored in EX_FileName. A record that carries
            ' the file in EX_FileData stores only the bare name, so its bytes are written out to
            ' the temp folder and opened from there.
            sFilePath = dbStr(EX("EX_FileName"))
            If Not FileExistsE(sFilePath) And IsArray(EX("EX_FileData")) Then sFilePath = OutputExcelDBtoFile(gDB.DB, iExID)
            sExTitle = dbStr(EX("EX_Title"))

            If Not FileExistsE(sFilePath) Then
                sMsg = "テンプレートファイルが見つかりません。" & vbCrLf & vbCrLf & sFilePath
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "ワイドベース")
                Return False
            End If

            Dim WB As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(sFilePath)
            ' The template's active sheet name is kept so the Excel copy can open on the same
            ' sheet.
            Dim actsheet As String = WB.ActiveSheet.Name

            CMD = gDB.DB.CreateCommand

            Dim ST As SpreadsheetGear.IWorksheet
            Dim sSQL As String

            'メイン
            ST = WB.Worksheets("メイン情報")
            ' ClearContents empties the data sheet of old values and keeps its formatting.
            ST.Cells.ClearContents()

            sSQL = "SELECT * FROM SYS_ItemInfo WHERE ITM_KIND = 0 ORDER BY ITM_ORDER"
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader
            ' Main layout: sItem is 1-based here. Item n's name goes to row n in column A and its
            ' value to row n in column B, and row 0 stays empty. With one item, A2 holds its name
            ' and B2 its value.
            iCnt = 0
            ReDim sItem(iCnt)

            While RD.Read
                iCnt += 1
                ReDim Preserve sItem(iCnt)
                ST.Cells(iCnt, 0).Value = dbStr(RD("ITM_NAME"))
                sItem(iCnt) = dbStr(RD("ITM_FIELD"))
            End While
            RD.Close()

            sSQL = "SELECT * FROM T_MainInfo WHERE M_ID = " & iMainID
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader

            If RD.Read Then
                For i As Integer = 1 To UBound(sItem)
                    ' Values are read by field name from the main row; when M_ID does not exist,
                    ' column B stays empty.
                    ST.Cells(i, 1).Value = dbStr(RD(sItem(i)))
                Next
            End If
            RD.Close()

            '対応区分
            ST = WB.Worksheets("対応履歴")
            ST.Cells.ClearContents()

            sSQL = "SELECT * FROM SYS_ItemInfo WHERE ITM_KIND = 1 ORDER BY ITM_ORDER"
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader

            ' Relation layout is transposed and 0-based. Row 0 holds item names across the
            ' columns, and each relation row fills the next worksheet row, newest R_ID first.
            iCnt = -1
            ReDim sItem(0)

            While RD.Read
                iCnt += 1
                ReDim Preserve sItem(iCnt)
                ST.Cells(0, iCnt).Value = dbStr(RD("ITM_NAME"))
                sItem(iCnt) = dbStr(RD("ITM_FIELD"))
            End While
            RD.Close()

            Dim rN As Integer

            sSQL = "SELECT * FROM T_MainRelationInfo WHERE M_ID = " & iMainID & " ORDER BY R_ID DESC"
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader
            rN = 0

            While RD.Read
                rN = rN + 1
                iCnt = -1
                For iCnt = 0 To UBound(sItem)
                    ST.Cells(rN, iCnt).Value = dbStr(RD(sItem(iCnt)))
                Next
            End While
            RD.Close()

            If iOut = 0 Then    'エクセル
                ' The filled workbook is saved to a temp file and opened in Excel through
                ' late-bound COM. Sheets.Copy with no destination copies all sheets into a new,
                ' unsaved workbook. The temp workbook is then closed and deleted, leaving the user
                ' with the untitled copy.
                sFilePath = SaveSpreadTemp(WB, True)

                ST = Nothing
                WB = Nothing
                Dim xlB As Object = Nothing
                Dim xlA As Object = ExcelAppGet()

                If xlA IsNot Nothing Then
                    xlA.DisplayAlerts = False
                    xlA.Workbooks.Open(sFilePath)
                    xlB = xlA.ActiveWorkbook

                    xlA.Visible = True   'Hideして実行しているのに必要
                    xlB.Sheets.Copy()
                    xlA.ActiveWorkbook.WorkSheets(actsheet).Select()
                    xlA.ActiveWorkbook.saved = True
                    xlB.close(False)
                End If
                FileDelete(sFilePath)

                If xlA IsNot Nothing Then
                    xlA.DisplayAlerts = True
                    ' Both COM objects are released and the garbage collector is run after the
                    ' Excel session is handed to the user.
                    If System.Runtime.InteropServices.Marshal.IsComObject(xlB) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlB)
                    If System.Runtime.InteropServices.Marshal.IsComObject(xlA) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlA)
                    xlB = Nothing
                    xlA = Nothing
                Else
                    MsgBox("エクセルの起動に失敗しました。", MsgBoxStyle.Exclamation, "ワイドベース")
                    Return False
                End If
                System.GC.Collect()
            Else
                '現在選択のプリンタを取得
                Dim pd As New Printing.PrintDocument()
                Dim dp As String = pd.PrinterSettings.PrinterName

                '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
                'プリンタの設定とプリント
                '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
                '切り替え
                If Not dp = sPrinter Then
                    ' The Windows default printer is switched to sPrinter only for this print and
                    ' is set back to the previously selected printer afterwards.
                    Call SetDefaultPrinter(sPrinter)    'プリンターの切り替え
                End If

                ST = WB.Worksheets("帳票出力")
                ST.Cells(2, 1).Value = ST.Cells(2, 1).Value  'まずは再計算

                Dim s_View As New SpreadsheetGear.Windows.Forms.WorkbookView(WB)
                s_View.Print(False)

                ST = Nothing
                WB = Nothing

                If Not dp = sPrinter Then    '元のプリンタに戻す
                    Call SetDefaultPrinter(dp)
                End If

                pd = Nothing
            End If

            Dim sMain As String = GetMNamefromMID(iMainID)
            ' Log memo example: main ID 12 with name X gives "[12 X] (title)を出力". An empty name
            ' gives "[12] (title)を出力" because Trim removes the trailing space.
            sMsg = "[" & Trim(iMainID & " " & sMain) & "] (" & sExTitle & ")を出力"
            Call SetOPLog(LOGTYPE.OUTPUT, sMsg, iMainID)
            OutputExcelReport = True

        Catch exc As Exception
            MsgBox("エクセルファイルの出力に失敗しました。" & exc.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            CMD = Nothing
            EX = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds users taken to be logged in: distinct operator and PC pairs with log entries in the
    ''' last 12 hours, each kept only if its newest OL_Type 0 row has the memo ログイン. Results go to
    ''' 1-based sUName and sUPC with index 0 unused. Returns True when at least one pair is found.
    ''' </summary>
    Public Function GetLoginUser(ByVal oDB As OleDbConnection, ByRef sUName() As String, ByRef sUPC() As String, Optional ByVal MGFlg As Boolean = False) As Boolean
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing
        Dim sSQL As String

        Dim s As Integer = 0

        Try
            ReDim sUName(0)
            ReDim sUPC(0)

            Dim OpeName() As String
            Dim OpePC() As String

            CMD = oDB.CreateCommand

            ReDim OpeName(0)
            ReDim OpePC(0)

            'ログインに使われているリストを作る
            sSQL = "SELECT OL_Operator, OL_PcName FROM SYS_Operation_Log"
            ' The 12-hour window is measured back from this machine's clock.
            sSQL = sSQL & " WHERE OL_Date >= " & cDBstr.SetDB(DateAdd(DateInterval.Hour, -12, Now))

            '管理者ならば自分が表示されない
            If Not MGFlg Then
                ' The current user's own rows are excluded unless MGFlg is True.
                sSQL = sSQL & " AND OL_Operator <> " & cDBstr.SetDB(gUser("U_Name"))
            End If

            sSQL = sSQL & " GROUP BY OL_Operator, OL_PcName"

            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader
            s = 0

            While RD.Read
                s = s + 1
                ReDim Preserve OpeName(s)
                ReDim Preserve OpePC(s)
                OpeName(s) = dbStr(RD("OL_Operator"))
                OpePC(s) = dbStr(RD("OL_PcName"))
            End While
            RD.Close()

            Dim Ix As Integer
            Dim Pi As Integer = 0

            ' Each pair costs one more query. A pair whose newest type-0 row carries any other
            ' memo is left out, even if it has older login rows.
            For Ix = 1 To UBound(OpeName)
                sSQL = "SELECT * FROM SYS_Operation_Log"
                sSQL = sSQL & " WHERE OL_Operator = " & cDBstr.SetDB(OpeName(Ix))
                sSQL = sSQL & " AND OL_PcName = " & cDBstr.SetDB(OpePC(Ix))
                sSQL = sSQL & " AND OL_Type = 0"
                sSQL = sSQL & " ORDER BY OL_ID DESC"

                CMD.CommandText = sSQL
                RD = CMD.ExecuteReader

                If RD.Read Then
                    If dbStr(RD("OL_Memo")) = "ログイン" Then
                        Pi = Pi + 1
                        ReDim Preserve sUName(Pi)
                        ReDim Preserve sUPC(Pi)
                        sUName(Pi) = OpeName(Ix)
                        sUPC(Pi) = OpePC(Ix)
                    End If
                End If

                RD.Close()
            Next

            Return Pi > 0

        Catch ex As Exception
            Return False
        Finally
            CMD = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Trial period check against a start date kept encoded in the registry. Returns True while
    ''' fewer than 30 days have passed and sets gDemoLimitDay to the days left; otherwise it shows a
    ''' message and returns False.
    ''' </summary>
    Public Function CheckDemoLimit() As Boolean
        Dim sErr As String = ""

        Try
            Dim oReg As Microsoft.Win32.RegistryKey
            Dim sPath As String
            Dim sKey As String
            Dim sVal As String = ""

            Dim iOk As Boolean = False
            Dim LDate As Date
            Dim d As DateTime

            'カレントユーザの、SOFTWAREサブキーを開く
            sPath = "Software\JalviRel"
            sKey = "FPASS"

            oReg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sPath)

            '文字列データの読み出し 
            sVal = CStr(oReg.GetValue(sKey, ""))

            '始めてならば今日の日付をいれる
            If sVal = "" Then
                ' On first run the start date is encoded and written to
                ' HKCU\Software\JalviRel\FPASS, and the full 30 days are granted.
                sVal = Format(Now, "yyyy/MM/dd")
                sVal = TraCodeTo(sVal, "<TRIAL_KEY>")
                oReg.SetValue(sKey, sVal) '値の書き込み

                oReg.Close()

                gDemoLimitDay = 30
                iOk = True
            Else
                oReg.Close()
                sVal = TraCodeFrom(sVal, "<TRIAL_KEY>")
                ' A stored value that does not decode to a date also ends the check with False.
                If IsDate(sVal) Then
                    ' Today's date string is assigned to a Date, dropping the time, so DateDiff
                    ' counts whole calendar days.
                    d = Format(Now, "yyyy/MM/dd")
                    LDate = CDate(sVal)

                    '差
                    Dim sa As Integer

                    sa = CInt(DateDiff(DateInterval.Day, LDate, d))

                    ' Example: a start 5 days ago gives sa 5 and 25 days left with no message. A
                    ' start 12 days ago gives 18 days left with a reminder, which is shown from
                    ' day 10 on. 30 days or more ends with the expiry message, and a negative
                    ' difference, from a start date after today, is treated as unverifiable.
                    If sa >= 0 And sa < 30 Then   '制限の範囲なら大丈夫
                        gDemoLimitDay = 30 - sa

                        If sa >= 10 Then
                            sErr = "トライアル版の使用期限は残り " & gDemoLimitDay & "日です。"
                            sErr = sErr & vbCrLf & "使用期限が終了するとトライアル版は起動できなくなります。"
                            MsgBox(sErr, MsgBoxStyle.Information, "ワイドベース")
                        End If
                        iOk = True
                    Else
                        If sa >= 30 Then
                            sErr = "トライアル版の使用期限が切れています。"
                        Else
                            sErr = "トライアル版の使用期限を確認できません。"
                        End If
                        sErr = sErr & vbCrLf & "プログラムを終了します。"
                        MsgBox(sErr, MsgBoxStyle.Information, "ワイドベース")

                    End If
                Else
                    sErr = "トライアル版の使用期限を確認できません。"
                    sErr = sErr & vbCrLf & "プログラムを終了します。"
                    MsgBox(sErr, MsgBoxStyle.Information, "ワイドベース")
                End If
            End If

            Return iOk

        Catch ex As Exception
            sErr = "トライアル版の使用期限を確認できません。"
            sErr = sErr & vbCrLf & "プログラムを終了します。"
            MsgBox(sErr, MsgBoxStyle.Information, "ワイドベース")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns ITM_FIELD of item iFID, or "" when the item is missing or the query fails.
    ''' </summary>
    Public Function GetFieldName(ByVal iFID As Integer) As String
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Try
            Dim sSQL As String
            Dim sFN As String = ""

            CMD = gDB.DB.CreateCommand

            sSQL = "SELECT ITM_FIELD FROM SYS_ItemInfo WHERE ITM_ID = " & iFID
            CMD.CommandText = sSQL
            RD = CMD.ExecuteReader

            If RD.Read Then
                sFN = dbStr(RD("ITM_FIELD"))
            End If
            RD.Close()

            Return sFN
        Catch ex As Exception
            Return ""
        Finally
            CMD = Nothing
        End Try
    End Function
#End Region

End Module
