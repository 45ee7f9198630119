Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text
Imports SpreadsheetGear

Module modComFunc

    Private DesKey() As Byte
    Private DesIV() As Byte

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイルの存在確認(エラー制御)
    Public Function FileExistsE(ByVal FileName As String) As Boolean
        ' Any exception from the existence check, such as one for a malformed path, gives False,
        ' so False can mean "cannot check" as well as "absent".
        Try
            FileExistsE = IO.File.Exists(FileName)
        Catch ex As Exception
            FileExistsE = False
        End Try
    End Function

    '2007/07/15 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'フォルダの存在確認(エラー制御)
    Public Function FoldExistsE(ByVal PathName As String) As Boolean
        ' A path that names a file rather than a folder also gives False, because Directory.Exists
        ' only reports folders.
        Try
            FoldExistsE = IO.Directory.Exists(PathName)
        Catch ex As Exception
            FoldExistsE = False
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイル(フォルダ)を関連付けられたアプリケーションで開く
    Public Function OpenFile(ByVal PathName As String, Optional ByVal WD As String = "") As Boolean
        ' The path goes to Process.Start unchanged. Any failure to start gives False and is not
        ' raised, so the caller cannot tell a missing file from a missing association.
        Dim newEnv As New System.Diagnostics.ProcessStartInfo()
        Try
            newEnv.FileName = PathName
            If WD <> "" Then newEnv.WorkingDirectory = WD
            System.Diagnostics.Process.Start(newEnv)
            OpenFile = True
        Catch ex As Exception
            OpenFile = False
        Finally
            newEnv = Nothing
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイルのコピー(Overwriteあり)
    Public Function CopyFile(ByVal FromFileName As String, ByVal ToFileName As String) As Boolean
        Try
            ' The third argument True overwrites an existing target. A missing source, a locked
            ' target or a missing target folder gives False.
            IO.File.Copy(FromFileName, ToFileName, True)
            CopyFile = True
        Catch ex As Exception
            CopyFile = False
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイルサイズの取得(取得できない場合-1を返す)
    Public Function FileSize(ByVal FileName As String) As Double
        ' The FileInfo is built before the Try, so an exception from its constructor, such as one
        ' for an invalid path, reaches the caller instead of returning -1.
        Dim FI As New IO.FileInfo(FileName)
        Try
            ' Length throws for a missing file, which the Catch turns into -1. The result is a
            ' Double, so callers compare against -1 rather than testing for Nothing.
            FileSize = FI.Length
        Catch ex As Exception
            FileSize = -1
        Finally
            FI = Nothing
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイルの新規作成
    Public Function FileCreateE(ByVal FileName As String, ByVal vData As Object) As Boolean
        Try
            ' Append is False, so an existing file is truncated and replaced. vData goes through
            ' StreamWriter.Write(Object), which writes its ToString text.
            Dim oSW As IO.StreamWriter = New IO.StreamWriter(FileName, False)
            oSW.Write(vData)
            oSW.Flush()
            oSW.Close()
            FileCreateE = True
        Catch ex As Exception
            FileCreateE = False
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイル削除(存在しないものは エラーを返さない)
    Public Function FileDelete(ByVal FileName As String) As Boolean
        Try
            ' A file that is already absent counts as success. False means only that the delete
            ' itself failed, for example because the file is locked.
            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If
            FileDelete = True
        Catch ex As Exception
            FileDelete = False
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    '指定されたフォルダパスが無ければ全て作成する
    Public Function FoldCreateE(ByVal FoldName As String) As Boolean
        Try
            ' The trailing backslash makes the last folder end in a separator, so the loop below
            ' also creates that last level and then stops. An empty name stays empty, the loop
            ' never runs, and True is returned.
            FoldName = AddBS(FoldName)
            Dim PL As Long = Len(FoldName)
            Dim DL As Long = 0
            Dim ck As String
            ' Each pass moves DL to the next backslash and creates that prefix if it is missing.
            ' For "C:\a\b" the path becomes "C:\a\b\" with PL=7, the prefixes are "C:\" (3),
            ' "C:\a\" (5) and "C:\a\b\" (7), and then 8<7 ends the loop.
            While DL + 1 < PL
                DL = InStr(DL + 1, FoldName, "\", CompareMethod.Text)
                ck = Left(FoldName, DL)
                If FoldExistsE(ck) = False Then
                    IO.Directory.CreateDirectory(ck)
                End If
            End While
            FoldCreateE = True
        Catch ex As Exception
            FoldCreateE = False
        End Try
    End Function


    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'フォルダと、その下の全てのフォルダ、ファイルを削除
    Public Function FoldDelete(ByVal FoldName As String) As Boolean
        Try
            If IO.Directory.Exists(FoldName) Then
                Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(FoldName)
                ' Read-only attributes are cleared through the whole tree first, because a
                ' recursive Delete fails on read-only entries.
                RemoveReadonlyAttribute(di)
                di.Delete(True)
            End If
            FoldDelete = True
        Catch ex As Exception
            FoldDelete = False
        End Try
    End Function

    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    '再帰的に ReadOnlyである場合、それを取り除く関数
    Public Sub RemoveReadonlyAttribute(ByVal dirInfo As System.IO.DirectoryInfo)

        Dim subDirectory As System.IO.DirectoryInfo
        Dim fileInfo As System.IO.FileInfo

        Try
            ' The folder is set to Normal rather than just losing the read-only bit, so its other
            ' attributes, such as hidden, are dropped too.
            If ((dirInfo.Attributes And _
                      System.IO.FileAttributes.ReadOnly) = _
                System.IO.FileAttributes.ReadOnly) Then
                dirInfo.Attributes = System.IO.FileAttributes.Normal
            End If

            ' Files are handled the same way: only read-only ones are touched, and those are reset
            ' to Normal.
            For Each fileInfo In dirInfo.GetFiles
                If ((fileInfo.Attributes And _
                         System.IO.FileAttributes.ReadOnly) = _
                   System.IO.FileAttributes.ReadOnly) Then
                    fileInfo.Attributes = System.IO.FileAttributes.Normal

                End If
            Next fileInfo

            ' The recursion runs depth first. Each call has its own Try, so an error inside one
            ' subfolder stops only that subfolder and its siblings are still processed.
            For Each subDirectory In dirInfo.GetDirectories
                RemoveReadonlyAttribute(subDirectory)
            Next subDirectory


        Catch ex As Exception

        End Try

    End Sub
    '2006/08/23 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイル属性(読み取り専用)の設定
    Public Sub FileReadOnly(ByVal FileName As String, ByVal ROnly As Boolean)

        Dim objFS As IO.FileInfo
        Try

            objFS = New IO.FileInfo(FileName)
            ' Only the read-only bit is changed, and only when it is not already in the wanted
            ' state. Other attributes are kept, and errors such as a missing file are ignored.
            If ROnly Then
                If (objFS.Attributes And IO.FileAttributes.ReadOnly) = 0 Then
                    objFS.Attributes = objFS.Attributes Or IO.FileAttributes.ReadOnly
                End If
            Else
                If (objFS.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    ' Xor is used here only after the bit has been confirmed as set, so it always
                    ' clears it and never sets it.
                    objFS.Attributes = objFS.Attributes Xor IO.FileAttributes.ReadOnly
                End If
            End If
            objFS = Nothing

        Catch ex As Exception
            ''何もしない
        End Try

    End Sub



    '2006/08/22 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイルに関連付けられたアイコンを抽出
    Public Function GetAppIcon(ByVal Ext As String) As Drawing.Image
        Try
            ' An empty extension is replaced by a made-up one, so the temp file gets the icon the
            ' shell shows for an unknown type. The extension is expected without its leading dot.
            If Ext = "" Then Ext = "damy"
            Dim oIcon As Drawing.Icon
            Dim NNam As String
            Dim FPat As String
            ' GetTempFileName creates a real empty file. ExtractAssociatedIcon needs an existing
            ' file, so that file is renamed to carry the wanted extension, for example "tmpA1.tmp"
            ' becomes "tmpA1.txt".
            Dim FNam As String = IO.Path.GetTempFileName()
            FPat = IO.Path.GetDirectoryName(FNam)
            'フルパスにするには一旦ファイル操作をする必要あり
            NNam = IO.Path.GetFileNameWithoutExtension(FNam) & "." & Ext
            My.Computer.FileSystem.RenameFile(FNam, NNam)
            FNam = FPat & "\" & NNam
            oIcon = Drawing.Icon.ExtractAssociatedIcon(FNam)
            ' The renamed temp file is removed once the icon is taken. The icon is returned as a
            ' bitmap, and any failure returns Nothing.
            FileDelete(FNam)
            GetAppIcon = oIcon.ToBitmap
        Catch
            GetAppIcon = Nothing
        End Try
    End Function
    '関数名：FindAssociatedExecutableFile
    '説明　：指定されたファイルに関連付けられた実行ファイルのパスを返す
    '戻り値：成功した場合は、実行ファイルのフルパスを返す。
    '　　　　失敗した場合は、空の文字列が返される。
    Public Function FindAssociatedExecutableFile(ByVal fileName As String, ByVal extra As String) As String
        Try
            '関連するレジストリのキーがあるか調べる
            Dim ext As String = System.IO.Path.GetExtension(fileName)
            Dim typeName As String
            Dim key As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ext)
            If key Is Nothing Then
                Throw New Exception("見つかりませんでした。")
            End If
            typeName = CStr(key.GetValue(""))
            key.Close()

            '実行ファイルのパスを取得する
            Dim commandPath As String
            ' The second lookup reads the default value of "<type>\shell\<extra>\command", where
            ' extra is a verb such as "open". That value is the full stored command string, which
            ' can be passed to CutCommand to isolate the executable.
            key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey( _
                String.Format("{0}\shell\{1}\command", _
                typeName, extra))
            If key Is Nothing Then
                Throw New Exception("見つかりませんでした。")
            End If
            commandPath = CStr(key.GetValue(""))
            key.Close()

            '成功した場合、実行ファイルのパスを返す
            Return commandPath
        Catch
            '失敗した時は、空の文字列を返す
            Return ""
        End Try
    End Function

    '2017/10/04 ADD ｻﾎﾟｰﾄｾﾝﾀｰ
    'ファイルの最終更新日時
    Public Function GetFileDateEdit(ByVal fileName As String) As Date
        Try
            Dim oFI As IO.FileInfo
            Dim Ret As Date
            oFI = New IO.FileInfo(fileName)
            ' LastWriteTime is in local time. The Catch returns Nothing, which for a Date is its
            ' minimum value, so callers test for that value rather than for Nothing.
            Ret = oFI.LastWriteTime
            oFI = Nothing
            Return Ret
        Catch
            Return Nothing
        End Try
    End Function

    'パス文字列の終わりに\をつける
    Public Function AddBS(ByVal sPath As String) As String
        Try
            AddBS = sPath
            ' An empty path is returned as is, without a separator, so FoldCreateE receives "" for
            ' an empty input.
            If Len(sPath) <= 0 Then Exit Function
            If Right(sPath, 1) <> "\" Then
                AddBS = sPath & "\"
            End If
        Catch ex As Exception
            AddBS = ""
        End Try
    End Function


    'パス文字列の終わりの\をはずす
    Public Function DelBS(ByVal strPath As String) As String
        Try
            ' Only one trailing backslash is removed, so "C:\a\\" becomes "C:\a\".
            If Right(strPath, 1) = "\" Then
                DelBS = Left(strPath, Len(strPath) - 1)
            Else
                DelBS = strPath
            End If
        Catch ex As Exception
            DelBS = ""
        End Try
    End Function

    'パス文字列の先頭の\をはずす
    Public Function DelBSf(ByVal strPath As String) As String
        Try
            ' Only one leading backslash is removed. A UNC prefix "\\srv" becomes "\srv".
            If Left(strPath, 1) = "\" Then
                DelBSf = Right(strPath, Len(strPath) - 1)
            Else
                DelBSf = strPath
            End If
        Catch ex As Exception
            DelBSf = ""
        End Try
    End Function

    'ファイル(フォルダ)フルパスからパス名のみ取り出す
    Public Function CutPath(ByVal FullName As String) As String
        Try
            ' Everything before the last backslash is returned, without that backslash.
            ' "C:\a\b.txt" gives "C:\a", and "C:\b.txt" gives "C:". A string with no backslash
            ' gives "".
            If InStrRev(FullName, "\") > 0 Then
                CutPath = Left(FullName, InStrRev(FullName, "\") - 1)
            Else
                CutPath = ""
            End If
        Catch ex As Exception
            CutPath = ""
        End Try
    End Function

    'コマンドラインからコマンド(EXEファイル)のみ取り出す
    Public Function CutCommand(ByVal FullName As String) As String
        Try
            ' The last ".exe" is found ignoring case, and +3 keeps the "exe" letters. For
            ' "\"C:\T\app.EXE\" \"%1\"" the result is "\"C:\T\app.EXE", so a leading quote is
            ' kept. Without ".exe" the result is "".
            If InStrRev(FullName, ".exe", -1, CompareMethod.Text) > 0 Then
                CutCommand = Left(FullName, InStrRev(FullName, ".exe", -1, CompareMethod.Text) + 3)
            Else
                CutCommand = ""
            End If
        Catch ex As Exception
            CutCommand = ""
        End Try
    End Function

    'ファイルの拡張子を取り出す
    Public Function GetFileType(ByVal FullName As String) As String
        Try
            GetFileType = ""
            ' The text after the last dot is returned, so "a.b.xls" gives "xls". Inputs of two
            ' characters or fewer always give "".
            If Len(FullName) > 2 And InStrRev(FullName, ".") > 0 Then
                GetFileType = Right(FullName, Len(FullName) - InStrRev(FullName, "."))
            End If
        Catch ex As Exception
            GetFileType = ""
        End Try
    End Function

    'パスをつけたファイル名からパスを除く
    Public Function DelFPath(ByVal st_File) As String

        Dim i As Long
        Dim j As Long
        Dim st As String

        Try
            j = Len(st_File)
            ' The loop scans from the end. i counts the characters after the backslash it finds.
            ' For "C:\a\b.txt" (j=10) the backslash is found at i=5, and Right(…,5) gives "b.txt",
            ' trimmed. With no backslash the input is returned untrimmed.
            For i = 0 To j - 1
                st = Mid(st_File, j - i, 1)
                If st = "\" Then
                    DelFPath = Trim(Right(st_File, i))
                    Exit Function
                End If
            Next
            DelFPath = st_File
        Catch ex As Exception
            DelFPath = ""
        End Try
    End Function


    'ファイル名から拡張子を除く
    Public Function CutType(ByVal FullName As String) As String
        Try
            If Len(FullName) > 0 Then
                Dim WS As String
                ' The folder part is removed at whichever separator comes last, backslash or
                ' slash. Then only the last extension is removed, so "C:\a\b.tar.gz" gives "b.tar"
                ' and a name without a dot is returned whole.
                WS = Right(FullName, Len(FullName) - Math.Max(InStrRev(FullName, "\"), InStrRev(FullName, "/")))
                If InStrRev(WS, ".") > 0 Then
                    CutType = Left(WS, InStrRev(WS, ".") - 1)
                Else
                    CutType = WS
                End If
            Else
                CutType = ""
            End If
        Catch ex As Exception
            CutType = ""
        End Try
    End Function

    'フルパスの階層をひとつ上にする
    Public Function ParentFold(ByVal PathName As String) As String
        Try
            Dim fso
            ' This uses a late-bound COM FileSystemObject. Only an existing folder gives its
            ' parent. A missing folder, or a path that names a file, gives "".
            fso = CreateObject("Scripting.FileSystemObject")
            If Not fso.FolderExists(PathName) Then
                ParentFold = ""
                Exit Function
            End If
            ParentFold = fso.GetParentFolderName(PathName)

        Catch ex As Exception
            ParentFold = ""
        End Try


    End Function

    'フォルダ/ファイルの名称に使用できない記号が含まれていないかどうか
    Public Function CheckPathName(ByVal PathName As String) As Boolean
        Try
            Dim ClList As Object
            Dim FrPth As Long
            Dim SpPth As Object
            Dim SXcl As Object
            Dim SXlf As Object
            Dim Cl As Long
            Dim NoDrvPth As String

            '使えない文字
            ClList = New String() {"""", "'", "*", "/", ":", "<", ">", "?", "\\", "|"}

            'WINCHで利用出来ない文字列対策
            SpPth = New String() {"CON", "AUX", "COM1", "COM2", "COM3", "COM4", "LPT1", "LPT2", "LPT3", "PRN", "NUL"}

            CheckPathName = False

            ' Everything up to the first colon is removed. For "C:\a\b", FrPth=2 and
            ' NoDrvPth="\a\b", and the next step trims it to "a\b". A path without a colon is
            ' checked whole.
            FrPth = InStr(PathName, ":")    'ドライブ名があれば取り除く
            NoDrvPth = Right(PathName, Len(PathName) - FrPth)
            If FrPth > 0 And Left(NoDrvPth, 1) = "\" Then   'ドライブ名があれば取り除く
                NoDrvPth = Right(PathName, Len(NoDrvPth) - 1)
            End If

            If Len(NoDrvPth) = 0 Then Exit Function

            ' Any forbidden character rejects the path. The "\\" entry is two backslashes, so only
            ' a doubled separator matches it here. A second colon left after the drive is also
            ' caught.
            For Each SXcl In ClList
                If InStr(NoDrvPth, SXcl) <> 0 Then Return False
            Next

            ' Each segment between backslashes must be 1 to 255 characters long. A leading,
            ' trailing or doubled backslash therefore yields an empty segment, and the path fails.
            SXlf = Split(NoDrvPth, "\")
            For Cl = 0 To UBound(SXlf)

                If Len(SXlf(Cl)) > 255 Or Len(SXlf(Cl)) < 1 Then Exit Function

                ' Reserved device names are matched as whole segments without regard to case.
                ' "con" fails, but "CON.txt" passes this test.
                For Each SXcl In SpPth
                    If LCase(SXlf(Cl)) = LCase(SXcl) Then Exit Function
                Next

                If Left(SXlf(Cl), 1) = "." Then Exit Function   '最初の一字がドットだと困る?
            Next

            ' True is reached only after every segment has passed. Every earlier Exit Function
            ' leaves the False that was set before the checks.
            CheckPathName = True
        Catch ex As Exception
            CheckPathName = False
        End Try
    End Function

    'データベース名に使える文字列かどうか(ファイル名だけのときにCheckPathNameは使えない)
    Public Function CheckDBName(ByVal DBName As String) As Boolean

        Try

            Dim CList As Object
            Dim SPth As Object

            ' The path rules apply first. This list then also bars the dot, the hyphen and several
            ' other symbols, so a name that includes an extension such as "db.mdb" is rejected.
            If CheckPathName(DBName) = False Then
                CheckDBName = False
                Exit Function
            End If

            '使えない文字
            CList = New String() {"!", "$", "%", "&", "(", ")", "=", "+", "-", "*", ";", "[", "]", "<", ">", ".", ",", "@", "{", "}"}

            For Each SPth In CList
                If InStr(DBName, SPth) <> 0 Then
                    CheckDBName = False
                    Exit Function
                End If
            Next
            CheckDBName = True
        Catch ex As Exception
            CheckDBName = False
        End Try

    End Function

    '順に切る(キー文字列の前半部を返す)
    Public Function FrCutStr(ByVal Tstr As String, ByVal Kstr As String) As String

        Dim st As Object
        Try
            ' Split on the key gives the text before its first occurrence. If the key is absent
            ' the whole string comes back. "a\b\c" with "\" gives "a".
            If Len(Tstr) > 0 Then
                st = Split(Tstr, Kstr)
                FrCutStr = st(0)
            Else
                FrCutStr = ""
            End If
        Catch ex As Exception
            FrCutStr = ""
        End Try
    End Function

    '逆順に切る(一番右のキー文字列の後半部を返す)
    Public Function ReCutStr(ByVal Tstr As String, ByVal Kstr As String) As String
        Dim st As Object
        Try
            ' The last Split element is the text after the final key, so "a\b\c" with "\" gives
            ' "c". Unlike FrCutStr, an empty input is returned as is.
            If Len(Tstr) > 0 Then
                st = Split(Tstr, Kstr)
                ReCutStr = st(UBound(st))
            Else
                ReCutStr = Tstr
            End If
        Catch ex As Exception
            ReCutStr = ""
        End Try

    End Function

    '順に切る(右から切る)
    Public Function FrReCutStr(ByVal Tstr As String, ByVal Kstr As String) As String
        Try
            Dim e As Long
            ' The text before the last key is returned, so "a\b\c" with "\" gives "a\b". When the
            ' key is absent, the input is returned unchanged.
            e = InStrRev(Tstr, Kstr)
            If e > 0 Then
                FrReCutStr = Left(Tstr, e - 1)
            Else
                FrReCutStr = Tstr
            End If
        Catch ex As Exception
            FrReCutStr = ""
        End Try
    End Function

    'デリミタで挟まれた部分を返す
    Public Function CleanRKTstr(ByVal Str As String, ByVal Kstr As String) As String

        Dim bstr As String
        Try

            CleanRKTstr = ""
            If Kstr = "" Then Exit Function   'キーが無ければ

            bstr = Str

            'キーが連続していたら一つに
            While InStr(bstr, Kstr & Kstr) <> 0
                bstr = Replace(bstr, Kstr & Kstr, Kstr)
            End While
            'キーが端にあれば落とす
            If Right(bstr, 1) = Kstr Then bstr = Left(bstr, Len(bstr) - 1)
            If Left(bstr, 1) = Kstr Then bstr = Right(bstr, Len(bstr) - 1)
            CleanRKTstr = bstr

        Catch ex As Exception
            CleanRKTstr = ""
        End Try

    End Function

    'FORM名の一部を増加させる
    Public Function AAXXplus(ByVal Tstr As String) As String

        Dim I As Integer    'シリアル番号
        Dim lstr As String
        Dim rstr As String

        Try
            lstr = ""
            rstr = ""
            rstr = ""
            For I = 1 To Len(Tstr)
                If IsNumeric(Right(Tstr, I)) Then
                    rstr = Right(Tstr, I)
                Else
                    lstr = Left(Tstr, Len(Tstr) - I + 1)
                    Exit For
                End If
            Next
            If rstr <> "" Then
                ' The width of the zero-padded format matches the old digit count, so "A09"
                ' becomes "A10". An overflow widens the number, so "A99" becomes "A100". A string
                ' with no numeric tail is returned unchanged.
                AAXXplus = lstr & Format(Val(rstr) + 1, StrDup(Len(rstr), "0"))
            Else
                AAXXplus = lstr
            End If
        Catch ex As Exception
            AAXXplus = ""
        End Try
    End Function

    'FORM名の一部をLong型で返す
    Public Function AAXXnum(ByVal Tstr As String) As Long
        Dim I As Integer    'シリアル番号
        Dim lstr As String
        Dim rstr As String
        Try
            lstr = ""
            rstr = ""

            ' The same right-to-left scan as AAXXplus is used, but only the numeric tail is
            ' returned. "Form12" gives 12, and no digits gives Val("")=0. An exception also leaves
            ' the default 0.
            For I = 1 To Len(Tstr)
                If IsNumeric(Right(Tstr, I)) Then
                    rstr = Right(Tstr, I)
                Else
                    lstr = Left(Tstr, Len(Tstr) - I + 1)
                    Exit For
                End If
            Next
            AAXXnum = CLng(Val(rstr))
        Catch ex As Exception

        End Try
    End Function

    'Cノル付の文字列のノル以降を消す
    Public Function StripTerminator(ByVal strString As String) As String
        Dim intZeroPos As Integer

        Try
            '文字列をコピー
            StripTerminator = strString

            'チェックする
            intZeroPos = InStr(strString, Chr(0))

            'ゼロ文字が見つかったら切り取る
            If intZeroPos > 0 Then _
                StripTerminator = Left(strString, intZeroPos - 1)

        Catch ex As Exception
            StripTerminator = ""
        End Try
    End Function

    '文字列の中から数字だけを取り出す
    Public Function NumOnly(ByVal strString As String) As String
        Dim i As Integer
        Dim st As String
        Try
            st = ""
            ' Each character is tested on its own with IsNumeric and kept in order, so "ab12c3"
            ' gives "123".
            For i = 1 To Len(strString)
                If IsNumeric(Mid(strString, i, 1)) Then
                    st = st & Mid(strString, i, 1)
                End If
            Next
            NumOnly = st
        Catch ex As Exception
            NumOnly = ""
        End Try
    End Function

    'CSVデータ出力のために文字列を調整する
    Public Function ConvCsvStr(ByVal strString As String) As String
        Dim st As String
        Try
            st = strString
            ' Quoting is triggered only by a CRLF or a double quote, and other text, commas
            ' included, is returned unchanged. For He said "hi", each quote is doubled and the
            ' whole value is wrapped, giving "He said ""hi""".
            If InStr(st, Chr(13) & Chr(10)) > 0 Or InStr(st, Chr(34)) > 0 Then
                st = Replace(st, Chr(13) & Chr(10), Chr(10))
                st = Replace(st, Chr(34), Chr(34) & Chr(34))
                st = Chr(34) & st & Chr(34)
            End If
            ConvCsvStr = st
        Catch ex As Exception
            ConvCsvStr = ""
        End Try
    End Function

    'CSVデータを文字列に返す
    Public Function ConvCsvStrRev(ByVal strString As String) As String
        Dim st As String
        Try
            st = strString
            ' Doubled quotes are parked as Chr(255) while the single enclosing quotes are removed,
            ' then turned back into one quote each. "a""b" in quotes becomes a"b.
            st = Replace(st, Chr(34) & Chr(34), Chr(255))
            st = Replace(st, Chr(34), "")
            st = Replace(st, Chr(255), Chr(34))
            ' Bare line feeds go back to CRLF, which reverses the CRLF-to-LF step in ConvCsvStr.
            If InStr(st, Chr(10)) > 0 Then
                st = Replace(st, Chr(10), Chr(13) & Chr(10))
            End If
            ConvCsvStrRev = st
        Catch ex As Exception
            ConvCsvStrRev = ""
        End Try

    End Function

    '文字列の暗号化
    Public Function TraCodeTo(ByVal str As String, ByVal key As String) As String
        Try

            If str = "" Then
                TraCodeTo = ""
                Exit Function
            End If

            Dim byteContents() As Byte = _
                System.Text.Encoding.UTF8.GetBytes(str)

            Dim des As New DESCryptoServiceProvider()

            '共通鍵をセット
            Dim byteKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            des.Key = byteKey

            '初期化ベクトルをセット
            des.IV = byteKey
            Dim encMs As New System.IO.MemoryStream()
            Dim encryptor As ICryptoTransform = _
                des.CreateEncryptor()

            Dim encStream As New System.Security.Cryptography.CryptoStream( _
                encMs, encryptor, _
                System.Security.Cryptography.CryptoStreamMode.Write)
            encStream.Write(byteContents, 0, byteContents.Length)
            ' FlushFinalBlock writes the padded last block before the buffer is read. Without it
            ' the ciphertext would be cut short and could not be decrypted. The bytes are returned
            ' as Base64 text.
            encStream.FlushFinalBlock()
            Dim byteProtData() As Byte = encMs.ToArray()

            encStream.Close()
            encMs.Close()
            TraCodeTo = System.Convert.ToBase64String(byteProtData)
        Catch ex As Exception
            TraCodeTo = ""
        End Try
    End Function

    '文字列の復号化
    Public Function TraCodeFrom(ByVal str As String, ByVal key As String) As String
        Try
            If str = "" Then
                TraCodeFrom = ""
                Exit Function
            End If

            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

            '共通鍵をセット
            Dim byteKey As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            des.Key = byteKey

            '初期化ベクトルをセット
            des.IV = byteKey

            '復号
            Dim sDecrypto As String
            ' The input must be the Base64 text produced by TraCodeTo. Bad Base64, a different key
            ' or damaged data raises an exception here or while reading, and the Catch returns "".
            Dim byteDecrypt As Byte() = System.Convert.FromBase64String(str)

            Dim decMs As New System.IO.MemoryStream(byteDecrypt)
            Dim decryptor As ICryptoTransform = des.CreateDecryptor()

            Dim decStream As New System.Security.Cryptography.CryptoStream(
                decMs, decryptor,
                System.Security.Cryptography.CryptoStreamMode.Read)
            Dim srDecrypto As New System.IO.StreamReader(decStream, System.Text.Encoding.UTF8)
            sDecrypto = srDecrypto.ReadToEnd()
            srDecrypto.Close()
            decStream.Close()
            decMs.Close()

            TraCodeFrom = sDecrypto
        Catch ex As Exception
            TraCodeFrom = ""
        End Try
    End Function

    'COLORをRGB(番号)に変換する
    Public Function GetColorNum(ByVal ColorNum As Integer) As System.Drawing.Color
        Dim iRed As Integer, iGreen As Integer, iBlue As Integer
        Try

            ' The integer is packed as blue*65536 + green*256 + red, the reverse of GetRgbNum. For
            ' 33023 (128*256 + 255), red is 255, green is 128 and blue is 0. A negative value or
            ' one above 16777215 makes FromArgb throw, and the result is white.
            iRed = ColorNum And 255
            iBlue = ColorNum \ 65536
            iGreen = (ColorNum And 65280) \ 256

            GetColorNum = System.Drawing.Color.FromArgb(iRed, iGreen, iBlue)
        Catch ex As Exception
            GetColorNum = System.Drawing.Color.FromArgb(255, 255, 255)
        End Try

    End Function

    'RGBをCOLOR(番号)に変換する
    Public Function GetRgbNum(ByVal StColor As System.Drawing.Color) As Integer
        Dim iRed As Integer, iGreen As Integer, iBlue As Integer
        Try

            iRed = StColor.R
            iGreen = StColor.G
            iBlue = StColor.B

            ' Red goes in the low byte. R=255, G=128, B=0 gives 33023, which GetColorNum turns
            ' back into the same colour.
            GetRgbNum = iBlue * 65536 + iGreen * 256 + iRed
        Catch ex As Exception
            GetRgbNum = 16777215
        End Try
    End Function

    'レジストリの値を取得
    Public Function GetRegValue(ByVal RegPath As String, ByVal RegName As String) As String

        Dim regkey As String
        Dim REGV As String
        Dim RegKey1 As Microsoft.Win32.RegistryKey

        Try
            regkey = "Software\" & RegPath
            REGV = ""
            ' CreateSubKey opens HKEY_CURRENT_USER\Software\<RegPath>, or creates it if it is
            ' missing, so even a read leaves the key in place. A missing value makes GetValue
            ' return Nothing, and that Nothing is what this function returns.
            RegKey1 = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(regkey)
            REGV = RegKey1.GetValue(RegName)
            RegKey1.Close()
            GetRegValue = REGV
        Catch ex As Exception
            GetRegValue = ""
        End Try
    End Function

    'レジストリにデータを書き込む
    Public Function SetRegValue(ByVal RegPath As String, ByVal RegName As String, ByVal RegVal As String) As Boolean
        Dim regkey As String
        Dim RegKey1 As Microsoft.Win32.RegistryKey
        Try
            regkey = "Software\" & RegPath
            RegKey1 = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(regkey)
            ' The value is written as string data under HKEY_CURRENT_USER\Software\<RegPath>, and
            ' the key is created first if needed.
            RegKey1.SetValue(RegName, RegVal)
            RegKey1.Close()
            SetRegValue = True
        Catch ex As Exception
            SetRegValue = False
        End Try

    End Function

    'FORMの位置を画面中央にする
    Public Sub MoveCenterForm(ByRef FRM As Form)
        Try
            ' The offsets use only the primary working area's width and height and are measured
            ' from the screen origin. A form larger than that area gets a negative position.
            FRM.Left = (Screen.PrimaryScreen.WorkingArea.Width - FRM.Width) \ 2
            FRM.Top = (Screen.PrimaryScreen.WorkingArea.Height - FRM.Height) \ 2
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selects VAL in the combo box, adding it as a new last item when it is not already listed. A
    ''' blank or whitespace-only VAL clears the selection instead. Matching compares the untrimmed
    ''' VAL against each item.
    ''' </summary>
    Public Sub SetLItem(ByRef LTCNT As ComboBox, ByVal VAL As String)
        Dim RT As Boolean
        Dim C As Integer
        Dim VST As String
        Try
            RT = False
            VST = Trim(VAL)
            If VST <> "" Then
                For C = 0 To LTCNT.Items.Count - 1
                    If LTCNT.Items.Item(C) = VAL Then
                        RT = True
                        LTCNT.SelectedIndex = C
                        Exit For
                    End If
                Next
            Else
                LTCNT.SelectedIndex = -1
            End If
            If (RT = False) And (VST <> "") Then
                LTCNT.Items.Add(VAL)
                LTCNT.SelectedIndex = LTCNT.Items.Count - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    'デフォルトプリンタの設定
    Public Sub SetDefaultPrinter(ByVal printerName As String)
        Try
            ' The default printer is set through late-bound calls on the WScript.Network COM
            ' object. Any failure, such as an unknown printer name, is silently ignored.
            Dim myType As Type = Type.GetTypeFromProgID("WScript.Network")
            Dim myInstance As Object = Activator.CreateInstance(myType)
            myType.InvokeMember("SetDefaultPrinter", Reflection.BindingFlags.InvokeMethod, Nothing, myInstance, New Object() {printerName})
        Catch ex As Exception
        End Try
    End Sub

    'EXCEL ACTIVEOBJECT取得
    Public Function ExcelAppGet(Optional ByVal NewExcel As Boolean = True) As Object
        Try
            Dim xl As Object = Nothing
            ' With the default True, a new Excel instance is always started. False first tries to
            ' attach to a running instance and falls back to starting one. Nothing means neither
            ' worked.
            If NewExcel = False Then
                xl = GetWorkingExcelApp()
            End If
            If xl Is Nothing Then
                xl = CreateObject("Excel.Application")
            End If
            Return xl
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    'EXCEL ACTIVEOBJECT 既に起動しているものだけを取得
    Public Function GetWorkingExcelApp() As Object
        Try
            Return GetObject(, "Excel.Application")
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    'EXCEL BOOK 新しいブックを開く
    Public Function ExcelNewBook(ByVal sXlsPath As String, Optional ByVal DelFlg As Boolean = False) As Boolean
        Try
            Dim Ret As Boolean = False
            Dim xl As Object = ExcelAppGet()
            Dim bk As Object = Nothing
            If Not xl Is Nothing Then
                ' Alerts are turned off so that opening the file and closing it unsaved raise no
                ' prompts.
                xl.DisplayAlerts = False
                xl.Workbooks.Open(sXlsPath)
                bk = xl.ActiveWorkbook
                xl.Visible = True
                ' Sheets.Copy without a target copies every sheet into a new, untitled workbook.
                ' The source is then closed without saving, so the user is left with only the
                ' unsaved copy.
                bk.Sheets.Copy()
                bk.close(False)
                xl.DisplayAlerts = True
                ' Both COM references are released before returning, so the copy stays open in
                ' Excel without this process holding on to the application.
                If System.Runtime.InteropServices.Marshal.IsComObject(bk) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(bk)
                If System.Runtime.InteropServices.Marshal.IsComObject(xl) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xl)
                bk = Nothing
                xl = Nothing
                Ret = True
            End If
            ' The source can be deleted here because its workbook has already been closed. The
            ' deletion runs even when Excel could not be obtained.
            If DelFlg = True Then
                FileDelete(sXlsPath)
            End If
            Return Ret
        Catch ex As Exception
            Return False
        End Try
    End Function

    'SPREAD NEWSHEET
    Public Function SaveSpreadTemp(ByVal oWB As SpreadsheetGear.IWorkbook, Optional ByVal CloseFlg As Boolean = False) As String
        Try
            ' GetTempFileName creates a unique empty file. Renaming it to the same name plus
            ' ".xls" keeps that name reserved while giving it the extension Excel expects.
            Dim tmpXlsFile As String = System.IO.Path.GetTempFileName()
            Dim sXlsPath As String = tmpXlsFile & ".xls"
            System.IO.File.Move(tmpXlsFile, sXlsPath)
            ' The workbook is written in the Excel 97-2003 format. The returned path can be passed
            ' to ExcelNewBook with DelFlg set, so that the temp file is removed once Excel has
            ' copied it. Any failure returns "".
            oWB.SaveAs(sXlsPath, SpreadsheetGear.FileFormat.Excel8)
            If CloseFlg = True Then
                oWB.Close()
            End If
            Return sXlsPath
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
