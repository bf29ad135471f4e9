' STAND-IN: replaces the Windows Script Host's COM object "WScript.Shell", which this machine does
' not have. CreateObject("WScript.Shell") finds this class by its ProgId; Save writes the shortcut's
' properties to its path as text lines instead of a binary .lnk file.
Imports System.Runtime.InteropServices

Namespace WScript

    <ProgId("WScript.Shell")> _
    Public Class Shell
        Public Function CreateShortcut(ByVal sPath As String) As Object
            Return New Shortcut(sPath)
        End Function
    End Class

    Public Class Shortcut
        Private ReadOnly _Path As String
        Public TargetPath As String
        Public Arguments As String
        Public WorkingDirectory As String
        Public IconLocation As String
        Public Description As String

        Public Sub New(ByVal sPath As String)
            _Path = sPath
        End Sub

        Public Sub Save()
            IO.File.WriteAllLines(_Path, New String() {"TargetPath=" & TargetPath, "Arguments=" & Arguments, _
                "WorkingDirectory=" & WorkingDirectory, "IconLocation=" & IconLocation, "Description=" & Description})
        End Sub
    End Class

End Namespace
