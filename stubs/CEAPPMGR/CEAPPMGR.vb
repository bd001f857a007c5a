' Stand-in for ActiveSync's application manager, which queues packages for a connected handheld.
' No handheld is reached: it prints the path of each .ini package it is handed, one a line.
Module CEAPPMGR

    Sub Main(ByVal args() As String)
        For Each package As String In args
            Console.WriteLine(package)
        Next
    End Sub

End Module
