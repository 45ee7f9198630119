' The data layer through the program's own code, on a copy of Old.wdb, a data file at DBVERSION 01.00.
Public Class DataLayerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own copy of the file,
    ''' which Dispose closes and deletes.
    ''' </summary>
    Private ReadOnly pPath As String = Path.GetTempFileName()
    Private ReadOnly pDB As New clsAccessCon

    Public Sub New()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Old.wdb"), pPath, True)
        ' An assert in the constructor makes every test in the class fail at once if the copy
        ' cannot be opened.
        Assert.True(pDB.DBCONN(pPath, ""))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pDB.DBCLOSE()
        File.Delete(pPath)
    End Sub

    ''' <summary>
    ''' The version is the CNF_Value of the SYS_Configuration row whose key is DBVERSION.
    ''' </summary>
    Private Function DBVersion() As String
        Dim cnf As New cDbDataCom("SYS_Configuration", "CNF_ID")
        cnf.ReadData(pDB.DB, "DBVERSION")
        Return cnf("CNF_Value")
    End Function

    <Fact>
    Public Sub UpdateDB_BringsAnOldFileToCurrentVersion()
        Assert.True(UpdateDB(pDB.DB))
        Assert.Equal("02.03", DBVersion())
        ' Naming U_OPTION1 and U_OPTION2 makes the count check that those columns exist too; a
        ' failing query counts -1, as the rollback test shows.
        Assert.Equal(1L, pDB.GetRecCount("SELECT U_ID, U_OPTION1, U_OPTION2 FROM T_USER"))
        For Each sTable As String In {"T_MainInfo", "T_MainRelationInfo", "T_RefFile", "SYS_SaveName", "SYS_SaveSchItem", "SYS_SaveDispItem", "SYS_OutputExcel", "SYS_EditInfo", "V_MainRelationInfo", "V_MainFileInfo"}
            ' A count of 0, not -1, shows that each table and view the upgrade makes exists and is
            ' empty.
            Assert.Equal(0L, pDB.GetRecCount("SELECT * FROM " & sTable))
        Next
    End Sub

    <Fact>
    Public Sub CDbDataCom_WritesReadsUpdatesAndDeletesUser()
        Assert.True(UpdateDB(pDB.DB))
        Dim u As New cDbDataCom("T_USER", "U_ID")
        u.NewData(pDB.DB)
        u("U_ID") = 5
        u("U_Name") = "山田"
        u("U_KIND") = 1
        Assert.True(u.UpdateData(pDB.DB, "5"), u.ERRSTR)

        ' A second object reads the row back, so the check goes through the file and not through
        ' what u still holds.
        Dim r As New cDbDataCom("T_USER", "U_ID")
        Assert.True(r.ReadData(pDB.DB, "5"))
        Assert.Equal("山田", r("U_Name"))
        r("U_Name") = "田中"
        Assert.True(r.UpdateData(pDB.DB, "5"), r.ERRSTR)
        ' Rereading u shows the update made through r.
        Assert.True(u.ReadData(pDB.DB, "5"))
        Assert.Equal("田中", u("U_Name"))

        Assert.True(u.DeleteData(pDB.DB, "5"))
        ' ReadData gives False once the key has no row.
        Assert.False(u.ReadData(pDB.DB, "5"))
    End Sub

    <Fact>
    Public Sub FailingStatementRollsBackTransaction()
        ' The 02.02 step fails at CREATE TABLE SYS_EditInfo, after it made T_USER.
        Dim cmd = pDB.DB.CreateCommand()
        cmd.CommandText = "CREATE TABLE SYS_EditInfo (ED_ID int)"
        cmd.ExecuteNonQuery()

        ' UpdateDB gives False, and the version stays 01.00.
        Assert.False(UpdateDB(pDB.DB))
        Assert.Equal("01.00", DBVersion())
        ' -1 means the query failed: T_USER and SYS_SaveName, which the upgrade makes before the
        ' failing step, are gone, so the whole run was undone.
        Assert.Equal(-1L, pDB.GetRecCount("SELECT * FROM T_USER"))
        Assert.Equal(-1L, pDB.GetRecCount("SELECT * FROM SYS_SaveName"))
    End Sub

End Class
