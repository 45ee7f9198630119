' The start: settings read and written through the registry, the last data file reopened, and the login check.
Imports System.Windows.Forms

Public Class StartTests

    <Fact>
    Public Sub Settings_DefaultWhenNothingStored_RoundTripAndLastFileReopens()
        ' DeleteSubKeyTree with False throws nothing when the key is absent, so frmMain starts
        ' with no stored settings and no last file, which the default checks below rely on.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(REGPATH, False)
        Dim frm As New frmMain
        frm.Show()
        Assert.Equal(12.0F, gV_LIST_FS)
        Assert.Equal(30, gV_LIST_RH)
        Assert.Equal(1000, gV_MAXROW)
        Assert.False(gDB.IsCon)

        Dim sPath As String = CopyNew()
        ' Answering closes any modal dialog that opening raises, so the test cannot block on one.
        Answering(Sub() CallPrivate(frm, "OpenJalviRel", sPath))
        gV_MAXROW = 500
        gV_LIST_FS = 14
        frm.Close()
        Assert.False(gDB.IsCon)
        ' Zeroing the global proves that the 500 read later comes from what Close stored, not from
        ' the leftover value.
        gV_MAXROW = 0

        frm = New frmMain
        frm.Show()
        Assert.Equal(500, gV_MAXROW)
        Assert.Equal(14.0F, gV_LIST_FS)
        Assert.True(gDB.IsCon)
        Assert.Equal(sPath, gDBName)
        frm.Close()
        ' Removes the stored settings so later tests start from defaults.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(REGPATH, False)
    End Sub

    <Fact>
    Public Sub Login_EmptyPasswordAsksNothing_WrongIsRefused_RightIsAccepted()
        Dim con As New clsAccessCon
        Assert.True(con.DBCONN(CopyNew(), ""))
        Assert.True(UpdateDB(con.DB))
        Dim asked As Integer = 0
        Dim login As Func(Of Boolean) = Function() New frmLogin().ShowLogin(con.DB)
        ' The answer handles only frmLogin: it counts the prompt and enters the text. Empty text
        ' presses Cancel and any other text presses OK. Returning True keeps Answering from
        ' cancelling the dialog itself.
        Dim typing As Func(Of String, Func(Of Form, Boolean)) =
            Function(sPass) Function(f)
                                If TypeOf f IsNot frmLogin Then Return False
                                asked += 1
                                Dim fl As frmLogin = f
                                fl.txtPassWD.Text = sPass
                                If sPass = "" Then fl.btnCancel.PerformClick() Else fl.btnOK.PerformClick()
                                Return True
                            End Function
        Dim ok As Boolean
        Answering(Sub() ok = login(), typing("x"))
        Assert.True(ok)
        ' With no password stored, login succeeds without ever showing frmLogin.
        Assert.Equal(0, asked)

        Dim cnf As New cDbDataCom("SYS_Configuration", "CNF_ID")
        cnf.ReadData(con.DB, "PASSWORD")
        cnf("CNF_Value") = "secret"
        Assert.True(cnf.UpdateData(con.DB, "PASSWORD"))

        Assert.False(frmLogin.CheckPass(con.DB, "wrong"))
        Answering(Sub() ok = login(), typing("secret"))
        Assert.True(ok)
        ' Empty text presses Cancel, so login is refused.
        Answering(Sub() ok = login(), typing(""))
        Assert.False(ok)
        con.DBCLOSE()
    End Sub
End Class
