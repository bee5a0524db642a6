' Stand-in for the web browser. The program opens the vendor's pages with Process.Start(url); these
' machines have no browser (and Mono's Process.Start of an address throws), so this class in the
' program's root namespace takes that call and writes the address it would open to standard output.
Public Class Process

    Public Shared Sub Start(ByVal url As String)
        Console.WriteLine("Opening " & url)
    End Sub

End Class
