' Stand-in for Windows Explorer, the host program that the folder tab's Open button asks to show a
' folder; Explorer is not on this machine. It writes the command line it was given and exits.
Module Explorer
    Sub Main()
        System.Console.WriteLine("explorer.exe " & Microsoft.VisualBasic.Command())
    End Sub
End Module
