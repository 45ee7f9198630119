' Stores and reads string values in an XML file laid out like an INI file: the root element's
' children are sections, their children are keys, and a key's first child node holds the value.
' ReadData walks root, section, then key, and returns an empty string on a missing file, a parse
' error, an absent section or key, or any exception. WriteData creates the file, section and key
' as needed, replaces the key's content, and saves. Both match names case-insensitively and use
' the first match.
Imports System.IO
Imports System.Xml

Public Class clsIniXml

''' <summary>
''' XMLファイル読み込み
''' </summary>
''' <param name="XlmName">ＸＭＬファイル名（フルパス）</param>
''' <param name="Section">セクション名</param>
''' <param name="Key">キー名</param>
''' <returns>値</returns>
''' <remarks></remarks>
Public Function ReadData(ByVal XlmName As String, _
                         ByVal Section As String, _
                         ByVal Key As String) As String

    Try

        '返り値として失敗した場合は空白をセットしておく
        Dim Ret As String = ""

        '与えられたファイルパスがもしもなかったら失敗
        If File.Exists(XlmName) = False Then
            Return Ret
        End If

        'XMLファイルからノードを取得
        Dim doc As New XmlDocument()
        ' With no resolver, external resources that the file references, such as a DTD, are not
        ' fetched while loading.
        doc.XmlResolver = Nothing
        Try
            doc.Load(XlmName)   'XMLファイルを読み込む
        Catch ex As Exception
            Return Ret
        End Try

        Dim root As XmlElement = doc.DocumentElement    'ルート要素を取得

        Dim xnSect As XmlNode            '指定するNODE
        Dim xnOut As XmlNode = Nothing   '一致するNODEがここに入る

        '指定されたセクションがあるか？
        For Each xnSect In root.ChildNodes
            ' CompareMethod.Text makes a section written as "setting" match a request for
            ' "SETTING".
            If StrComp(xnSect.Name, Section, CompareMethod.Text) = 0 Then
                xnOut = xnSect
                Exit For
            End If
        Next

        'セクションはなかった
        If xnOut Is Nothing Then
            Return Ret
        End If

        '指定されたキーがあるか？
        Dim xnKey As XmlNode
        Dim xnsout As XmlNode = Nothing
        For Each xnKey In xnOut.ChildNodes
            If StrComp(xnKey.Name, Key, CompareMethod.Text) = 0 Then
                xnsout = xnKey
                Exit For
            End If
        Next

        'キーはなかった
        If xnsout Is Nothing Then
            Return Ret
        End If

        '値はどうなってる？
        If xnsout.ChildNodes.Count > 0 Then
            ' Only the first child node is read, so <Key>abc</Key> yields "abc".
            Ret = xnsout.ChildNodes(0).Value
        Else
            Ret = ""
        End If

        Return Ret

    Catch ex As Exception
        Return ""
    End Try

End Function


Public Function WriteData(ByVal XlmName As String, _
                   ByVal Section As String, _
                   ByVal Key As String, _
                   ByVal Val As String) As Boolean

    Try

        '与えられたファイルがあるかチェック！！
        If File.Exists(XlmName) = False Then
            Try
                ' The new file is empty, so the load below fails and the catch seeds a <DATA>
                ' root.
                Dim fs As FileStream = File.Create(XlmName)
                fs.Close()
            Catch ex As Exception
                Return False
            End Try
        End If

        'ロードして、前回の結果を取得しマージ
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        Dim strXML As String
        Try
            doc.Load(XlmName)   'XMLファイルを読み込む
        Catch ex As Exception
            '失敗した場合は要素を新規に作る
            strXML = "<?xml version='1.0'?><DATA></DATA>"
            ' This also runs when an existing file is not valid XML, and its old content is then
            ' replaced on save.
            doc.LoadXml(strXML)
        End Try

        Dim root As XmlElement = doc.DocumentElement    'ルート要素を取得

        Dim nd As XmlNode
        Dim elm As XmlElement

        '指定されたセクション名があるか？
        Dim xnSect As XmlNode = Nothing
        For Each nd In root.ChildNodes
            If StrComp(nd.Name, Section, CompareMethod.Text) = 0 Then
                xnSect = nd
                Exit For
            End If
        Next
        '無い場合にはセクションを追加
        If xnSect Is Nothing Then
            elm = doc.CreateElement(Section)
            xnSect = root.AppendChild(elm)
        End If

        '指定されたキーがあるか？
        Dim xnKey As XmlNode = Nothing
        For Each nd In xnSect.ChildNodes
            If StrComp(nd.Name, Key, CompareMethod.Text) = 0 Then
                xnKey = nd
                Exit For
            End If
        Next
        '無い場合にはキーを追加する
        If xnKey Is Nothing Then
            elm = doc.CreateElement(Key)
            xnKey = xnSect.AppendChild(elm)
        End If

        'テキストノード生成
        Dim xtTmp As XmlText
        xtTmp = doc.CreateTextNode(Val)

        'テキストノードセット
        xnKey.RemoveAll()
        xnKey.AppendChild(xtTmp)

        '保存する
        doc.Save(XlmName)
        doc = Nothing

        Return True

    Catch ex As Exception
        ' Any failure, including one while saving, is reported as False.
        Return False
    End Try

End Function


End Class
