' STAND-IN: replaces the Windows shell's COM library Shell32, which this machine does not have.
' Explore prints the folder it is asked to show instead of opening an Explorer window.
Namespace Shell32

    Public Interface Shell
        Sub Explore(ByVal vDir As Object)
    End Interface

    Public Class ShellClass
        Implements Shell

        Public Sub Explore(ByVal vDir As Object) Implements Shell.Explore
            If Not IO.Directory.Exists(CStr(vDir)) Then Throw New IO.DirectoryNotFoundException(CStr(vDir))
            Console.WriteLine("Explore " & CStr(vDir))
        End Sub
    End Class

End Namespace
