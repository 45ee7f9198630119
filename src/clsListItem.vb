''' <summary>
''' Holds the column layout of a list (shown columns with widths, up to five sort keys, and search
''' conditions) and saves it to or loads it from the SYS_SaveName, SYS_SaveDispItem and
''' SYS_SaveSchItem tables through one OleDb connection. SetIni must run first, since it stores the
''' connection, list type and caller and then loads the unnamed layout through GetListItem. The
''' three lists are 1-based arrays whose slot 0 is never used, so UBound gives the entry count. The
''' properties edit the lists in memory, and UpdateItem writes them back in one transaction.
''' </summary>
Public Class clsListItem

    ''' <summary>
    ''' Match kinds for a search condition; UpdateItem stores the member's integer value in
    ''' SV_Agree.
    ''' </summary>
    Public Enum FAGREE
        SNon
        SPart
        SAgree
        SOver
        SUnder
        SBetween
        SNull
    End Enum
    ''' <summary>
    ''' Field data kinds; nothing shown here reads them.
    ''' </summary>
    Public Enum FTYPE
        TStr
        TNun
        TDate
        TTime
        TMemo
        TBit
    End Enum
    ''' <summary>
    ''' One search condition, kept in SYS_SaveSchItem with its position as SV_Order.
    ''' </summary>
    Private Structure FindItem
        Dim ColID As Integer
        Dim Agree As FAGREE
        Dim Word As String
    End Structure

    ''' <summary>
    ''' Sort direction, stored as its integer in SV_Sort; SNon is 0, so GetListItem's SV_Sort &gt; 0
    ''' filter never loads such keys.
    ''' </summary>
    Public Enum SKIND
        SNon
        SAsc
        ADesc
    End Enum
    ''' <summary>
    ''' ColNum is a position in pListItem, not an item ID, so it only stays valid while the column
    ''' order is unchanged.
    ''' </summary>
    Private Structure SortItem
        Dim ColNum As Integer
        Dim SortKind As SKIND
    End Structure

    ''' <summary>
    ''' ColID is the SYS_ItemInfo item ID; 0 marks a slot that UpdateItem skips.
    ''' </summary>
    Private Structure DispListItem
        Dim ColID As Integer
        Dim ColWidth As Double
    End Structure

    Public Const DEFWIDTH As Integer = 15
    Private pCN As OleDb.OleDbConnection
    ''' <summary>
    ''' Used as SV_Kind in the saved layout tables and as ITM_KIND in SYS_ItemInfo.
    ''' </summary>
    Private pListType As Integer
    ''' <summary>
    ''' When this is 1 and pListType is 0, display rows use SV_Order values of 1000 and up;
    ''' otherwise they use values below 1000, so both layouts share one SV_ID.
    ''' </summary>
    Private pCallForm As Integer
    Private pListItem() As DispListItem
    Private pSortItem() As SortItem
    Private pFindItem() As FindItem
    Private pUID As Integer
    ''' <summary>
    ''' Set by GetListItem from FD_ID, and left at -1 when no saved layout row matches.
    ''' </summary>
    Public Folder_ID As Integer = -1
    Public SV_SView As Boolean = False

    Public Property FindCount() As Integer
        Get
            ' Slot 0 is unused, so the upper bound is the number of conditions.
            Return UBound(pFindItem)
        End Get
        Set(ByVal value As Integer)
            ' Preserve keeps existing conditions; a larger value adds empty ones with ColID 0,
            ' which UpdateItem skips.
            ReDim Preserve pFindItem(value)
        End Set
    End Property
    ''' <summary>
    ''' Makes column sFNum the first sort key: if it already was first its direction flips,
    ''' otherwise it starts ascending, and the older keys follow in their previous order. For
    ''' example, keys [3 asc, 5 desc] with sFNum 5 become [5 asc, 3 asc], and with sFNum 3 they
    ''' become [3 desc, 5 desc].
    ''' </summary>
    Public Sub SetOrderItem(ByVal sFNum As Integer)
        Dim I As Integer

        Dim iOrder, iCount, sCount As Integer
        Dim WkSortItem As SortItem()
        Try
            ' ReDim below creates a new array, so this reference still holds the old keys for
            ' copying and for the restore in Catch.
            WkSortItem = pSortItem

            iCount = UBound(pSortItem)
            ' With no keys yet, the clicked column becomes the only key, ascending.
            If iCount = 0 Then
                ReDim pSortItem(1)
                pSortItem(1).ColNum = sFNum
                pSortItem(1).SortKind = SKIND.SAsc
                Exit Sub
            End If

            ReDim pSortItem(1)
            pSortItem(1).ColNum = sFNum
            If WkSortItem(1).ColNum = sFNum Then
                If WkSortItem(1).SortKind = SKIND.SAsc Then
                    pSortItem(1).SortKind = SKIND.ADesc
                Else
                    pSortItem(1).SortKind = SKIND.SAsc
                End If
                ' The old first key was this same column and is now replaced, so copying starts
                ' from the second old key.
                sCount = 2
            Else
                pSortItem(1).SortKind = SKIND.SAsc
                sCount = 1
            End If
            iOrder = 1
            For I = sCount To iCount
                ' Keys are compared by item ID, so any older key whose column shows the same item
                ' as sFNum is dropped, not just the key at position sFNum.
                If pListItem(WkSortItem(I).ColNum).ColID <> pListItem(sFNum).ColID Then
                    iOrder += 1
                    ' Once five keys are filled, every older key after that point is dropped.
                    If iOrder > 5 Then Exit For
                    ReDim Preserve pSortItem(iOrder)
                    pSortItem(iOrder) = WkSortItem(I)
                End If
            Next I
        Catch ex As Exception
            ' The keys stay as they were before the call.
            pSortItem = WkSortItem
        End Try
    End Sub
    ''' <summary>
    ''' Returns the ITM_FIELD of the given item, or an empty string when no row matches or any step
    ''' throws.
    ''' </summary>
    Public Function GetFindItemName(ByVal ITM_ID As Integer) As String

        Dim dbCom As OleDb.OleDbCommand = Nothing
        Dim dbReader As OleDb.OleDbDataReader = Nothing

        Dim ItmName As String = ""
        Try
            dbCom = pCN.CreateCommand
            Dim SqlStr As String = "SELECT ITM_FIELD FROM SYS_ItemInfo"
            SqlStr &= " WHERE ITM_ID = " & SetDB(ITM_ID)
            dbCom.CommandText = SqlStr
            dbReader = dbCom.ExecuteReader
            If dbReader.Read Then
                ItmName = dbStr(dbReader("ITM_FIELD"))
            End If
            dbReader.Close()
            Return ItmName
        Catch ex As Exception
            Return ""
        Finally
            If dbReader IsNot Nothing Then
                If dbReader.IsClosed = False Then
                    dbReader.Close()
                End If
            End If
            If dbReader IsNot Nothing Then
                dbReader = Nothing
            End If
            If dbCom IsNot Nothing Then
                dbCom = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Removes a named layout, together with its display and search rows, in one transaction.
    ''' An empty name does nothing.
    ''' </summary>
    Public Sub DeleteItem(ByVal SaveName As String)

        Dim dbCom As OleDb.OleDbCommand = Nothing
        Dim dbReader As OleDb.OleDbDataReader = Nothing

        Try
            ' Exits before a transaction is opened.
            If SaveName = "" Then Exit Sub
            dbCom = pCN.CreateCommand
            dbCom.Transaction = pCN.BeginTransaction

            Dim SV_ID As Integer = -1
            Dim SqlStr As String = "SELECT SV_ID FROM SYS_SaveName"
            SqlStr &= " WHERE SV_Kind = " & SetDB(pListType)
            SqlStr &= " AND SV_Name = " & SetDB(SaveName, 0)
            SqlStr &= " AND (U_ID IS NULL OR U_ID = 0)"
            dbCom.CommandText = SqlStr
            dbReader = dbCom.ExecuteReader
            If dbReader.Read Then
                SV_ID = dbInt(dbReader("SV_ID"))
            End If
            dbReader.Close()

            ' No matching shared layout: the exit runs Finally, which rolls back the transaction
            ' that is still open.
            If SV_ID = -1 Then Exit Sub
            SqlStr = "DELETE FROM SYS_SaveName"
            SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
            dbCom.CommandText = SqlStr
            dbCom.ExecuteNonQuery()

            SqlStr = "DELETE FROM SYS_SaveSchItem"
            SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
            dbCom.CommandText = SqlStr
            dbCom.ExecuteNonQuery()

            SqlStr = "DELETE FROM SYS_SaveDispItem"
            SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
            dbCom.CommandText = SqlStr
            dbCom.ExecuteNonQuery()

            dbCom.Transaction.Commit()
            ' Clearing the transaction keeps Finally from rolling back work that is already
            ' committed.
            dbCom.Transaction = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If dbReader IsNot Nothing Then
                If dbReader.IsClosed = False Then
                    dbReader.Close()
                End If
            End If
            ' Any failure after BeginTransaction leaves the transaction set, so every delete in it
            ' is undone.
            If dbCom IsNot Nothing AndAlso dbCom.Transaction IsNot Nothing Then
                dbCom.Transaction.Rollback()
            End If
        End Try
    End Sub
        ''' <summary>
        ''' Saves the current lists under SaveName, with an empty name standing for the default
        ''' layout. It finds or creates the SYS_SaveName row, rewrites its fields, replaces this
        ''' caller's band of display rows and all search rows, then marks the sort keys on the new
        ''' display rows, all in one transaction.
        ''' </summary>
        Public Sub UpdateItem(ByVal SaveName As String, ByVal FDID As Integer, ByVal SView As Boolean)

        Dim dbCom As OleDb.OleDbCommand = Nothing
        Dim I As Integer
        Dim dbReader As OleDb.OleDbDataReader = Nothing

        Try
            ' Without SetIni there is no connection, so the call does nothing.
            If pCN Is Nothing Then Exit Sub
            dbCom = pCN.CreateCommand
            dbCom.Transaction = pCN.BeginTransaction

            Dim SV_ID As Integer = -1
            Dim SqlStr As String = "SELECT SV_ID FROM SYS_SaveName"
            SqlStr &= " WHERE SV_Kind = " & SetDB(pListType)
            If SaveName = "" Then
                SqlStr &= " AND (SV_Name = '' OR SV_Name IS NULL)"
            Else
                SqlStr &= " AND SV_Name = " & SetDB(SaveName, 0)
            End If
            ' Layouts are shared by all users: the lookup matches only rows without a user ID,
            ' and the UPDATE below writes 0 into the row.
            SqlStr &= " AND (U_ID IS NULL OR U_ID = 0)"

            dbCom.CommandText = SqlStr
            dbReader = dbCom.ExecuteReader
            If dbReader.Read Then
                SV_ID = dbInt(dbReader("SV_ID"))
            End If
            dbReader.Close()

            If SV_ID = -1 Then
                ' A new layout gets the highest ID plus one.
                SqlStr = "SELECT MAX(SV_ID) AS MX FROM SYS_SaveName"
                dbCom.CommandText = SqlStr
                dbReader = dbCom.ExecuteReader
                If dbReader.Read Then
                    SV_ID = dbInt(dbReader("MX")) + 1
                End If
                dbReader.Close()
                ' A result of 1 or less becomes 2. For example, a highest ID of 7 gives 8, and 0
                ' gives 2.
                SV_ID = IIf(SV_ID <= 1, 2, SV_ID)

                SqlStr = "INSERT INTO SYS_SaveName(SV_ID,SV_Kind) VALUES(" & SV_ID & "," & SetDB(pListType) & ")"
                dbCom.CommandText = SqlStr
                dbCom.ExecuteNonQuery()
            ElseIf SV_ID = 0 Or SV_ID = 1 Then
                SqlStr = "DELETE FROM SYS_SaveName"
                SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
                dbCom.CommandText = SqlStr
                dbCom.ExecuteNonQuery()

                SqlStr = "INSERT INTO SYS_SaveName(SV_ID,SV_Kind) VALUES(" & SV_ID & "," & SetDB(pListType) & ")"
                dbCom.CommandText = SqlStr
                dbCom.ExecuteNonQuery()
            End If

            SqlStr = "UPDATE SYS_SaveName"
            SqlStr &= " SET"
            SqlStr &= " SV_Kind = " & SetDB(pListType)
            SqlStr &= ",SV_Name = " & SetDB(SaveName, 0)
            SqlStr &= ",FD_ID = " & SetDB(FDID)
            SqlStr &= ",SV_SView = " & SetDB(SView)
            SqlStr &= ",U_ID = 0"
            SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
            dbCom.CommandText = SqlStr
            dbCom.ExecuteNonQuery()

            SqlStr = "DELETE FROM SYS_SaveDispItem"
            SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
            ' Only this caller's band is deleted, so the other band's display rows for the same
            ' SV_ID survive.
            If pCallForm = 1 And pListType = 0 Then
                SqlStr &= " and SV_Order >= 1000"
            Else
                SqlStr &= " and SV_Order < 1000"
            End If
            dbCom.CommandText = SqlStr
            dbCom.ExecuteNonQuery()

            ' All search rows are removed, and new ones are written only for a named layout, so
            ' saving the default layout always clears its conditions.
            SqlStr = "DELETE FROM SYS_SaveSchItem"
            SqlStr &= " WHERE SV_ID = " & SetDB(SV_ID)
            dbCom.CommandText = SqlStr
            dbCom.ExecuteNonQuery()

            For I = 1 To UBound(pListItem)
                ' Empty slots are skipped, but their positions still count, so SV_Order can have
                ' gaps. Column 3 in the 1000 band is stored as 1003.
                If pListItem(I).ColID <> 0 Then
                    SqlStr = "INSERT INTO SYS_SaveDispItem"
                    SqlStr &= "(SV_ID,SV_Order,ITM_ID,SV_Width)"
                    SqlStr &= " VALUES"
                    SqlStr &= "("
                    SqlStr &= "" & SV_ID
                    If pCallForm = 1 And pListType = 0 Then
                        SqlStr &= "," & I + 1000
                    Else
                        SqlStr &= "," & I
                    End If
                    SqlStr &= "," & SetDB(pListItem(I).ColID)
                    SqlStr &= "," & SetDB(pListItem(I).ColWidth)
                    SqlStr &= ")"
                    dbCom.CommandText = SqlStr
                    dbCom.ExecuteNonQuery()
                End If
            Next I

            ' Each sort key marks the display row at its column position with its direction and
            ' its rank I. A key whose column was skipped as empty matches no row, so it is
            ' silently lost.
            For I = 1 To UBound(pSortItem)
                SqlStr = "UPDATE SYS_SaveDispItem SET"
                SqlStr &= " SV_Sort = " & SetDB(pSortItem(I).SortKind)
                SqlStr &= ",SV_SortNum = " & SetDB(I)
                SqlStr &= " WHERE SV_ID = " & SV_ID
                If pCallForm = 1 And pListType = 0 Then
                    SqlStr &= " AND SV_Order = " & SetDB(pSortItem(I).ColNum + 1000)
                Else
                    SqlStr &= " AND SV_Order = " & SetDB(pSortItem(I).ColNum)
                End If
                dbCom.CommandText = SqlStr
                dbCom.ExecuteNonQuery()
            Next I
            If SaveName <> "" Then
                For I = 1 To UBound(pFindItem)
                    If pFindItem(I).ColID <> 0 Then
                        SqlStr = "INSERT INTO SYS_SaveSchItem"
                        SqlStr &= "(SV_ID,SV_Order,ITM_ID,SV_Agree,SV_Word)"
                        SqlStr &= " VALUES"
                        SqlStr &= "("
                        SqlStr &= "" & SV_ID
                        SqlStr &= "," & I
                        SqlStr &= "," & SetDB(pFindItem(I).ColID)
                        SqlStr &= "," & SetDB(pFindItem(I).Agree)
                        SqlStr &= "," & SetDB(pFindItem(I).Word, 0)
                        SqlStr &= ")"
                        dbCom.CommandText = SqlStr
                        dbCom.ExecuteNonQuery()
                    End If
                Next I
            End If

            ' Committing and then clearing the transaction is what keeps Finally from rolling
            ' back.
            dbCom.Transaction.Commit()
            dbCom.Transaction = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If pCN IsNot Nothing Then
                If dbReader IsNot Nothing Then
                    If dbReader.IsClosed = False Then
                        dbReader.Close()
                    End If
                End If
                ' Reached after any exception, since the transaction is still set.
                If dbCom.Transaction IsNot Nothing Then
                    dbCom.Transaction.Rollback()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads a layout into the three lists and sets Folder_ID and SV_SView from its header row. An
    ''' empty name loads the shared default layout for this list type and caller band. When no
    ''' display rows are found it can fall back to every SYS_ItemInfo item at default width.
    ''' </summary>
    Public Sub GetListItem(Optional ByVal SaveName As String = "")

        Dim dbCom As OleDb.OleDbCommand = Nothing
        Dim I, ICNT, ICnt2 As Integer
        Dim dbReader As OleDb.OleDbDataReader = Nothing
        Dim SV_ID As Integer = -1

        Try
            dbCom = pCN.CreateCommand
            ' Resets to -1 and False first, so they stay at those values when no header row
            ' matches.
            Folder_ID = -1
            SV_SView = False

            Dim SqlStr As String = "SELECT SV_ID,FD_ID, SV_SView FROM SYS_SaveName"
            SqlStr &= " WHERE SV_Kind = " & SetDB(pListType)
            If SaveName = "" Then
                SqlStr &= " AND (SV_Name = '' OR SV_Name IS NULL)"
            Else
                SqlStr &= " AND SV_Name = " & SetDB(SaveName, 0)
            End If
            SqlStr &= " AND (U_ID IS NULL OR U_ID = 0)"

            dbCom.CommandText = SqlStr
            dbReader = dbCom.ExecuteReader
            If dbReader.Read Then
                SV_ID = dbInt(dbReader("SV_ID"))
                Folder_ID = dbInt(dbReader("FD_ID"))
                SV_SView = dbBoo(dbReader("SV_SView"))
            End If
            dbReader.Close()

            SqlStr = "SELECT SC.ITM_ID, SC.SV_Width"
            SqlStr &= " FROM (SYS_SaveName SS INNER JOIN SYS_SaveDispItem SC"
            SqlStr &= " ON SS.SV_ID = SC.SV_ID)"
            SqlStr &= " WHERE SV_Kind = " & SetDB(pListType)
            ' The default layout is filtered by its SV_ID and by this caller's SV_Order band,
            ' while a named layout is matched by name alone.
            If SaveName = "" Then
                SqlStr &= " AND SS.SV_ID = " & SetDB(SV_ID)
                If pCallForm = 1 And pListType = 0 Then
                    SqlStr &= " AND SC.SV_Order >= 1000"
                Else
                    SqlStr &= " AND SC.SV_Order < 1000"
                End If
            Else
                SqlStr &= " AND SS.SV_Name = " & SetDB(SaveName, 0)
            End If
            ' Rows come back in SV_Order order, so list positions match the positions that
            ' UpdateItem wrote.
            SqlStr &= " ORDER BY SC.SV_Order"

            dbCom.CommandText = SqlStr
            dbReader = dbCom.ExecuteReader
            ICnt2 = 0
            ReDim pListItem(0)
            Do While dbReader.Read()
                ICnt2 += 1
                ReDim Preserve pListItem(ICnt2)
                pListItem(ICnt2).ColID = dbStr(dbReader("ITM_ID"))
                pListItem(ICnt2).ColWidth = dbDbl(dbReader("SV_Width"))
            Loop
            dbReader.Close()

            If UBound(pListItem) = 0 Then
                ' The fallback applies except in the 1000-band case, where the empty list is kept
                ' and the sort and search lists are left as they were.
                If pCallForm = 0 Or pListType = 1 Then
                    SqlStr = "SELECT * FROM SYS_ItemInfo"
                    SqlStr &= " WHERE ITM_KIND = " & SetDB(pListType)
                    SqlStr &= " ORDER BY ITM_ORDER"
                    dbCom.CommandText = SqlStr
                    dbReader = dbCom.ExecuteReader
                    ReDim pListItem(0)
                    ICNT = 0
                    Do While dbReader.Read()
                        ICNT += 1
                        ReDim Preserve pListItem(ICNT)
                        pListItem(ICNT).ColID = dbInt(dbReader("ITM_ID"))
                        pListItem(ICNT).ColWidth = DEFWIDTH
                    Loop
                    dbReader.Close()

                    ' Default columns carry no sort keys; pFindItem is left as it was.
                    ReDim pSortItem(0)
                    Exit Sub
                End If
            Else
                SqlStr = "SELECT SV_Order, SV_Sort, SV_SortNum"
                SqlStr &= " FROM SYS_SaveName SS INNER JOIN SYS_SaveDispItem SC"
                SqlStr &= " ON SS.SV_ID = SC.SV_ID"
                SqlStr &= " WHERE SS.SV_Kind = " & SetDB(pListType)
                If SaveName = "" Then
                    SqlStr &= " AND SS.SV_ID = " & SetDB(SV_ID)
                    SqlStr &= IIf(pCallForm = 1 And pListType = 0, " AND SC.SV_Order >= 1000", " AND SC.SV_Order < 1000")
                Else
                    SqlStr &= " AND SS.SV_Name = " & SetDB(SaveName, 0)
                End If
                ' Only rows with a direction are loaded, ranked by the SV_SortNum that UpdateItem
                ' wrote.
                SqlStr &= " AND SC.SV_Sort > 0"
                SqlStr &= " ORDER BY SC.SV_SortNum"
                dbCom.CommandText = SqlStr
                dbReader = dbCom.ExecuteReader
                ICnt2 = 0
                ReDim pSortItem(0)
                Do While dbReader.Read()
                    ICnt2 += 1
                    ReDim Preserve pSortItem(ICnt2)
                    pSortItem(ICnt2).ColNum = dbInt(dbReader("SV_Order"))
                    ' The 1000 band's orders go back to column numbers, as UpdateItem stored them.
                    If pCallForm = 1 And pListType = 0 Then pSortItem(ICnt2).ColNum -= 1000
                    pSortItem(ICnt2).SortKind = dbInt(dbReader("SV_Sort"))
                Loop
                dbReader.Close()

                SqlStr = "SELECT ITM_ID, SV_Agree, SV_Word"
                SqlStr &= " FROM SYS_SaveName SS INNER JOIN SYS_SaveSchItem SC"
                SqlStr &= " ON SS.SV_ID = SC.SV_ID"
                SqlStr &= " WHERE SV_Kind = " & SetDB(pListType)
                If SaveName = "" Then
                    SqlStr &= " AND SS.SV_ID = " & SetDB(SV_ID)
                Else
                    SqlStr &= " AND SS.SV_Name = " & SetDB(SaveName, 0)
                End If
                SqlStr &= " ORDER BY SC.SV_Order"
                dbCom.CommandText = SqlStr
                dbReader = dbCom.ExecuteReader
                ICnt2 = 0
                ' Search rows are loaded in their saved order, with positions matching the indexes
                ' that UpdateItem used as SV_Order.
                ReDim pFindItem(0)
                Do While dbReader.Read()
                    ICnt2 += 1
                    ReDim Preserve pFindItem(ICnt2)
                    pFindItem(ICnt2).ColID = dbStr(dbReader("ITM_ID"))
                    pFindItem(ICnt2).Agree = dbInt(dbReader("SV_Agree"))
                    pFindItem(ICnt2).Word = dbStr(dbReader("SV_Word"))
                Loop
                dbReader.Close()
            End If
            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        Finally
            If dbReader IsNot Nothing Then
                If dbReader.IsClosed = False Then
                    dbReader.Close()
                End If
            End If
            dbReader = Nothing
        End Try
    End Sub

    Public Property ItemCount() As Integer
        Get
            ' Slot 0 is unused, so this is the column count.
            Return UBound(pListItem)
        End Get
        Set(ByVal value As Integer)
            ' Entries added by a larger count start at DEFWIDTH; those kept by Preserve keep
            ' their widths.
            Dim iOld As Integer = UBound(pListItem)
            ReDim Preserve pListItem(value)
            Dim I As Integer
            For I = iOld + 1 To value
                pListItem(I).ColWidth = DEFWIDTH
            Next I
        End Set
    End Property
    ''' <summary>
    ''' Reading an out-of-range index returns 0, the same as an empty slot; writing one throws.
    ''' </summary>
    Public Property ItemID(ByVal IDX As Integer) As Integer
        Get
            Try
                Return pListItem(IDX).ColID
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal value As Integer)
            pListItem(IDX).ColID = value
        End Set
    End Property
    ''' <summary>
    ''' Reading out of range returns DEFWIDTH; writing out of range is ignored.
    ''' </summary>
    Public Property ItemWidth(ByVal IDX As Integer) As Double
        Get
            Try
                Return pListItem(IDX).ColWidth
            Catch ex As Exception
                Return DEFWIDTH
            End Try
        End Get
        Set(ByVal value As Double)
            Try
                pListItem(IDX).ColWidth = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property SortCount() As Integer
        Get
            ' Gives the number of sort keys, since slot 0 is unused.
            Return UBound(pSortItem)
        End Get
        Set(ByVal value As Integer)
            ' Growing adds keys with ColNum 0 and SNon; these get no SV_Sort > 0 row saved and so
            ' are not loaded again.
            ReDim Preserve pSortItem(value)
        End Set
    End Property
    Public Property SortKind(ByVal IDX As Integer) As SKIND
        Get
            ' Out-of-range reads return SNon; writes out of range throw.
            Try
                Return pSortItem(IDX).SortKind
            Catch ex As Exception
                Return SKIND.SNon
            End Try
        End Get
        Set(ByVal value As SKIND)
            pSortItem(IDX).SortKind = value
        End Set
    End Property
    Public Property SortNum(ByVal IDX As Integer) As Integer
        Get
            ' Returns the key's column position, or -1 for an out-of-range index; writes out of
            ' range throw.
            Try
                Return pSortItem(IDX).ColNum
            Catch ex As Exception
                Return -1
            End Try
        End Get
        Set(ByVal value As Integer)
            pSortItem(IDX).ColNum = value
        End Set
    End Property
    ''' <summary>
    ''' As the default property, obj(i) reads the item ID of condition i, and an out-of-range read
    ''' returns 0.
    ''' </summary>
    Default Public Property FindColID(ByVal IDX As Integer) As Integer
        Get
            Try
                Return pFindItem(IDX).ColID
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal value As Integer)
            pFindItem(IDX).ColID = value
        End Set
    End Property
    Public Property FindAgree(ByVal IDX As Integer) As FAGREE
        Get
            ' Out-of-range reads return SNon; writes throw.
            Try
                Return pFindItem(IDX).Agree
            Catch ex As Exception
                Return FAGREE.SNon
            End Try
        End Get
        Set(ByVal value As FAGREE)
            pFindItem(IDX).Agree = value
        End Set
    End Property
    Public Property FindWord(ByVal IDX As Integer) As String
        Get
            ' Out-of-range reads return an empty string; writes throw.
            Try
                Return pFindItem(IDX).Word
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            pFindItem(IDX).Word = value
        End Set
    End Property


    ''' <summary>
    ''' Stores the connection and list settings, then loads the default layout. Every database
    ''' method depends on the connection stored here.
    ''' </summary>
    Public Sub SetIni(ByVal CN As OleDb.OleDbConnection, ByVal ListType As Integer, ByVal UID As Integer, Optional ByVal CallForm As Integer = 0)
        Try
            pCN = CN
            pListType = ListType
            ' pUID is stored here; the shown queries match only rows with U_ID NULL or 0.
            pUID = UID
            pCallForm = CallForm
            GetListItem()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    ''' <summary>
    ''' Sizes each list to slot 0 only, so every count reads 0 and UBound never fails before SetIni
    ''' loads data.
    ''' </summary>
    Public Sub New(Optional ByVal CN As OleDb.OleDbConnection = Nothing, Optional ByVal OPID As Integer = 0, Optional ByVal ListType As Integer = 0)

        Try

            ReDim pListItem(0)
            ReDim pSortItem(0)
            ReDim pFindItem(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

End Class
