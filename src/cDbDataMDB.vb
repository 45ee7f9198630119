' Reads a table's column layout into the inherited field array and writes the current field values
' back as one INSERT statement. NewDataCmd fills pRecData with each column's name, type name and
' size. The insert methods then walk FCount fields through FName, FType and Item to build the
' column and value lists in the same order. The derived class can leave key columns out and remap
' M_ID and ITM_ID through arrays the caller passes in. Every method reports failure by returning
' False and leaves the message in pErrStr.
Imports System.Data.OleDb

Public Class cDbDataMDBInp
    Inherits cDbDataCom
    Public Sub New(Table As String, ParamArray PK() As String)
        MyBase.New(Table, PK)
    End Sub
    Public Function NewDataCmd(ByVal cmd As OleDbCommand) As Boolean
        Dim dr As OleDbDataReader = Nothing
        Dim FldIdx As Integer
        Dim LastFldIdx As Integer
        Try
            Dim Sql As String = "SELECT * FROM " & ConTable
            ' Testing the first key column for NULL usually matches no rows, so the reader is used
            ' only for its column metadata and no row values are read.
            Dim Wh As String = PKeyName(0) & " IS NULL"
            Sql &= " WHERE " & Wh
            cmd.CommandText = Sql
            dr = cmd.ExecuteReader
            LastFldIdx = dr.FieldCount - 1

            ' One entry per column, in reader order, so that index FldIdx lines up with the
            ' reader's ordinals; value and original value both start as DBNull.
            ReDim pRecData(LastFldIdx)
            For FldIdx = 0 To LastFldIdx
                pRecData(FldIdx).FieldName = dr.GetName(FldIdx)
                pRecData(FldIdx).FieldType = dr.GetFieldType(FldIdx).Name
                ' The schema table has one row per column in ordinal order, so row FldIdx holds
                ' this column's ColumnSize.
                Dim FldSize As Integer = dr.GetSchemaTable.Rows(FldIdx)("ColumnSize")
                pRecData(FldIdx).FieldSize = FldSize
                pRecData(FldIdx).Value = DBNull.Value
                pRecData(FldIdx).ValueOrg = DBNull.Value
            Next
            NewDataCmd = True

        Catch ex As Exception
            pErrStr = Err.Description
            NewDataCmd = False
        Finally
            ' The reader is closed on success and on failure so the command's connection is free
            ' for the next command.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
        End Try
    End Function

    Public Function UpdateDataCmd(ByVal cmd As OleDbCommand, ByVal ANUM As Boolean) As Boolean
        Dim FldIdx As Integer

        Dim RecCount As Integer
        Dim sql As String = ""
        Dim SqlFld As String = ""
        Try
            '--- NUM-AUTO
            If ANUM Then
                ' With ANUM set, the INSERT is wrapped in SET IDENTITY_INSERT ON and OFF, in SQL
                ' Server syntax and sent as one batch, so explicit values can be written into the
                ' identity column.
                sql = "SET IDENTITY_INSERT " & ConTable & " ON" & vbNewLine & vbNewLine
            End If
            sql = sql & "INSERT INTO " & ConTable & "("
            For FldIdx = 0 To FCount - 1
                ' A comma goes before every name except the first, giving for example [A],[B],[C].
                SqlFld &= IIf(SqlFld = "", "", ",")
                SqlFld &= "[" & FName(FldIdx) & "]"
            Next
            sql &= SqlFld & ") VALUES("
            '--- VALUES ---
            SqlFld = ""
            For FldIdx = 0 To FCount - 1
                SqlFld &= IIf(SqlFld = "", "", ",")
                SqlFld &= SetDB(Me.Item(FldIdx), FType(FldIdx))
            Next
            sql &= SqlFld & ")"
            '--- NUM-AUTO ---
            If ANUM Then
                sql &= vbNewLine & vbNewLine & "SET IDENTITY_INSERT " & ConTable & " OFF"
            End If
            cmd.CommandText = sql
            RecCount = cmd.ExecuteNonQuery()
            ' ResetOrgDat runs only when at least one row was inserted; zero affected rows returns
            ' False without calling it.
            If RecCount >= 1 Then
                ResetOrgDat()
                UpdateDataCmd = True
            Else
                UpdateDataCmd = False
            End If
        Catch ex As Exception
            pErrStr = ex.Message
            UpdateDataCmd = False
        End Try
    End Function


End Class
Public Class cDbDataMDBExp
    Inherits cDbDataMDBInp
    Public Sub New(Table As String, ParamArray PK() As String)
        MyBase.New(Table, PK)
    End Sub

    Public Function UpdateDataCmd(ByVal cmd As OleDbCommand, ByVal ANUM As Boolean, Optional aMID() As Integer = Nothing,
                                    Optional aITMID() As Integer = Nothing) As Boolean
        Dim FldIdx As Integer

        Dim RecCount As Integer
        Dim sql As String = ""
        Dim SqlFld As String = ""
        Dim MID, ITM_ID As Integer
        Dim NewMID, NewITM_ID As Integer
        Try
            sql = "INSERT INTO " & ConTable & "("
            For FldIdx = 0 To FCount - 1
                ' When ANUM is True, key columns are left out of both lists so the database
                ' supplies them; when it is False, every column is written.
                If Not IsPKey(FName(FldIdx)) Or Not ANUM Then
                    SqlFld &= IIf(SqlFld = "", "", ",")
                    SqlFld &= "[" & FName(FldIdx) & "]"
                End If
            Next
            sql &= SqlFld & ") VALUES("
            '--- VALUES ---
            SqlFld = ""
            For FldIdx = 0 To FCount - 1
                If Not IsPKey(FName(FldIdx)) Or Not ANUM Then
                    SqlFld &= IIf(SqlFld = "", "", ",")
                    ' When aMID is given, the stored M_ID is used as an index into it: an old
                    ' value of 3 with aMID(3)=17 inserts 17. An index above UBound inserts NULL,
                    ' while a negative one throws and the method returns False.
                    If UCase(FName(FldIdx)) = UCase("M_ID") And Not aMID Is Nothing Then
                        MID = dbInt(Item(FldIdx))
                        If MID <= UBound(aMID) Then
                            NewMID = aMID(dbInt(Item(FldIdx)))
                            SqlFld &= SetDB(NewMID)
                        Else
                            SqlFld &= "NULL"
                        End If
                    ElseIf UCase(FName(FldIdx)) = UCase("ITM_ID") And Not aITMID Is Nothing Then
                        ITM_ID = dbInt(Item(FldIdx))
                        If ITM_ID <= UBound(aITMID) Then
                            NewITM_ID = aITMID(dbInt(Item(FldIdx)))
                            SqlFld &= SetDB(NewITM_ID)
                        Else
                            SqlFld &= "NULL"
                        End If
                    Else
                        SqlFld &= SetDB(Me.Item(FldIdx), FType(FldIdx))
                    End If
                End If
            Next
            sql &= SqlFld & ")"
            cmd.CommandText = sql
            RecCount = cmd.ExecuteNonQuery()
            If RecCount >= 1 Then
                ResetOrgDat()
                UpdateDataCmd = True
            Else
                UpdateDataCmd = False
            End If
        Catch ex As Exception
            pErrStr = ex.Message
            UpdateDataCmd = False
        End Try
    End Function


End Class
