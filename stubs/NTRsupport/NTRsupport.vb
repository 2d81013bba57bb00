' Stand-in for NTRsupport.exe, the remote-support program that the リモート接続 menu starts; it is not here.
Module NTRsupport

    Sub Main()
        Console.WriteLine("NTRsupport (stand-in) started.")
    End Sub
End Module
