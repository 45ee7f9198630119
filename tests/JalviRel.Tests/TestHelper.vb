' Helpers for the tests: a copy of the template data file, the main window as the program starts it,
' and a timer that answers the modal dialogs the program opens.
Imports System.Reflection
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestHelper

    Friend Function CopyNew() As String
        Dim sPath As String = Path.Combine(Path.GetTempPath(), System.Guid.NewGuid().ToString("N") & ".wdb")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "New"), sPath)
        Return sPath
    End Function

    ' A shown main window with no last file to open; with sPath, that data file opened as OpenJalviRel does it.
    Friend Function StartMain(Optional ByVal sPath As String = "") As frmMain
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REGPATH).SetValue(REG_IBSFILE, "")
        Dim frm As New frmMain
        frm.Show()
        If sPath <> "" Then Answering(Sub() CallPrivate(frm, "OpenJalviRel", sPath))
        Return frm
    End Function

    Friend Function CallPrivate(ByVal obj As Object, ByVal sName As String, ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(obj, args)
    End Function

    ' Runs act. Each modal dialog it opens goes to answer first; a message box that answer leaves is
    ' recorded and closed with OK, any other dialog with Cancel. Returns the texts of the message boxes.
    Friend Function Answering(ByVal act As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim msgs As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If Not f.Modal OrElse f.DialogResult <> DialogResult.None Then Continue For
                                   If answer IsNot Nothing AndAlso answer(f) Then Continue For
                                   Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   If fi IsNot Nothing Then
                                       msgs.Add(fi.GetValue(f))
                                       f.DialogResult = DialogResult.OK
                                   Else
                                       msgs.Add("<" & f.Name & ">")
                                       f.DialogResult = DialogResult.Cancel
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return msgs
    End Function

    Friend Function IsMessage(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function
End Module
