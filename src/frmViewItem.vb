''' <summary>
''' A dialog where the user picks which items a list shows and in what order. The left list view
''' holds the chosen items in display order, and the right holds every remaining item from pIInfo.
''' Each list item's Tag carries its item ID. Setini loads the saved choice from pLItem into the
''' left list. Each handler that adds or removes left items then calls SetAllList to rebuild the
''' right list as the complement. OK writes the left order back into pLItem and passes it to
''' UpdateItem.
''' </summary>
Public Class frmViewItem
    Private pLType As Integer
    ''' <summary>
    ''' Holds the saved item IDs and widths with 1-based indexes; it is loaded in Setini and
    ''' overwritten in btnOK_Click.
    ''' </summary>
    Private pLItem As New clsListItem(Nothing, 0, 0)
    Private pIInfo() As clsItemInfo
    ''' <summary>
    ''' A value of 1 together with pLType 0 hides btnAll, and any nonzero value with pLType 0 lets
    ''' OK accept an empty left list.
    ''' </summary>
    Private pCallForm As Integer

    'パラメータ1:リストの種類
    'パラメータ2:呼び出し側フォーム(省略可能)
    'CallForm指定ありの場合初期化値に戻すボタン非表示
    'OKした時の動作が変わる
    Public Sub New(ByVal LType As Integer, Optional ByVal CallForm As Integer = 0)
        MyBase.New()

        InitializeComponent()
        pLType = LType
        pCallForm = CallForm
    End Sub

    Private Sub Setini()
        Dim C As Integer
        Dim ItemID As Integer
        Dim strItmName As String

        Try
            '初期値取得
            If pLType = 0 Then
                lblTitle.Text = "メインリスト表示項目"
                If pCallForm = 1 Then
                    btnAll.Visible = False
                End If
            Else
                lblTitle.Text = "対応履歴表示項目"
            End If
            ' This must run before the loop and SetAllList, because both look up names and IDs in
            ' pIInfo.
            GetItemInfo(pIInfo, pLType)
            pLItem.SetIni(gDB.DB, pLType, gUID, pCallForm)

            lvLeft.Items.Clear()
            ' pLItem slots are 1-based, so this runs 1 to ItemCount; a count of 0 leaves the left
            ' list empty.
            For C = 1 To pLItem.ItemCount
                ItemID = pLItem.ItemID(C)
                strItmName = GetINameFromID(pIInfo, ItemID)
                lvLeft.Items.Add(strItmName).Tag = ItemID
            Next C

            SetAllList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '全体リスト設定
    Private Sub SetAllList()
        Dim C, C1 As Integer
        Dim bF As Boolean
        Dim ITMName As String
        Dim ItemID As Integer
        Dim OldItemID As Integer

        Try
            'データ項目
            lvRight.Items.Clear()
            ' Each known item is matched by ID against every left Tag; only unmatched items go
            ' right. For example, IDs 1,2,3 with left holding 2 gives right 1,3.
            For C = 0 To UBound(pIInfo)

                ItemID = dbInt(pIInfo(C)("ITM_ID"))
                bF = False
                For C1 = 0 To lvLeft.Items.Count - 1
                    OldItemID = lvLeft.Items.Item(C1).Tag
                    If ItemID = OldItemID Then
                        bF = True
                        Exit For
                    End If
                Next C1

                If bF = False Then
                    ITMName = GetINameFromID(pIInfo, ItemID)
                    lvRight.Items.Add(ITMName).Tag = ItemID
                End If
            Next C
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub frmViewItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Setini()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '項目を外へ出す
    Private Sub btnOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOut.Click
        Dim C As Integer

        Try
            ' Walks backwards so that removing an item does not shift the indexes still to be
            ' visited.
            For C = lvLeft.Items.Count - 1 To 0 Step -1
                If lvLeft.Items(C).Selected Then
                    lvLeft.Items(C).Remove()
                End If
            Next C
            SetAllList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '項目を中に入れる
    Private Sub btnIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIn.Click
        Dim iIndex As Integer
        Dim Selected As Object

        Try
            ' Selected items are appended to the end of the left list. The rebuild that follows
            ' drops them from the right, so they cannot be added twice.
            For Each Selected In lvRight.SelectedIndices
                iIndex = CInt(Selected)
                lvLeft.Items.Add(lvRight.Items.Item(iIndex).Text).Tag = lvRight.Items.Item(iIndex).Tag
            Next
            SetAllList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '上へ移動
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim C, Last As Integer
        Dim ChgName As String
        Dim ChgTag As Integer

        Try
            ' Last counts the selected items already packed against the top, so a selected item at
            ' C moves up only when a free slot lies above it. With items 0 and 1 selected, neither
            ' moves (Last goes 1, then 2). With items 2 and 3 selected, they become 1 and 2,
            ' keeping their order. The item swapped down is left unselected, so it is not moved
            ' again.
            Last = 0
            For C = 0 To lvLeft.Items.Count() - 1
                If lvLeft.Items(C).Selected = True Then
                    If Last < C Then
                        '一つ上の位置に移動
                        ChgName = lvLeft.Items(C - 1).Text
                        ChgTag = lvLeft.Items(C - 1).Tag
                        lvLeft.Items(C - 1).Text = lvLeft.Items(C).Text
                        lvLeft.Items(C - 1).Tag = lvLeft.Items(C).Tag
                        lvLeft.Items(C).Text = ChgName
                        lvLeft.Items(C).Tag = ChgTag
                        lvLeft.Items(C).Selected = False
                        lvLeft.Items(C - 1).Selected = True
                    Else
                        Last = Last + 1
                    End If
                End If
            Next C
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '下へ移動
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim C, Last As Integer
        Dim ChgName As String
        Dim ChgTag As Integer

        Try
            ' Mirrors btnUp_Click from the bottom: Last is the lowest slot not yet filled by
            ' packed selected items, and the scan runs upward so that a block of selected items
            ' moves down keeping its order.
            Last = lvLeft.Items.Count() - 1
            For C = lvLeft.Items.Count() - 1 To 0 Step -1
                If lvLeft.Items(C).Selected = True Then
                    If Last > C Then
                        '一つ下の位置に移動
                        ChgName = lvLeft.Items(C + 1).Text
                        ChgTag = lvLeft.Items(C + 1).Tag
                        lvLeft.Items(C + 1).Text = lvLeft.Items(C).Text
                        lvLeft.Items(C + 1).Tag = lvLeft.Items(C).Tag
                        lvLeft.Items(C).Text = ChgName
                        lvLeft.Items(C).Tag = ChgTag
                        lvLeft.Items(C).Selected = False
                        lvLeft.Items(C + 1).Selected = True
                    Else
                        Last = Last - 1
                    End If
                End If
            Next C
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim C As Integer
        Dim pLItemTmp As New clsListItem(Nothing, 0, 0)

        Try
            ' An empty list is rejected for the history list or when no caller form is given; only
            ' the main list opened with a caller form may save with no items.
            If (pCallForm = 0 Or pLType = 1) AndAlso lvLeft.Items.Count = 0 Then
                MsgBox("項目が選択されていません。", MsgBoxStyle.Exclamation, "ワイドベース")
                Exit Sub
            End If

            pLItem.ItemCount = lvLeft.Items.Count
            For C = 0 To lvLeft.Items.Count - 1
                ' Left index C maps to pLItem slot C+1, and every width is reset to 15, so any
                ' earlier widths are replaced.
                pLItem.ItemID(C + 1) = lvLeft.Items(C).Tag
                pLItem.ItemWidth(C + 1) = 15
            Next C

            pLItem.UpdateItem("", -1, False)

            ' The caller reads this result to tell OK from a plain close.
            DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

    '全選択
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        Dim C As Integer
        Dim ItemID As Integer
        Dim ItmName As String

        Try
            'データ項目
            lvLeft.Items.Clear()
            ' Refills the left list with every item in pIInfo order, discarding the current order;
            ' SetAllList then leaves the right list empty.
            For C = 0 To UBound(pIInfo)
                ItemID = dbInt(pIInfo(C)("ITM_ID"))
                ItmName = GetINameFromID(pIInfo, ItemID)
                lvLeft.Items.Add(ItmName).Tag = ItemID
            Next C

            SetAllList()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ワイドベース")
        End Try
    End Sub

End Class
