' Stands in for Windows Script Host's WScript.Network (COM), created from its ProgID by
' modComFunc.SetDefaultPrinter. The default printer here is the CUPS one, which lpoptions sets.
Imports System.Runtime.InteropServices

Namespace ComStubs

    <ProgId("WScript.Network")>
    Public Class WScriptNetwork
        Public Sub SetDefaultPrinter(ByVal Printer As String)
            Process.Start("lpoptions", "-d """ & Printer & """").WaitForExit()
        End Sub
    End Class

End Namespace
