''' <summary>
''' Edits one field definition in a modal dialog, either a new field or an existing one read by ID,
''' and saves it to the database. ShowItemEdit loads or seeds ItemInfo, copies it into the controls
''' and shows the dialog. When OK is clicked, btnOK_Click copies the controls back into ItemInfo and
''' sets DialogResult to OK. ShowItemEdit then saves ItemInfo, and for a new field it appends the
''' field to the user's stored column layout. cmbType_SelectedIndexChanged shows or enables only the
''' controls that apply to the chosen type: list entries for TStr, and decimals and the comma flag
''' for TNun.
''' </summary>
Public Class frmDBItem

    ''' <summary>
    ''' Holds the record that both ShowItemEdit and btnOK_Click read and write. The Finally block
    ''' sets it to Nothing, so a form instance serves a single edit.
    ''' </summary>
    Private ItemInfo As New clsItemInfo
    Private bSpEdit As Boolean
    ''' <summary>
    ''' Returns True only when the user confirms and the save succeeds. A cancel, a failed read, a
    ''' failed save or a caught exception gives False, the exception case through the function's
    ''' default value. An IKind of 0 targets own.lvMain and any other value targets lvRef.
    ''' </summary>
    Public Function ShowItemEdit(ByVal own As frmDBconf, ByVal IKind As Integer, ByVal ItemID As Integer) As Boolean

        Try
            Dim idx As Integer
            Dim ind As Integer
            Dim msg As String
            Dim LI As clsListItem
            ' An ItemID of -1 means a new field. Its order is one past the count of the matching
            ' list, so four items in lvMain give ITM_ORDER 5.
            If ItemID = -1 Then
                '新規追加
                ItemInfo.NewData(modDefine.gDB.DB)
                ItemInfo.Item("ITM_KIND") = IKind
                If IKind = 0 Then
                    ItemInfo.Item("ITM_ORDER") = own.lvMain.Items.Count + 1
                Else
                    ItemInfo.Item("ITM_ORDER") = own.lvRef.Items.Count + 1
                End If
                ItemInfo.Item("ITM_WIDTH") = 16
                ItemInfo.Item("ITM_SYSFLG") = 0
                ItemInfo.Item("ITM_VISIBLE") = 1
                ItemInfo.Item("ITM_EDIT") = 1
                ItemInfo.Item("ITM_NULL") = 1
            Else
                '更新
                If ItemInfo.ReadData(modDefine.gDB.DB, ItemID) = False Then
                    Return False
                End If
            End If

            Me.txtName.Text = cDBstr.dbStr(Me.ItemInfo.Item("ITM_NAME"))
            ' idx keeps the stored type code for the type checks that follow, until the loop below
            ' reuses it.
            idx = cDBstr.dbInt(Me.ItemInfo.Item("ITM_TYPE"))
            If idx >= 0 And ind <= 5 Then
                Me.cmbType.SelectedIndex = idx
            Else
                Me.cmbType.SelectedIndex = 0
            End If
            ' The decimal places and the comma flag "k" are read only for the numeric type; other
            ' types reset these controls.
            If idx = cDBstr.FTYPE.TNun Then
                Me.cmbDec.SelectedIndex = cDBstr.dbInt(Me.ItemInfo.Item("ITM_OPTION1"))
            Else
                Me.cmbDec.SelectedIndex = 0
            End If
            If idx = cDBstr.FTYPE.TNun Then
                Me.chkKanma.Checked = IIf(cDBstr.dbStr(Me.ItemInfo.Item("ITM_OPTION2")) = "k", True, False)
            Else
                Me.chkKanma.Checked = False
            End If
            ' pListItem is read from index 1 while grid rows start at 0, so entry idx fills row
            ' idx-1.
            For idx = 1 To UBound(ItemInfo.pListItem)
                Me.eltList(0, idx - 1).Text = ItemInfo.pListItem(idx)
            Next

            ' An existing field cannot change its type or decimals, and a system field also keeps
            ' its name.
            If ItemID <> -1 Then
                Me.cmbType.Enabled = False
                Me.cmbDec.Enabled = False
            End If

            If cDBstr.dbBoo(Me.ItemInfo.Item("ITM_SYSFLG")) = True Then
                Me.txtName.Enabled = False
                Me.cmbType.Enabled = False
                Me.cmbDec.Enabled = False
            End If

            If Me.ShowDialog(own) = Windows.Forms.DialogResult.OK Then
                If Me.ItemInfo.UpdateData(modDefine.gDB.DB, ItemID) = False Then
                    msg = "項目の更新に失敗しました。" & Me.ItemInfo.ERRSTR
                    MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ワイドベース")
                    Return False
                End If
                If ItemID = -1 Then

                    ' Loads the layout for list 0 or 1 of the current user, which UpdateItem below
                    ' writes back.
                    LI = New clsListItem(Nothing, 0, 0)
                    If IKind = 0 Then
                        LI.SetIni(modDefine.gDB.DB, 0, modDefine.gUID, 0)
                    Else
                        LI.SetIni(modDefine.gDB.DB, 1, modDefine.gUID, 0)
                    End If

                    ' Append the new field as the last layout column; with ItemCount 5 it takes
                    ' slot 6, width 15. A layout never saved lists every field already, this one
                    ' last, so it keeps that slot.
                    ind = LI.ItemCount
                    ' If the last slot already holds this field, ind drops by one: a count of 6
                    ' with the field in slot 6 stays 6 and that slot is rewritten rather than
                    ' duplicated.
                    If LI.ItemID(ind) = cDBstr.dbInt(ItemInfo.Item("ITM_ID")) Then ind -= 1
                    LI.ItemCount = ind + 1
                    LI.ItemID(ind + 1) = cDBstr.dbInt(ItemInfo.Item("ITM_ID"))
                    LI.ItemWidth(ind + 1) = 15
                    LI.UpdateItem("", -1, False)
                End If

                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ワイドベース")
        Finally
            ' Runs on every exit path, including each Return above and after a caught exception.
            Me.ItemInfo = Nothing
        End Try
    End Function

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        Try
            ' List entries apply only to the string type; other types disable the grid and gray
            ' its cells.
            Me.eltList.Enabled = Me.cmbType.SelectedIndex = cDBstr.FTYPE.TStr
            Me.eltList.CellRange = New GrapeCity.Win.ElTabelle.Range(0, 0, 0, 98, GrapeCity.Win.ElTabelle.RangeStyle.CellRange)
            If Me.cmbType.SelectedIndex = cDBstr.FTYPE.TStr Then
                Me.eltList.CellBackColor = Color.Transparent
            Else
                Me.eltList.CellBackColor = Color.LightGray
            End If

            Me.cmbDec.Visible = Me.cmbType.SelectedIndex = cDBstr.FTYPE.TNun
            Me.lblDec.Visible = Me.cmbType.SelectedIndex = cDBstr.FTYPE.TNun
            Me.chkKanma.Visible = Me.cmbType.SelectedIndex = cDBstr.FTYPE.TNun
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ワイドベース")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim idx As Integer
            Dim msg As String
            Dim tmp As String
            If Trim(txtName.Text) = "" Then
                msg = "項目名称が入力されていません。"
                MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ワイドベース")
                txtName.Focus()
                ' The dialog stays open: DialogResult becomes OK only once the item is filled in below.
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If

            ItemInfo.Item("ITM_NAME") = txtName.Text
            ItemInfo.Item("ITM_TYPE") = cmbType.SelectedIndex
            ' Other types reset OPTION1 to 0 but leave OPTION2 at whatever value it already holds.
            If cmbType.SelectedIndex = cDBstr.FTYPE.TNun Then
                ItemInfo.Item("ITM_OPTION1") = cmbDec.SelectedIndex
            Else
                ItemInfo.Item("ITM_OPTION1") = 0
            End If
            If cmbType.SelectedIndex = cDBstr.FTYPE.TNun Then
                ItemInfo.Item("ITM_OPTION2") = IIf(chkKanma.Checked, "k", "")
            End If

            For idx = 1 To UBound(ItemInfo.pListItem)
                tmp = Me.eltList(0, idx - 1).Text
                ' Non-string types blank every list entry, so switching a field away from the
                ' string type discards its list.
                If cmbType.SelectedIndex <> cDBstr.FTYPE.TStr Then
                    ItemInfo.pListItem(idx) = ""
                Else
                    ItemInfo.pListItem(idx) = Me.eltList(0, idx - 1).Text
                End If
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ワイドベース")
        End Try

    End Sub

End Class
