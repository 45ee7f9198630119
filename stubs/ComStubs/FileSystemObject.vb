' Stands in for the Windows Script Runtime's Scripting.FileSystemObject (COM), created with
' CreateObject by modComFunc.ParentFold.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace ComStubs

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Directory.Exists(FolderSpec)
        End Function

        Public Function GetParentFolderName(ByVal PathSpec As String) As String
            Return Path.GetDirectoryName(PathSpec.TrimEnd(Path.DirectorySeparatorChar))
        End Function
    End Class

End Namespace
