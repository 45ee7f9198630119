''' <summary>
''' Converts values in both directions between database fields and .NET types. The db* functions
''' take a field value that may be DBNull and return a typed value. On DBNull, on input that will
''' not convert, or on an exception they fall back to a fixed default: iNull, lNull, zero, dtNull or
''' an empty string. The SetDB overloads and strLikeDB work the other way, turning values into SQL
''' literal text that is joined into statement strings, and they write "Null" for empty or sentinel
''' input. dtNull is shared by both sides, so a date that dbDate could not read is written back by
''' SetDB as Null. FTypeID uses the same grouping of type names as the Object overload of SetDB.
''' </summary>
Public Class cDBstr

    '***************
    '*  SQL文作成用
    '*   【ver 0.0.9】
    '***************

    '***********************************************************************
    ' <summary>FTYPEは項目の種類</summary>
    Public Enum FTYPE '項目の種類
        ''' <summary>
        ''' FTypeID only ever returns TStr, TNun, TBit or TDate; no function here produces TTime,
        ''' TMemo or TOLE.
        ''' </summary>
        TStr '文字
        TNun '数字
        TDate 'Date
        TTime 'Time
        TMemo 'Memo
        TBit 'ビット
        TOLE 'OLE
    End Enum
    '***********************************************************************

    Public Const iNull As Integer = 0
    Public Const lNull As Long = 0
    ''' <summary>
    ''' dtNull is the no-date sentinel: dbDate returns it, and both DateTime paths of SetDB turn it
    ''' back into Null before formatting.
    ''' </summary>
    Public Const dtNull As DateTime = #1/1/1900#

    ''-----------------------------------------
    ''   関数名    : dbBoo
    ''   機能      : DB値をBooleanで返す
    ''-----------------------------------------
    Public Shared Function dbBoo(ByVal FV As Object) As Boolean
        ' Any nonzero number gives True, so -1 or 5 both read as True. Text such as "abc" makes
        ' CLng throw, and the Nothing set in the Catch is False for a Boolean.
        Try
            If FV Is System.DBNull.Value Then
                dbBoo = False
                Exit Function
            End If
            dbBoo = (CLng(FV) <> 0)
        Catch ex As Exception
            dbBoo = Nothing
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbInt
    ''   機能      : 値をIntegerで返す
    ''-----------------------------------------
    Public Shared Function dbInt(ByVal FV As Object) As Integer
        Try
            If Not FV Is System.DBNull.Value Then
                ' IsNumeric lets through values that CInt cannot hold. For example, "3000000000"
                ' passes the check but overflows, and the Catch returns iNull. Fractions are
                ' rounded, so "12.6" gives 13.
                If IsNumeric(FV) Then dbInt = CInt(FV) : Exit Function
            End If
            dbInt = iNull
        Catch ex As Exception
            dbInt = iNull
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbLng
    ''   機能      : 値をLongで返す
    ''-----------------------------------------
    Public Shared Function dbLng(ByVal FV As Object) As Long
        Try
            If Not FV Is System.DBNull.Value Then
                ' Same gate as dbInt with the wider Long range; an overflow or any other exception
                ' returns lNull.
                If IsNumeric(FV) Then dbLng = CLng(FV) : Exit Function
            End If
            dbLng = lNull
        Catch ex As Exception
            dbLng = lNull
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbSng
    ''   機能      : 値をSingleで返す
    ''-----------------------------------------
    Public Shared Function dbSng(ByVal FV As Object) As Single
        Try
            If Not FV Is System.DBNull.Value Then
                ' dbSng and dbDbl follow the same pattern and return 0 for DBNull, non-numeric
                ' input or a failed conversion.
                If IsNumeric(FV) Then dbSng = CSng(FV) : Exit Function
            End If
            dbSng = 0
        Catch ex As Exception
            dbSng = 0
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbDbl
    ''   機能      : 値をDoubleで返す
    ''-----------------------------------------
    Public Shared Function dbDbl(ByVal FV As Object) As Double
        Try
            If Not FV Is System.DBNull.Value Then
                If IsNumeric(FV) Then dbDbl = CDbl(FV) : Exit Function
            End If
            dbDbl = 0
        Catch ex As Exception
            dbDbl = 0
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbDate
    ''   機能      : 値をDateTimeで返す
    ''-----------------------------------------
    Public Shared Function dbDate(ByVal FV As Object) As DateTime
        Try
            If Not FV Is System.DBNull.Value Then
                ' Joining with "" gives IsDate the value's text form; Nothing becomes "", which
                ' IsDate rejects, so Nothing also yields dtNull.
                If IsDate(FV & "") Then dbDate = CDate(FV) : Exit Function
            End If
            dbDate = dtNull
        Catch ex As Exception
            dbDate = dtNull
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbStr
    ''   機能      : DB値をStringに返す
    ''-----------------------------------------
    Public Shared Function dbStr(ByVal FV As Object) As String
        Try
            ' Nothing & "" is "", so both Nothing and DBNull come back as an empty string.
            If Not FV Is System.DBNull.Value Then dbStr = FV & "" : Exit Function
            dbStr = ""
        Catch ex As Exception
            dbStr = ""
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : dbStrCR
    ''   機能      : DB値を改行を取り除いてStringに返す
    ''-----------------------------------------
    Public Shared Function dbStrCR(ByVal FV As Object) As String
        Try
            ' Only carriage returns are removed; a CR LF pair keeps its LF, so "a" + CRLF + "b"
            ' becomes "a" + LF + "b".
            If Not FV Is System.DBNull.Value Then dbStrCR = Replace(FV & "", vbCr, "") : Exit Function
            dbStrCR = ""
        Catch ex As Exception
            dbStrCR = ""
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As Boolean) As String
        Try
            SetDB = IIf(dataXX = True, "1", "0")
        Catch ex As Exception
            SetDB = "0"
        End Try
    End Function
    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As Long) As String
        Try
            ' A negative Long is written as Null, so -1 can mark "no value"; zero and positives
            ' are written as digits. The Integer overload has no such check and writes -1 as "-1".
            If dataXX < 0 Then SetDB = "Null" : Exit Function
            SetDB = CStr(dataXX)
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As Integer) As String
        Try
            SetDB = CStr(dataXX)
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As Single) As String
        Try
            ' CStr uses the current culture's number format, so the decimal separator in the
            ' literal follows the machine's settings.
            SetDB = CStr(dataXX)
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As Double) As String
        Try
            SetDB = CStr(dataXX)
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As DateTime, Optional ByVal Flg As Integer = 0) As String
        Try
            If dataXX = dtNull Then SetDB = "Null" : Exit Function
            ' Flg 0 writes date and time; any other Flg, for example 1, writes only the date part.
            If Flg = 0 Then
                SetDB = "'" & Format(dataXX, "yyyy/MM/dd HH:mm:ss") & "'"
            Else
                SetDB = "'" & Format(dataXX, "yyyy/MM/dd") & "'"
            End If
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function
    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As String, Optional ByVal MaxLen As Integer = 0) As String
        Dim StrXX As String
        Try
            ' A zero-length or Nothing string becomes Null rather than an empty literal ''.
            If Len(dataXX) > 0 Then
                StrXX = dataXX
                If MaxLen > 0 Then                  'MaxLen>0のときチェック
                    ' Truncation runs before apostrophes are doubled, so MaxLen counts the raw
                    ' characters. For example, MaxLen 3 on "ab'c" gives "ab'", then "ab''", and
                    ' the literal 'ab'''.
                    If Len(StrXX) > MaxLen Then     'MaxLenより長ければ切り詰める
                        StrXX = Left(StrXX, MaxLen)
                    End If
                End If
                ' Doubling each apostrophe keeps it inside the quoted literal: O'Neil becomes
                ' 'O''Neil'.
                StrXX = Replace(StrXX, "'", "''")

                'ユニコードSQL関数で対応 [2014/06/14]
                If gUniCodeSQL = True Then
                    SetDB = "N'" & StrXX & "'"
                Else
                    SetDB = "'" & StrXX & "'"
                End If

                Exit Function
            End If
            SetDB = "Null"
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : SetDB
    ''   機能      : DB用値をSTRING整理して返す
    ''-----------------------------------------
    Public Shared Function SetDB(ByVal dataXX As Object, ByVal dType As String) As String
        Dim StrXX As String
        Try
            ' DBNull and arrays skip conversion: a Boolean column gets "0" and every other type
            ' gets Null.
            If dataXX Is System.DBNull.Value = False And IsArray(dataXX) = False Then
                Select Case dType
                    Case "Byte", "Int16", "Int32", "Int64", "Single", "Double", "Decimal"
                        ' Numeric text is passed through unquoted with thousands commas removed,
                        ' so "1,234" becomes 1234. Text that IsNumeric rejects becomes Null.
                        If IsNumeric(dataXX) Then
                            StrXX = dataXX
                            StrXX = Replace(StrXX, ",", "")
                            SetDB = StrXX
                        Else
                            SetDB = "Null"
                        End If
                    Case "Char", "String"
                        ' Same quoting as the String overload, but with no MaxLen truncation.
                        If Len(dataXX & "") > 0 Then
                            StrXX = dataXX
                            StrXX = Replace(StrXX, "'", "''")

                            'ユニコードSQL関数で対応 [2014/06/14]
                            If gUniCodeSQL = True Then
                                SetDB = "N'" & StrXX & "'"
                            Else
                                SetDB = "'" & StrXX & "'"
                            End If

                        Else
                            SetDB = "Null"
                        End If
                    Case "Boolean"
                        If VarType(dataXX) <> VariantType.Boolean Then
                            ' A non-Boolean value maps to 0 only for "", "0", "false" or
                            ' "unchecked" in any letter case; anything else, such as "No", maps to
                            ' 1.
                            If CStr(dataXX) = "" Or CStr(dataXX) = "0" Or UCase(CStr(dataXX)) = "FALSE" Or UCase(CStr(dataXX)) = UCase("Unchecked") Then
                                SetDB = "0"
                            Else
                                SetDB = "1"
                            End If
                        Else
                            SetDB = IIf(dataXX, "1", "0")
                        End If
                    Case "DateTime"
                        ' Only a real Date value is checked against dtNull. A string is instead
                        ' tested for being empty or unparsable, and a parsable string is rewritten
                        ' in the yyyy/MM/dd HH:mm:ss form.
                        If VarType(dataXX) = VariantType.Date Then
                            If dataXX = cDBstr.dtNull Then
                                SetDB = "Null"
                            Else
                                SetDB = "'" & Format(CDate(dataXX), "yyyy/MM/dd HH:mm:ss") & "'"
                            End If
                        Else
                            If CStr(dataXX) = "" Then
                                SetDB = "Null"
                            ElseIf IsDate(CStr(dataXX)) Then
                                SetDB = "'" & Format(CDate(dataXX), "yyyy/MM/dd HH:mm:ss") & "'"
                            Else
                                SetDB = "Null"
                            End If
                        End If
                    Case Else
                        ' Unlisted types are inserted as quoted text, as the String overload does.
                        SetDB = SetDB(CStr(dataXX))
                End Select
            Else
                If dType = "Boolean" Then
                    SetDB = "0"
                Else
                    SetDB = "Null"
                End If
            End If
        Catch ex As Exception
            SetDB = "Null"
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : strLike
    ''   機能      : Likeで検索するためのSTRING
    ''   機能説明  : FRは前後、Fは前方一致、Rは後方一致
    ''-----------------------------------------
    Public Shared Function strLikeDB(ByVal dataXX As String, Optional ByVal FR As String = "FR") As String
        ' The # signs are doubled first, so the #% and #_ escapes added next are not escaped
        ' again. For example, "5%_#" becomes "5%_##", then "5#%_##", then "5#%#_##".
        Dim StrXX As String
        Try
            strLikeDB = "" : StrXX = dataXX
            StrXX = Replace(StrXX, "'", "''")
            StrXX = Replace(StrXX, "#", "##")
            StrXX = Replace(StrXX, "%", "#%")
            StrXX = Replace(StrXX, "_", "#_")
            ' "FR" matches the text anywhere, "F" matches it as a prefix, and "R" as a suffix. Any
            ' other FR value adds no wildcard, so the pattern matches the whole text only.
            If FR = "FR" Then
                strLikeDB = "'%" & StrXX & "%'"
            ElseIf FR = "F" Then
                strLikeDB = "'" & StrXX & "%'"
            ElseIf FR = "R" Then
                strLikeDB = "'%" & StrXX & "'"
            Else
                strLikeDB = "'" & StrXX & "'"
            End If
            'ユニコードSQL関数で対応 [2014/06/14]
            If gUniCodeSQL = True Then
                ' The N prefix goes onto the quoted pattern before any ESCAPE clause is added, so
                ' that clause stays outside the literal.
                strLikeDB = "N" & strLikeDB
            End If
            ' ESCAPE '#' is added only when some replacement changed the text, including when the
            ' only change was a doubled apostrophe.
            If StrXX <> dataXX Then
                strLikeDB = strLikeDB & " ESCAPE '#'"
            End If
        Catch ex As Exception
            ' On failure this returns an empty string, not Null.
            strLikeDB = ""
        End Try
    End Function

    ''-----------------------------------------
    ''   関数名    : FTypeID
    ''   機能      : 項目タイプを返す
    ''-----------------------------------------
    Public Shared Function FTypeID(ByVal dType As String) As FTYPE
        Try
            ' Type names not listed fall back to TStr, which matches SetDB's Case Else writing
            ' them as quoted text.
            Select Case dType
                Case "Byte", "Int16", "Int32", "Int64", "Single", "Double", "Decimal"
                    FTypeID = FTYPE.TNun
                Case "Char", "String"
                    FTypeID = FTYPE.TStr
                Case "Boolean"
                    FTypeID = FTYPE.TBit
                Case "DateTime"
                    FTypeID = FTYPE.TDate
                Case Else
                    FTypeID = FTYPE.TStr
            End Select
        Catch ex As Exception
            FTypeID = FTYPE.TStr
        End Try
    End Function

End Class
