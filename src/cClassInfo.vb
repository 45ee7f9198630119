' Saves, loads and deletes single table rows through OleDb on top of the cDbDataCom base, which
' supplies the field list (FName, FType, FCount), key names, values reached as Me(i) or Me(name)
' and the error text pErrStr. cDbDataOne picks a new key on insert as the current maximum plus
' one. cDbDataAutoOne leaves the first key column out of its statements and reads the maximum back
' after inserting. clsItemInfo keeps item definitions in SYS_ItemInfo with their choice lists in
' SYS_ItemSelectList, and for a new item also adds a matching column to T_MainInfo or
' T_MainRelationInfo. Each write opens a transaction on its command, commits and clears it on
' success, and lets Finally roll back whenever the transaction is still set, which covers early
' returns and exceptions alike.
Imports System.Data.OleDb

'オート番号-------------------------------------
Public Class cDbDataOne
    Inherits cDbDataCom

    ''' <summary>
    ''' Row holder whose insert key is computed in code; Table and the key column names go straight
    ''' to the base constructor, so PID arguments passed later must follow the same order as these
    ''' names.
    ''' </summary>
    Sub New(ByVal Table As String, ByVal ParamArray PK() As String)
        MyBase.New(Table, PK)
    End Sub

    '-----------------------------------
    '更新処理
    '-----------------------------------
    Overrides Overloads Function UpdateData( _
                            ByVal CN As OleDbConnection _
                             , ByVal ParamArray PID() As String) As Boolean

        Dim Cmm As OleDbCommand
        Dim i As Integer
        Dim Ret As Integer
        Dim isPK As Integer
        Dim RecSet As OleDbDataReader
        Dim sSQL As String = ""
        Dim sFLD As String = ""

        ' Both start as Nothing so the Finally block can tell whether a reader or command was ever
        ' created.
        RecSet = Nothing
        Cmm = Nothing

        ' IsPKData picks the branch: 1 leads to an UPDATE of the row matching PID, 0 to an INSERT
        ' with a newly computed key, and any other value to the message that no key value was
        ' entered.
        Try
            '--------------------------------------------------------------
            'プライマリーキーのデータがあるか調べる①
            '--------------------------------------------------------------
            isPK = IsPKData(CN, PID)

            Cmm = CN.CreateCommand()
            ' The connection must be open for BeginTransaction; the transaction is attached to Cmm
            ' once and every statement below, including the MAX lookup, runs inside it.
            Cmm.Transaction = CN.BeginTransaction

            Select Case isPK
                Case 1
                    '更新

                    '-----------------------------
                    '   UPDATEコマンド
                    '-----------------------------

                    sSQL = "UPDATE " & ConTable & " SET"

                    ' Every field is written, key columns included; the first item gets a leading
                    ' space and later ones a comma, giving for two fields a list like " [A] =
                    ' 1,[B] = 'x'".
                    For i = 0 To FCount - 1
                        sFLD = sFLD & IIf(sFLD = "", " ", ",")
                        sFLD = sFLD & "[" & FName(i) & "]" & " = "
                        '型に応じてSQL文字列作成
                        sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                    Next i

                    sSQL = sSQL & sFLD

                    ' The WHERE matches PID rather than the record's current values, so a changed
                    ' key value is written by SET while the old row is still found; PID needs one
                    ' entry per key name, in PKeyName order.
                    sSQL = sSQL & " WHERE [" & PKeyName(0) & "]" & " = " & _
                    cDBstr.SetDB(PID(0), FType(PKeyName(0)))

                    For i = 1 To UBound(PKeyName)
                        sSQL = sSQL & " AND [" & PKeyName(i) & "]" & " = " & _
                        cDBstr.SetDB(PID(i), FType(PKeyName(i)))
                    Next
                Case 0
                    '登録
                    '-----------------------------
                    'オート番号取得処理
                    '-----------------------------

                    sSQL = "SELECT MAX(" & PKeyName(0) & ") AS MX" & " FROM " & ConTable

                    ' The new key is the table's current maximum of the first key column plus one,
                    ' e.g. 41 gives 42; it is stored in the record before the INSERT is built so
                    ' it appears among the values.
                    Cmm.CommandText = sSQL
                    RecSet = Cmm.ExecuteReader()

                    If RecSet.Read Then
                        Me(PKeyName(0)) = cDBstr.dbInt(RecSet("MX")) + 1
                    Else
                        ' Returning here still passes through Finally, which closes the reader and
                        ' rolls back the transaction.
                        Return False
                    End If

                    ' The reader has to be closed before Cmm runs another statement on the same
                    ' connection.
                    RecSet.Close()

                    '-----------------------------
                    '   INSERTコマンド
                    '-----------------------------
                    sSQL = "INSERT INTO " & ConTable & "("
                    For i = 0 To FCount - 1
                        sFLD = sFLD & IIf(sFLD = "", "", ",")
                        sFLD = sFLD & "[" & FName(i) & "]"
                    Next i

                    sSQL = sSQL & sFLD & ")" & " VALUES("

                    ' Reset because sFLD still holds the column list built just above.
                    sFLD = ""
                    For i = 0 To FCount - 1
                        sFLD = sFLD & IIf(sFLD = "", "", ",")
                        '型に応じてSQL文字列作成
                        sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                    Next i

                    sSQL = sSQL & sFLD & ")"

                Case Else
                    pErrStr = "主キー項目に値が入力されていません。"
                    Return False
            End Select

            Cmm.CommandText = sSQL
            Ret = Cmm.ExecuteNonQuery()

            ' Success needs at least one affected row; with zero the transaction stays set, so
            ' Finally rolls it back and False is returned.
            If Ret >= 1 Then
                Cmm.Transaction.Commit()
                ' Clearing the transaction after commit keeps the Finally block from rolling it
                ' back.
                Cmm.Transaction = Nothing
                ResetOrgDat()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure, including one from IsPKData or BeginTransaction, leaves its message in
            ' pErrStr for the caller.
            pErrStr = ex.Message
            Return False
        Finally
            If (Not RecSet Is Nothing) Then
                If Not RecSet.IsClosed Then RecSet.Close()
            End If
            ' Runs on every exit; after a commit Transaction is Nothing, so only failed or
            ' abandoned writes are rolled back.
            If Not Cmm Is Nothing AndAlso Not Cmm.Transaction Is Nothing Then Cmm.Transaction.Rollback()
        End Try

    End Function

End Class


'オート番号-------------------------------------
Public Class cDbDataAutoOne
    Inherits cDbDataOne

    ''' <summary>
    ''' Variant for tables whose first key column is filled by the table itself: that column is
    ''' never written, and after an insert the new key is read back.
    ''' </summary>
    Sub New(ByVal Table As String, ByVal ParamArray PK() As String)
        MyBase.New(Table, PK)
    End Sub

    '-----------------------------------
    '更新処理
    '-----------------------------------
    Overrides Overloads Function UpdateData( _
                            ByVal CN As OleDbConnection _
                             , ByVal ParamArray PID() As String) As Boolean

        Dim Cmm As OleDbCommand
        Dim i As Integer
        Dim Ret As Integer
        Dim isPK As Integer
        Dim RecSet As OleDbDataReader
        Dim sSQL As String = ""
        Dim sFLD As String = ""

        RecSet = Nothing
        Cmm = Nothing

        Try
            '--------------------------------------------------------------
            'プライマリーキーのデータがあるか調べる①
            '--------------------------------------------------------------
            isPK = IsPKData(CN, PID)

            Cmm = CN.CreateCommand()
            Cmm.Transaction = CN.BeginTransaction

            Select Case isPK
                Case 1
                    '更新

                    '-----------------------------
                    '   UPDATEコマンド
                    '-----------------------------

                    sSQL = "UPDATE " & ConTable & " SET"

                    For i = 0 To FCount - 1
                        ' Only PKeyName(0) is skipped; further key columns are still written, and
                        ' the WHERE below still matches PID.
                        If FName(i) <> PKeyName(0) Then
                            sFLD = sFLD & IIf(sFLD = "", " ", ",")
                            sFLD = sFLD & "[" & FName(i) & "]" & " = "
                            '型に応じてSQL文字列作成
                            sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                        End If
                    Next i

                    sSQL = sSQL & sFLD

                    sSQL = sSQL & " WHERE [" & PKeyName(0) & "]" & " = " & _
                    cDBstr.SetDB(PID(0), FType(PKeyName(0)))

                    For i = 1 To UBound(PKeyName)
                        sSQL = sSQL & " AND [" & PKeyName(i) & "]" & " = " & _
                        cDBstr.SetDB(PID(i), FType(PKeyName(i)))
                    Next
                Case 0
                    '登録

                    '-----------------------------
                    '   INSERTコマンド
                    '-----------------------------
                    sSQL = "INSERT INTO " & ConTable & "("
                    For i = 0 To FCount - 1
                        ' The first key column is left out of both the column list and the value
                        ' list so the two stay aligned.
                        If FName(i) <> PKeyName(0) Then
                            sFLD = sFLD & IIf(sFLD = "", "", ",")
                            sFLD = sFLD & "[" & FName(i) & "]"
                        End If
                    Next i

                    sSQL = sSQL & sFLD & ")" & " VALUES("

                    sFLD = ""
                    For i = 0 To FCount - 1
                        If FName(i) <> PKeyName(0) Then
                            sFLD = sFLD & IIf(sFLD = "", "", ",")
                            '型に応じてSQL文字列作成
                            sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                        End If
                    Next i

                    sSQL = sSQL & sFLD & ")"

                Case Else
                    pErrStr = "主キー項目に値が入力されていません。"
                    Return False
            End Select

            Cmm.CommandText = sSQL
            Ret = Cmm.ExecuteNonQuery()

            ' After an INSERT the new key is taken as the largest value now in the key column,
            ' read inside the same transaction and stored without adding one; e.g. an insert that
            ' produced 42 sets the record's key to 42.
            If isPK = 0 Then
                sSQL = "SELECT MAX(" & PKeyName(0) & ") AS MX" & " FROM " & ConTable

                Cmm.CommandText = sSQL
                RecSet = Cmm.ExecuteReader()

                If RecSet.Read Then
                    Me(PKeyName(0)) = cDBstr.dbInt(RecSet("MX"))
                Else
                    Return False
                End If

                RecSet.Close()
            End If

            ' Ret still refers to the INSERT or UPDATE, since the MAX query does not change it.
            If Ret >= 1 Then
                Cmm.Transaction.Commit()
                Cmm.Transaction = Nothing
                ResetOrgDat()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            pErrStr = ex.Message
            Return False
        Finally
            If (Not RecSet Is Nothing) Then
                If Not RecSet.IsClosed Then RecSet.Close()
            End If
            If Not Cmm Is Nothing AndAlso Not Cmm.Transaction Is Nothing Then Cmm.Transaction.Rollback()
        End Try

    End Function

End Class

''' <summary>
''' Item definition stored in SYS_ItemInfo under ITM_ID, plus its choice list; it inherits from
''' cDbDataOne but replaces reading, writing and deleting with its own versions.
''' </summary>
Public Class clsItemInfo
    Inherits cDbDataOne

    ''' <summary>
    ''' Choice list entries, filled from index 1 upward by ReadData; a cleared entry is skipped on
    ''' save and ends the count in ListCount.
    ''' </summary>
    Public pListItem() As String

    ''' <summary>
    ''' Counts entries by finding the first empty slot from index 1: with entries at 1 to 3 and
    ''' index 4 empty, 4 - 1 gives 3; if 1 to 99 are all filled it returns 99, and an exception such
    ''' as an unset or shorter array gives 0. The Set block is empty, so assignments change nothing.
    ''' </summary>
    Public Property ListCount() As Integer
        Get
            Dim i As Integer
            Try
                For i = 1 To 99
                    If pListItem(i) = "" Then
                        Return i - 1
                    End If
                Next i
                Return 99
            Catch
                Return 0
            End Try
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Sub New()
        MyBase.New("SYS_ItemInfo", "ITM_ID")

        ' ReDim (99) makes 100 slots, 0 to 99, matching the 100 that ReadData clears.
        ReDim pListItem(99)

    End Sub

    Public Overloads Overrides Function ReadData(ByVal CN As OleDbConnection _
                                 , ByVal ParamArray PID() As String) As Boolean
        Dim Cmm As OleDbCommand = Nothing
        Dim i As Integer
        Dim j As Integer
        Dim iFldCnt As Integer
        Dim iFldSize As Integer
        Dim bReadOK As Boolean
        Dim RecSet As OleDbDataReader = Nothing
        Try
            Dim sSQL As String
            Cmm = CN.CreateCommand()
            ' Only a single ITM_ID is accepted; more than one PID returns False without reading
            ' anything.
            If UBound(PID) = 0 Then
                sSQL = "SELECT * FROM " & ConTable
                sSQL = sSQL & " WHERE ITM_ID = ?"
                Cmm.CommandText = sSQL
                ' The ID is passed as a Double parameter, so PID(0) must be numeric text or CDbl
                ' throws and the message lands in pErrStr.
                Cmm.Parameters.AddWithValue("@ITM_ID", CDbl(PID(0)))
                RecSet = Cmm.ExecuteReader()
                ' A missing row is not an error: names, types and sizes still come from the
                ' reader's metadata, and each value and its original become DBNull.
                bReadOK = RecSet.Read()

                iFldCnt = RecSet.FieldCount - 1
                ReDim pRecData(iFldCnt)

                For i = 0 To iFldCnt
                    pRecData(i).FieldName = RecSet.GetName(i)
                    pRecData(i).FieldType = RecSet.GetFieldType(i).Name
                    ' Row i of the schema table describes column i, so ColumnSize is taken in the
                    ' same order as the fields.
                    iFldSize = CInt(RecSet.GetSchemaTable.Rows(i).Item("ColumnSize"))
                    pRecData(i).FieldSize = iFldSize
                    If bReadOK Then
                        pRecData(i).Value = RecSet(i)
                        pRecData(i).ValueOrg = pRecData(i).Value
                    Else
                        pRecData(i).Value = DBNull.Value
                        pRecData(i).ValueOrg = DBNull.Value
                    End If
                Next i
                RecSet.Close()
            Else
                Return False
            End If

            '-----------------------------------
            '   リスト項目の読込み
            '-----------------------------------
            Array.Clear(pListItem, 0, 100)

            ' The list is cleared first so entries of a previously read item do not survive; this
            ' query reuses the @ITM_ID parameter still attached to Cmm, so its ? gets the same ID.
            sSQL = "SELECT * FROM SYS_ItemSelectList"
            sSQL = sSQL & " WHERE ITM_ID = ?"
            sSQL = sSQL & " ORDER BY LST_ID"

            Cmm.CommandText = sSQL
            RecSet = Cmm.ExecuteReader()

            j = 0

            ' Entries go into indices 1 to 99 in LST_ID order, leaving index 0 empty; And
            ' evaluates both sides, so Read is still called on the pass where j has reached 99,
            ' and then the loop ends.
            Do While RecSet.Read() And j < 99
                j = j + 1
                pListItem(j) = cDBstr.dbStr(RecSet("LST_ITEM"))
            Loop
            RecSet.Close()

            ' True is returned even when no SYS_ItemInfo row matched the ID.
            Return True
        Catch ex As Exception
            pErrStr = ex.Message
            Return False

        Finally
            If Not RecSet Is Nothing Then
                If Not RecSet.IsClosed Then RecSet.Close()
            End If
            Cmm = Nothing
        End Try
    End Function

    Public Overloads Overrides Function UpdateData(ByVal CN As OleDbConnection _
                            , ByVal ParamArray PID() As String) As Boolean

        Dim Cmm As OleDbCommand = Nothing
        Dim i As Integer
        Dim Ret As Integer
        Dim sID As String

        Dim RecSet As OleDbDataReader = Nothing
        Dim sSQL As String = ""
        Dim sFLD As String = ""

        Try

            sID = PID(0)
            Cmm = CN.CreateCommand()
            Cmm.Transaction = CN.BeginTransaction

            Dim iMaxID As Integer
            Dim iFieldNo As Integer
            Dim iFldCnt As Integer
            Dim sSql2 As String

            ' Only PID(0) is used; Val greater than zero means update, while zero, a negative
            ' number or non-numeric text creates a new item.
            If Val(sID) > 0 Then
                '更新
                '-----------------------------
                '   UPDATEコマンド
                '-----------------------------

                sSQL = "UPDATE " & ConTable & " SET"
                sFLD = ""
                For i = 0 To FCount - 1
                    If FName(i) <> PKeyName(0) Then
                        sFLD = sFLD & IIf(sFLD = "", " ", ",")
                        sFLD = sFLD & FName(i) & " = "
                        '型に応じてSQL文字列作成
                        sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                    End If
                Next i

                sSQL = sSQL & sFLD
                ' The WHERE uses the key held in the record, not PID(0), so the record must
                ' already carry this item's ITM_ID.
                sSQL = sSQL & " WHERE " & PKeyName(0) & " = " & _
                cDBstr.SetDB(Me(PKeyName(0)), FType(PKeyName(0)))

                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

            Else

                '登録
                '-----------------------------
                sSQL = "INSERT INTO " & ConTable & "("
                sFLD = ""
                For i = 0 To FCount - 1
                    If FName(i) <> PKeyName(0) Then
                        sFLD = sFLD & IIf(sFLD = "", "", ",")
                        sFLD = sFLD & FName(i)
                    End If
                Next i

                sSQL = sSQL & sFLD & ")" & " VALUES("

                sFLD = ""
                For i = 0 To FCount - 1
                    If FName(i) <> PKeyName(0) Then
                        sFLD = sFLD & IIf(sFLD = "", "", ",")
                        '型に応じてSQL文字列作成
                        sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                    End If
                Next i
                sSQL = sSQL & sFLD & ")"
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                '-----------------------------
                'オート番号取得処理
                '-----------------------------
                sSQL = "SELECT MAX(" & PKeyName(0) & ") AS MX" & " FROM " & ConTable
                ' The key column was left out of the INSERT, so the new ITM_ID is taken as the
                ' largest one now in the table and becomes sID for the list rows written later.
                Cmm.CommandText = sSQL
                RecSet = Cmm.ExecuteReader()
                If RecSet.Read Then
                    Me("ITM_ID") = cDBstr.dbInt(RecSet("MX"))
                    sID = cDBstr.dbStr(Me("ITM_ID"))
                Else
                    Return False
                End If
                RecSet.Close()

                '-----------------------------
                'ItemフィールドID取得処理
                '-----------------------------
                iMaxID = 0
                ' Finds the highest number among field names starting with FLD, via NumOnly and
                ' CInt, and names the new field one higher; e.g. a highest of 7 gives FLD8, and no
                ' such rows give FLD1.
                sSQL = "SELECT ITM_FIELD FROM " & ConTable
                sSQL = sSQL & " WHERE LEFT(ITM_FIELD,3)='FLD'"

                Cmm.CommandText = sSQL
                RecSet = Cmm.ExecuteReader()
                Do While RecSet.Read
                    iFieldNo = CInt(NumOnly(cDBstr.dbStr(RecSet("ITM_FIELD"))))
                    If iFieldNo > iMaxID Then
                        iMaxID = iFieldNo
                    End If
                Loop
                RecSet.Close()

                Me("ITM_FIELD") = "FLD" & CStr(iMaxID + 1)

                '-----------------------------
                'ItemフィールドID書き込み処理
                '-----------------------------
                sSQL = "UPDATE " & ConTable & " SET"
                ' The full non-key update is repeated only to store the newly chosen ITM_FIELD in
                ' the row just inserted.
                sFLD = ""
                For i = 0 To FCount - 1
                    If FName(i) <> PKeyName(0) Then
                        sFLD = sFLD & IIf(sFLD = "", " ", ",")
                        sFLD = sFLD & FName(i) & " = "
                        '型に応じてSQL文字列作成
                        sFLD = sFLD & cDBstr.SetDB(Me(i), FType(i))
                    End If
                Next i

                sSQL = sSQL & sFLD
                sSQL = sSQL & " WHERE " & PKeyName(0) & " = " & _
                cDBstr.SetDB(Me(PKeyName(0)), FType(PKeyName(0)))

                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                '------------------------------------
                'データベースへのアイテム追加作業
                '------------------------------------
                Dim bExist As Boolean
                bExist = False

                '現存のアイテムID,名称を取得
                sSQL = "SELECT * FROM"

                ' ITM_KIND 0 selects T_MainInfo, any other value T_MainRelationInfo; only the
                ' reader's column names are used, to learn whether a column named like the new
                ' field already exists.
                If cDBstr.dbInt(Me("ITM_KIND")) = 0 Then
                    sSQL = sSQL & " T_MainInfo WHERE M_ID IS NULL"
                Else
                    sSQL = sSQL & " T_MainRelationInfo WHERE R_ID IS NULL"
                End If

                Cmm.CommandText = sSQL
                RecSet = Cmm.ExecuteReader()
                iFldCnt = RecSet.FieldCount - 1

                For i = 0 To iFldCnt
                    If CStr(Me("ITM_FIELD")) = cDBstr.dbStr(RecSet.GetName(i)) Then
                        bExist = True
                        Exit For
                    End If
                Next i
                RecSet.Close()

                ' An existing column of that name is dropped before being added again, so any data
                ' it held is lost.
                If bExist Then
                    sSql2 = "ALTER TABLE"
                    If cDBstr.dbInt(Me("ITM_KIND")) = 0 Then
                        sSql2 = sSql2 & " T_MainInfo"
                    Else
                        sSql2 = sSql2 & " T_MainRelationInfo"
                    End If
                    sSql2 = sSql2 & " DROP COLUMN " & CStr(Me("ITM_FIELD"))
                    Cmm.CommandText = sSql2
                    Cmm.ExecuteNonQuery()
                End If

                sSql2 = "ALTER TABLE"
                If cDBstr.dbInt(Me("ITM_KIND")) = 0 Then
                    sSql2 = sSql2 & " T_MainInfo"
                Else
                    sSql2 = sSql2 & " T_MainRelationInfo"
                End If

                sSql2 = sSql2 & " ADD " & CStr(Me("ITM_FIELD"))

                ' ITM_TYPE sets the column type: 0 text up to 150 characters, 1 DOUBLE, 2 text up
                ' to 10, 3 text up to 8, 4 MEMO, 5 BIT.
                Select Case cDBstr.dbInt(Me("ITM_TYPE"))
                    Case 0 '文字列
                        sSql2 = sSql2 & " NVARCHAR(150)"
                    Case 1 '数値
                        sSql2 = sSql2 & " DOUBLE"
                    Case 2 '都道府県
                        sSql2 = sSql2 & " NVARCHAR(10)"
                    Case 3 '日付
                        sSql2 = sSql2 & " NVARCHAR(8)"
                    Case 4 'メモ
                        sSql2 = sSql2 & " MEMO"
                    Case 5 '有無
                        sSql2 = sSql2 & " BIT"
                End Select
                Cmm.CommandText = sSql2
                Cmm.ExecuteNonQuery()

                'マスタービュー再作成
                UpDateView(Cmm, False)

            End If

            'リスト項目の消去
            sSQL = "DELETE FROM SYS_ItemSelectList"
            ' Both branches end here: the item's list rows are deleted and rewritten from
            ' pListItem. The single @ITM_ID parameter added below serves this DELETE and every
            ' following INSERT, since Cmm keeps its Parameters between statements.
            sSQL = sSQL & " WHERE ITM_ID = ?"
            Cmm.CommandText = sSQL
            Cmm.Parameters.AddWithValue("@ITM_ID", CDbl(sID))
            Cmm.ExecuteNonQuery()

            Dim iCnt As Integer

            iCnt = 0
            'リスト項目の登録
            For i = 0 To UBound(pListItem)

                ' Empty or cleared slots are skipped and LST_ID is numbered consecutively from 1,
                ' so entries at indices 1, 2 and 4 get LST_ID 1, 2 and 3; index 0 is saved too if
                ' set.
                If pListItem(i) <> "" Then
                    iCnt = iCnt + 1
                    'ItemSelectListの書き込み
                    sSQL = "INSERT INTO SYS_ItemSelectList"
                    sSQL = sSQL & "(ITM_ID,LST_ID,LST_ITEM)"
                    sSQL = sSQL & " VALUES("
                    sSQL = sSQL & "?"
                    sSQL = sSQL & "," & CStr(iCnt)
                    sSQL = sSQL & "," & cDBstr.SetDB(pListItem(i), 0)
                    sSQL = sSQL & ")"

                    Cmm.CommandText = sSQL
                    Cmm.ExecuteNonQuery()

                End If
            Next i
            '--------------------------------------------------------------------------------

            '----------------------------------
            'Orgデータのアップデート
            '----------------------------------
            For i = 0 To FCount - 1
                ' Each field's original value is set to its current value, in place of the
                ' ResetOrgDat call used by the base classes.
                pRecData(i).ValueOrg = pRecData(i).Value
            Next i

            Cmm.Transaction.Commit()
            Cmm.Transaction = Nothing
            Return True

        Catch ex As Exception
            pErrStr = ex.Message
            Return False
        Finally

            If Not RecSet Is Nothing Then
                If Not RecSet.IsClosed Then RecSet.Close()
            End If
            If Not Cmm Is Nothing AndAlso Not Cmm.Transaction Is Nothing Then Cmm.Transaction.Rollback()
            Cmm = Nothing
        End Try
    End Function

    Public Overloads Overrides Function DeleteData(ByVal CN As OleDbConnection _
                                , ByVal ParamArray PID() As String) As Boolean
        Dim Cmm As OleDbCommand = Nothing
        Try
            Dim sSQL As String
            Dim sFieldNo As String
            ' The field name is looked up before any transaction opens, and an empty name ends
            ' with False; CInt throws on non-numeric text, and the message goes to pErrStr.
            sFieldNo = GetFieldName(CInt(PID(0)))
            If sFieldNo = "" Then Return False

            Cmm = CN.CreateCommand()
            Cmm.Transaction = CN.BeginTransaction

            ' Only one ID is accepted; otherwise Finally rolls back the transaction opened above.
            If UBound(PID) = 0 Then
                sSQL = "DELETE FROM " & ConTable
                sSQL = sSQL & " WHERE " & PKeyName(0) & " = " & PID(0)
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                sSQL = "DELETE FROM SYS_ItemSelectList"
                sSQL = sSQL & " WHERE ITM_ID = " & PID(0)
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                sSQL = "ALTER TABLE"
                ' The table is chosen from ITM_KIND in this object's own fields, not from the row
                ' being deleted, so those fields decide which table loses the column.
                If cDBstr.dbInt(Me("ITM_KIND")) = 0 Then
                    sSQL = sSQL & " T_MainInfo"
                Else
                    sSQL = sSQL & " T_MainRelationInfo"
                End If
                sSQL = sSQL & " DROP COLUMN " & sFieldNo
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                ' Folder rows that use the field in any of their three field slots are removed,
                ' followed by the saved display and search settings for the item.
                sSQL = "DELETE FROM SYS_FolderInfo"
                sSQL = sSQL & " WHERE FD_Field1 = '" & sFieldNo & "'"
                sSQL = sSQL & " OR FD_Field2 = '" & sFieldNo & "'"
                sSQL = sSQL & " OR FD_Field3 = '" & sFieldNo & "'"
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                sSQL = "DELETE FROM SYS_SaveDispItem"
                sSQL = sSQL & " WHERE ITM_ID = " & PID(0)
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                sSQL = "DELETE FROM SYS_SaveSchItem"
                sSQL = sSQL & " WHERE ITM_ID = " & PID(0)
                Cmm.CommandText = sSQL
                Cmm.ExecuteNonQuery()

                'マスタービュー再作成
                UpDateView(Cmm, False)

                ' All of the statements above, including the view rebuild, commit together or not
                ' at all.
                Cmm.Transaction.Commit()
                Cmm.Transaction = Nothing
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            pErrStr = ex.Message
            Return False
        Finally
            If Not Cmm Is Nothing AndAlso Not Cmm.Transaction Is Nothing Then Cmm.Transaction.Rollback()
            Cmm = Nothing
        End Try

    End Function

End Class


''' <summary>
''' Rows of T_RefFile keyed by F_ID, whose new keys are computed as the current maximum plus one.
''' </summary>
Public Class cFileInfo
    Inherits cDbDataOne
    Sub New()
        MyBase.New("T_RefFile", "F_ID")
    End Sub
End Class

''' <summary>
''' Rows of T_MainInfo keyed by M_ID, whose key is read back after insert; clsItemInfo adds and
''' drops the FLD columns of this table.
''' </summary>
Public Class cMainInfo
    Inherits cDbDataAutoOne

    Sub New()
        MyBase.New("T_MainInfo", "M_ID")
    End Sub
End Class

''' <summary>
''' Rows of T_MainRelationInfo keyed by R_ID, handled like T_MainInfo; items with a non-zero
''' ITM_KIND place their FLD columns here.
''' </summary>
Public Class cMainRelationInfo
    Inherits cDbDataAutoOne

    Sub New()
        MyBase.New("T_MainRelationInfo", "R_ID")
    End Sub
End Class
