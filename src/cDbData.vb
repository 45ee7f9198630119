''' <summary>
''' Holds one database record in memory as an array of per-column entries, each carrying the column
''' name, the .NET type name, the column size, the current value and the value it had at the last
''' read or save. Callers read and write values by column name (case-insensitive) or by position
''' through the default Item property. Changed compares current values with that snapshot, and
''' ResetOrgDat or setting Changed to False makes the current values the new snapshot. Derived
''' classes must fill the array through NewData or ReadData before the accessors return anything but
''' defaults. They also supply the update and delete operations against an OleDb connection.
''' </summary>
Public MustInherit Class cDbData

    '#########################################################################
    'Publix

    Protected Structure RECDATA
        Public FieldName As String
        Public Value As Object
        Public FieldType As String
        ''' <summary>
        ''' Receives the schema table's ColumnSize, converted to Integer on assignment.
        ''' </summary>
        Public FieldSize As Integer '2012/2/10 Update Access側では func schemaTableプロパティでとった値をIntegerに変換して入れてしまうが
        ''' <summary>
        ''' Snapshot of Value taken when the record is read or saved; Changed compares Value against
        ''' it, and ItemOrg returns it.
        ''' </summary>
        Public ValueOrg As Object 'クリア制御で使う(代理トランザクション)
    End Structure

    '#########################################################################
    'Follow

    Public cDS As cDBstr


    ''' <summary>
    ''' One entry per column, in the order the data reader returned the columns. It is Nothing
    ''' before loading and after ClsData, so UBound throws and each accessor's Catch returns its
    ''' default (DBNull, "", 0 or False).
    ''' </summary>
    Protected pRecData() As RECDATA
    ''' <summary>
    ''' Message from the last failed operation; a later success does not clear it, so read it only
    ''' after a False result.
    ''' </summary>
    Protected pErrStr As String
    Public Sub New()

    End Sub

    '#########################################################################
    'Property
    Public ReadOnly Property ERRSTR() As String
        Get
            Return pErrStr
        End Get
    End Property
    Default Public Overloads Property Item(ByVal FieldName As String) As Object
        Get
            Try
                Dim Indexer As Long
                For Indexer = 0 To UBound(pRecData)
                    ' Both sides are upper-cased, so "name" and "NAME" match the same column; the
                    ' scan stops at the first match.
                    If UCase(pRecData(Indexer).FieldName) = UCase(FieldName) Then
                        Return pRecData(Indexer).Value
                    End If
                Next
                ' An unknown column name yields DBNull instead of raising an error, the same as a
                ' column that holds no value.
                Return DBNull.Value
            Catch ex As Exception
                Return DBNull.Value '一応
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                Dim Indexer As Long
                For Indexer = 0 To UBound(pRecData)
                    ' An unknown name or an unloaded array makes the setter do nothing, with no
                    ' error and no change to pErrStr.
                    If UCase(pRecData(Indexer).FieldName) = UCase(FieldName) Then
                        pRecData(Indexer).Value = Value
                        Exit Property
                    End If
                Next
            Catch ex As Exception

            End Try
        End Set
    End Property
    '+++
    Default Public Overloads Property Item(ByVal Index As Long) As Object
        Get
            Try
                ' Only the upper bound is checked; a negative index throws inside the Try and is
                ' returned as DBNull by the Catch.
                If Index <= UBound(pRecData) Then
                    Return pRecData(Index).Value
                Else
                    Return DBNull.Value
                End If
            Catch ex As Exception
                Return DBNull.Value '一応"
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                If Index <= UBound(pRecData) Then
                    pRecData(Index).Value = Value
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property
    ''' <summary>
    ''' Returns the value as it was at the last read or save, so a caller can show or compare the
    ''' prior contents of an edited field.
    ''' </summary>
    Public ReadOnly Property ItemOrg(ByVal FieldName As String) As Object
        Get
            Try
                Dim Indexer As Long
                For Indexer = 0 To UBound(pRecData)
                    If UCase(pRecData(Indexer).FieldName) = UCase(FieldName) Then
                        Return pRecData(Indexer).ValueOrg
                    End If
                Next
                Return DBNull.Value
            Catch ex As Exception
                Return DBNull.Value
            End Try
        End Get

    End Property

    Public ReadOnly Property ItemOrg(ByVal Index As Long) As Object

        Get
            Try
                If Index <= UBound(pRecData) Then
                    Return pRecData(Index).ValueOrg
                Else
                    Return DBNull.Value
                End If
            Catch ex As Exception
                Return DBNull.Value '一応"
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the .NET type name stored by NewData or ReadData, such as "String" or "Int32";
    ''' derived classes pass it to cDBstr.SetDB to format key values in SQL.
    ''' </summary>
    Public ReadOnly Property FType(ByVal FieldName As String) As String
        Get
            Try
                Dim Indexer As Long
                For Indexer = 0 To UBound(pRecData)
                    If UCase(pRecData(Indexer).FieldName) = UCase(FieldName) Then
                        Return pRecData(Indexer).FieldType
                    End If
                Next
                Return ""
            Catch ex As Exception
                Return "" '一応
            End Try
        End Get
    End Property
    Public ReadOnly Property FType(ByVal Index As Long) As String
        Get
            Try
                If Index <= UBound(pRecData) Then
                    Return pRecData(Index).FieldType
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return "" '一応"
            End Try
        End Get
    End Property

    Public ReadOnly Property FSize(ByVal FieldName As String) As Integer
        Get
            Try
                Dim Indexer As Long
                For Indexer = 0 To UBound(pRecData)
                    If UCase(pRecData(Indexer).FieldName) = UCase(FieldName) Then
                        Return pRecData(Indexer).FieldSize
                    End If
                Next
                Return 0
            Catch ex As Exception
                Return 0 '一応
            End Try
        End Get
    End Property
    Public ReadOnly Property FSize(ByVal Index As Long) As Integer
        Get
            Try
                If Index <= UBound(pRecData) Then
                    Return pRecData(Index).FieldSize
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0 '一応"
            End Try
        End Get
    End Property


    Public ReadOnly Property FName(ByVal Index As Long) As String
        Get
            Try
                If Index <= UBound(pRecData) Then
                    Return pRecData(Index).FieldName
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return "" '一応"
            End Try
        End Get
    End Property

    Public ReadOnly Property FCount() As Long
        Get
            Try
                ' Five columns give UBound 4 and a count of 5; an erased array makes UBound throw,
                ' and the Catch returns 0.
                Return UBound(pRecData) + 1
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property


    Property Changed() As Boolean
        Get
            Try
                Dim Indexer As Long
                Dim S1, S2 As String
                For Indexer = 0 To UBound(pRecData)
                    ' When either side is DBNull, both are compared as strings, because DBNull &
                    ' "" yields "". For example, a snapshot of DBNull and a current value of ""
                    ' count as unchanged.
                    If pRecData(Indexer).ValueOrg Is DBNull.Value Or pRecData(Indexer).Value Is DBNull.Value Then
                        S1 = pRecData(Indexer).ValueOrg & ""
                        S2 = pRecData(Indexer).Value & ""

                        'For boolean IsChange data if  "False" IsChang Flg = false   2011/4/2
                        If pRecData(Indexer).FieldType = "Boolean" Then
                            ' For Boolean columns "False" is removed case-insensitively, so DBNull
                            ' against False gives "" and "" and is not reported as a change.
                            S1 = Replace(S1, "False", "", 1, -1, CompareMethod.Text)
                            S2 = Replace(S2, "False", "", 1, -1, CompareMethod.Text)
                        End If


                        If S1 = S2 Then
                            Continue For
                        Else
                            Return True
                        End If
                    Else
                        Try
                            ' Two non-null values are compared with late-bound <>; the first
                            ' differing column ends the scan with True.
                            If pRecData(Indexer).Value <> pRecData(Indexer).ValueOrg Then
                                Return True
                            End If
                        Catch ex As Exception
                            ' Values that cannot be compared, such as "" against a number, differ.
                            Return True
                        End Try
                    End If
                Next
                ' Reached only when every column matched; an unloaded array throws at UBound and
                ' also reports False.
                Return False
            Catch ex As Exception
                Return False '一応"
            End Try
        End Get
        Set(ByVal value As Boolean)

            Try
                ' Assigning True has no effect; only assigning False does anything, which is to
                ' accept the current values as the new snapshot, as ResetOrgDat does.
                If value Then
                    Exit Property
                End If
                Dim Indexer As Long
                For Indexer = 0 To UBound(pRecData)
                    pRecData(Indexer).ValueOrg = pRecData(Indexer).Value
                Next
                Exit Property

            Catch ex As Exception

            End Try

        End Set
    End Property


    '#########################################################################
    'Method
    Public Sub ClsData()
        Try
            ' After Erase, FCount is 0 and every getter returns its default until NewData or
            ' ReadData fills the array again.
            Erase pRecData

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, Application.ProductName)
        End Try
    End Sub
    Public Sub ResetOrgDat()
        '恐らく,こっちの方が変化がなければ速い
        Try
            Dim Indexer As Integer
            For Indexer = 0 To UBound(pRecData)
                ' Copies every Value into ValueOrg so that Changed reports False until the next
                ' edit; UpdateData in derived classes calls it after a commit.
                pRecData(Indexer).ValueOrg = pRecData(Indexer).Value
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Implementations are expected to build pRecData with column metadata and DBNull values, so
    ''' that the setters and FType work before any record is read.
    ''' </summary>
    Public MustOverride Function NewData(ByVal CN As Data.OleDb.OleDbConnection) As Boolean

    Public MustOverride Function ReadData(ByVal CN As Data.OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Boolean

    Public MustOverride Function UpdateData(ByVal CN As Data.OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Boolean

    Public MustOverride Function DeleteData(ByVal CN As Data.OleDb.OleDbConnection, ByVal ParamArray PID() As String) As Boolean

End Class
