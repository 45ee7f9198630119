''' <summary>
''' Binds a cDbData record to a single table with a primary key made of one or more columns. NewData
''' loads only the column layout, and ReadData loads the row matching the given key values.
''' UpdateData asks IsPKData whether that key already exists and then issues an UPDATE or an INSERT
''' of every column inside a transaction. DeleteData removes the row by key. Key values go into the
''' SQL text through cDBstr.SetDB, using each key column's type taken from the loaded layout, so the
''' layout must be loaded before the key clauses are built.
''' </summary>
Public Class cDbDataCom
    Inherits cDbData
    '標準的なテーブル1枚ベースのDBD

    Protected ConTable As String
    ''' <summary>
    ''' Key column names in the order callers must pass key values in PID; the WHERE clauses pair
    ''' PKeyName(i) with PID(i).
    ''' </summary>
    Protected PKeyName() As String

    Public Sub New(ByVal Table As String, ByVal ParamArray PK() As String)

        Try
            ConTable = Table
            PKeyName = PK

        Catch ex As Exception

        End Try
    End Sub

    Public Overrides Function DeleteData(ByVal CN As OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Boolean

        'DELDATE 指定行を削除する
        '引数:　キー

        Dim COM As Data.OleDb.OleDbCommand
        Dim dr As Data.OleDb.OleDbDataReader = Nothing
        Try
            Dim SQL As String
            Dim COUNT As Integer
            ' The number of key values must equal the number of key columns; otherwise no SQL is
            ' run.
            If UBound(PID) <> UBound(PKeyName) Then
                pErrStr = "関数への主キーの受け渡しが不正です。" 'プログラムミス
                Return False
            End If

            ' Loads the column layout so that FType can give each key's type to SetDB; as a side
            ' effect it clears the current values to DBNull.
            Me.NewData(CN)
            COM = CN.CreateCommand
            SQL = "DELETE FROM " & ConTable

            ' With keys ID and SEQ this builds " WHERE [ID] = <value> AND [SEQ] = <value>", each
            ' value formatted by SetDB for its column type.
            SQL += " WHERE [" & PKeyName(0) & "] = " & cDBstr.SetDB(PID(0), Me.FType(PKeyName(0)))
            For COUNT = 1 To UBound(PKeyName)
                SQL += " AND [" & PKeyName(COUNT) & "] = " & cDBstr.SetDB(PID(COUNT), Me.FType(PKeyName(COUNT)))
            Next
            COM.CommandText = SQL
            COM.ExecuteNonQuery()
            ' Reports success even when no row matched, because the affected-row count is not
            ' checked.
            Return True

        Catch ex As Exception
            pErrStr = ex.Message
            Return False
        Finally
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
        End Try

    End Function

    Public Overrides Function NewData(ByVal CN As OleDb.OleDbConnection) As Boolean

        'newData 空を読む
        '引数:ない

        Dim COM As Data.OleDb.OleDbCommand
        Dim dr As Data.OleDb.OleDbDataReader = Nothing
        Try
            Dim SQL As String
            Dim COUNT As Integer
            Dim LenC As Integer
            Dim FLen As Integer
            COM = CN.CreateCommand
            SQL = "SELECT * FROM " & ConTable
            ' The condition on the first key column returns no rows for a table whose key is never
            ' null, so the reader supplies only column names and types.
            SQL += " WHERE " & PKeyName(0) & " IS NULL"
            COM.CommandText = SQL
            dr = COM.ExecuteReader()
            LenC = dr.FieldCount - 1
            ReDim pRecData(LenC)
            For COUNT = 0 To LenC
                pRecData(COUNT).FieldName = dr.GetName(COUNT)
                ' Stores the .NET type name of the column, such as "String", "Int32" or "Boolean";
                ' Changed and SetDB compare against these names.
                pRecData(COUNT).FieldType = dr.GetFieldType(COUNT).Name
                ' ColumnSize comes from the schema table row whose index matches the column's
                ' ordinal.
                FLen = dr.GetSchemaTable().Rows(COUNT).Item("ColumnSize")
                pRecData(COUNT).FieldSize = FLen
                ' Value and ValueOrg both start as DBNull, so Changed is False for a freshly
                ' created record.
                pRecData(COUNT).Value = DBNull.Value
                pRecData(COUNT).ValueOrg = DBNull.Value
            Next
            Return True
        Catch ex As Exception
            pErrStr = Err.Description
            Return False
        Finally
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
        End Try
    End Function

    Public Overrides Function ReadData(ByVal CN As OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Boolean
        Dim COM As Data.OleDb.OleDbCommand
        Dim FOUND As Boolean
        Dim dr As Data.OleDb.OleDbDataReader = Nothing
        Try
            Dim SQL As String
            Dim COUNT As Integer
            Dim LenC As Integer
            Dim FLen As Integer

            If UBound(PID) <> UBound(PKeyName) Then
                pErrStr = "関数への主キーの受け渡しが不正です。" 'プログラムミス
                Return False
            End If
            ' Called first so that FType returns the key column types needed to build the WHERE
            ' clause.
            Me.NewData(CN)
            COM = CN.CreateCommand
            SQL = "SELECT * FROM " & ConTable

            SQL += " WHERE [" & PKeyName(0) & "] = " & cDBstr.SetDB(PID(0), Me.FType(PKeyName(0)))
            For COUNT = 1 To UBound(PKeyName)
                SQL += " AND [" & PKeyName(COUNT) & "] = " & cDBstr.SetDB(PID(COUNT), Me.FType(PKeyName(COUNT)))
            Next
            COM.CommandText = SQL
            dr = COM.ExecuteReader()
            ' Only the first matching row is read; a full key is expected to match at most one
            ' row.
            FOUND = dr.Read()
            LenC = dr.FieldCount - 1
            ' The array is rebuilt from this reader, so the column order and types follow the
            ' current SELECT * result.
            Erase pRecData
            ReDim pRecData(LenC)
            For COUNT = 0 To LenC
                pRecData(COUNT).FieldName = dr.GetName(COUNT)
                pRecData(COUNT).FieldType = dr.GetFieldType(COUNT).Name
                FLen = dr.GetSchemaTable().Rows(COUNT).Item("ColumnSize")
                pRecData(COUNT).FieldSize = FLen
                ' When a row is found, ValueOrg is set to the same value so that Changed starts as
                ' False; when none is found, the layout is still loaded with DBNull values.
                If FOUND Then
                    pRecData(COUNT).Value = dr(COUNT)
                    pRecData(COUNT).ValueOrg = pRecData(COUNT).Value
                Else
                    pRecData(COUNT).Value = DBNull.Value
                    pRecData(COUNT).ValueOrg = DBNull.Value
                End If
            Next
            If FOUND Then
                Return True
            Else
                pErrStr = "レコードが存在しません。" '重複していない台帳のIDなので
                Return False
            End If

        Catch ex As Exception
            pErrStr = ex.Message
            Return False
        Finally
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
        End Try
    End Function

    Public Overrides Function UpdateData(ByVal CN As OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Boolean
        Dim SQL As String = ""
        Dim SQL1 As String = ""
        Dim MODX As Integer
        Dim UCount As Integer

        Dim dr As Data.OleDb.OleDbDataReader = Nothing
        Dim COM As Data.OleDb.OleDbCommand = Nothing
        Try
            ' Returns 1 to update an existing row, 0 to insert a new one, and -1 for an empty key
            ' or a failed lookup; FType must already be loaded for the key types.
            MODX = Me.IsPKData(CN, PID)
            COM = CN.CreateCommand
            ' The transaction is opened before the statement is chosen; every path that does not
            ' commit is rolled back in Finally.
            COM.Transaction = CN.BeginTransaction

            If MODX = 1 Then
                SQL = "UPDATE " & ConTable & " SET"
                For i As Integer = 0 To Me.FCount - 1
                    ' The first column is preceded by a space and later ones by commas. For
                    ' columns A and B this gives "UPDATE T SET [A] = x,[B] = y"; key columns are
                    ' included in the SET.
                    SQL1 = SQL1 & IIf(SQL1 = "", " ", ",")
                    SQL1 = SQL1 & "[" & Me.FName(i) & "] = "
                    SQL1 = SQL1 & cDBstr.SetDB(Me(i), Me.FType(i))
                Next
                SQL = SQL & SQL1

                ' The row is located by the PID values rather than the current key fields, so
                ' assigning new key values through Item moves the row to the new key.
                SQL = SQL & " WHERE [" & PKeyName(0) & "] = " & cDBstr.SetDB(PID(0), Me.FType(PKeyName(0)))
                For i As Integer = 1 To UBound(PKeyName)
                    SQL = SQL & " AND [" & PKeyName(i) & "] = " & cDBstr.SetDB(PID(i), Me.FType(PKeyName(i)))
                Next

            ElseIf MODX = 0 Then
                SQL = "INSERT INTO " & ConTable & "("

                ' Lists every loaded column in FName order; the VALUES loop below uses the same
                ' order, so the names and values stay paired.
                For i As Integer = 0 To Me.FCount - 1
                    SQL1 = SQL1 & IIf(SQL1 = "", "", ",")
                    SQL1 = SQL1 & "[" & Me.FName(i) & "]"
                Next
                SQL = SQL & SQL1 & ") VALUES("

                SQL1 = ""
                For i As Integer = 0 To Me.FCount - 1
                    SQL1 = SQL1 & IIf(SQL1 = "", "", ",")
                    SQL1 = SQL1 & cDBstr.SetDB(Me(i), Me.FType(i))
                Next
                SQL = SQL & SQL1 & ")"

            Else
                pErrStr = "主キー項目に値が入力されていません。"
                Return False
            End If
            COM.CommandText = SQL
            UCount = COM.ExecuteNonQuery()
            ' The transaction is set to Nothing after the commit so that Finally does not roll it
            ' back; zero affected rows returns False, and the open transaction is rolled back.
            If UCount >= 1 Then
                COM.Transaction.Commit()
                COM.Transaction = Nothing
                ' Accepts the saved values as the new snapshot, so Changed reports False
                ' afterward.
                Me.ResetOrgDat()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            pErrStr = ex.Message
            Return False

        Finally
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
            If COM.Transaction IsNot Nothing Then
                COM.Transaction.Rollback()
            End If
        End Try
    End Function

    Public Function IsPKData(ByVal CN As OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Integer
        '-1 PKが不正または照会の失敗 0 新規 1 修正

        Dim SQL As String = ""
        Dim i As Integer
        Dim dr As Data.OleDb.OleDbDataReader = Nothing
        Dim COM As Data.OleDb.OleDbCommand = Nothing

        Try
            For i = 0 To UBound(PID)
                ' Any empty key value returns -1 before querying, and UpdateData then reports that
                ' a key field has no value.
                If PID(i) Is DBNull.Value Or PID(i) = "" Then
                    Return -1
                End If
            Next

            SQL = "SELECT " & PKeyName(0) & " FROM " & ConTable

            SQL += " WHERE [" & PKeyName(0) & "] = " & cDBstr.SetDB(PID(0), Me.FType(PKeyName(0)))
            ' If PID has fewer entries than there are key columns, PID(i) throws here, and the
            ' Catch returns -1.
            For i = 1 To UBound(PKeyName)
                SQL += " AND [" & PKeyName(i) & "] = " & cDBstr.SetDB(PID(i), Me.FType(PKeyName(i)))
            Next

            COM = CN.CreateCommand
            COM.CommandText = SQL
            dr = COM.ExecuteReader()

            If dr.Read Then
                ' Assigns the function's result by name; Exit Function then returns it after the
                ' reader is closed.
                IsPKData = 1
            Else
                IsPKData = 0
            End If
            dr.Close()
            Exit Function

        Catch ex As Exception
            pErrStr = ex.Message
            Return -1

        Finally
            If dr IsNot Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
        End Try
    End Function

    Public Function IsPKey(ByVal FName As String) As Boolean
        Dim i As Integer
        Try
            For i = 0 To UBound(PKeyName)
                ' The comparison ignores case, matching the lookups in cDbData; if the key list is
                ' unset, the empty Catch lets the function return its default of False.
                If UCase(Me.PKeyName(i)) = UCase(FName) Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception

        End Try
    End Function

End Class
