' frmMain's File menu: a new data file, a file that is not a data file, the login password, compaction.
Imports System.Windows.Forms

Public Class FileMenuTests

    <Fact>
    Public Sub NewFile_ReachesCurrentVersionWithAdminUser()
        ' A fresh data file opened at start comes out at 02.03, so a new file is upgraded as it
        ' opens.
        Dim frm As frmMain = StartMain(CopyNew())
        Assert.True(gDB.IsCon)
        Dim cnf As New cDbDataCom("SYS_Configuration", "CNF_ID")
        cnf.ReadData(gDB.DB, "DBVERSION")
        Assert.Equal("02.03", cnf("CNF_Value"))
        Assert.Equal(0, gUID)
        Assert.Equal(0, cDBstr.dbInt(gUser("U_KIND")))
        Assert.True(frm.tsMain.Visible)
        ' The main list shows at least two columns.
        Assert.True(frm.tgMain.DispItemCount >= 2)
        ' MMClose drops the connection but leaves the form open, so the form is still closed at
        ' the end.
        frm.MMClose.PerformClick()
        Assert.False(gDB.IsCon)
        frm.Close()
    End Sub

    <Fact>
    Public Sub NotADataFile_IsRefusedWithTheMessage()
        ' A GUID name keeps the file apart from every other test's files.
        Dim sPath As String = Path.Combine(Path.GetTempPath(), System.Guid.NewGuid().ToString("N") & ".wdb")
        File.WriteAllText(sPath, "not a data file")
        Dim frm As frmMain = StartMain()
        ' The private OpenJalviRel is called directly, and the texts of the messages it shows are
        ' collected.
        Dim msgs As List(Of String) = Answering(Sub() CallPrivate(frm, "OpenJalviRel", sPath))
        Assert.False(gDB.IsCon)
        ' Single fails unless exactly one message came; StartsWith lets more text follow the fixed
        ' wording.
        Assert.StartsWith("データファイルのオープンに失敗しました。", msgs.Single())
        frm.Close()
    End Sub

    <Fact>
    Public Sub PasswordSetWithChPass_AfterARefusedConfirmation_IsThenRequiredByLogin()
        Dim sPath As String = CopyNew()
        Dim frm As frmMain = StartMain(sPath)
        ' The dialog stays open after the refused confirmation, so the second answer fills in only
        ' the confirmation and the password typed first is the one saved.
        Dim typed As New Queue(Of String)({"pw2", "pw1"})
        Dim msgs As List(Of String) = Answering(Sub() frm.MMChangePassWD.PerformClick(),
                                                Function(f)
                                                    ' Forms other than frmChPass are left to the default
                                                    ' handling, and so is every form once both
                                                    ' confirmations have been used.
                                                    If TypeOf f IsNot frmChPass Or typed.Count = 0 Then Return False
                                                    ' While a message is open over the dialog, nothing
                                                    ' is typed, so that message is answered first.
                                                    If Application.OpenForms.Cast(Of Form)().Any(AddressOf IsMessage) Then Return True
                                                    Dim fc As frmChPass = f
                                                    If typed.Count = 2 Then fc.txtPassWD.Text = "pw1"
                                                    fc.txtPassWD2.Text = typed.Dequeue()
                                                    ' The click is posted rather than made here, so the
                                                    ' message it may open comes after the handler has
                                                    ' returned.
                                                    fc.BeginInvoke(New Action(AddressOf fc.btnChPass.PerformClick))
                                                    Return True
                                                End Function)
        ' The refusal comes first and the success second, in the order shown.
        Assert.Equal({"新規パスワードと確認用のパスワードの文字が一致しません。", "新しいパスワードに更新されました。"}, msgs)
        frm.MMClose.PerformClick()

        ' Reopening the file asks for the password: "bad" is refused with one message, then "pw1"
        ' is let in.
        typed = New Queue(Of String)({"bad", "pw1"})
        msgs = Answering(Sub() CallPrivate(frm, "OpenJalviRel", sPath),
                         Function(f)
                             If TypeOf f IsNot frmLogin Or typed.Count = 0 Then Return False
                             Dim fl As frmLogin = f
                             fl.txtPassWD.Text = typed.Dequeue()
                             fl.BeginInvoke(New Action(AddressOf fl.btnOK.PerformClick))
                             Return True
                         End Function)
        Assert.Equal("パスワードが違います。", msgs.Single())
        ' The file is open after the second try, so the password saved earlier is the one
        ' accepted.
        Assert.True(gDB.IsCon)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Compaction_KeepsTheRecords()
        Dim sPath As String = CopyNew()
        Dim frm As frmMain = StartMain(sPath)
        ' The rows go straight into the table, around the forms.
        Dim cmd = gDB.DB.CreateCommand()
        For Each sName As String In {"山田", "鈴木"}
            cmd.CommandText = "INSERT INTO T_MainInfo (M_NAME) VALUES ('" & sName & "')"
            cmd.ExecuteNonQuery()
        Next
        ' MMRepair compacts the file and shows one message.
        Dim msgs As List(Of String) = Answering(Sub() frm.MMRepair.PerformClick())
        Assert.Equal("データファイルを最適化しました。", msgs.Single())
        ' The connection is open again afterwards; both rows are kept, and the list shows them.
        Assert.True(gDB.IsCon)
        Assert.Equal(2L, gDB.GetRecCount("SELECT * FROM T_MainInfo"))
        Assert.Equal(2, frm.tgMain.MaxRow)
        frm.Close()
    End Sub
End Class
