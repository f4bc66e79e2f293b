' Stand-in for the installed program Sharez.exe, and for the update.exe that the server hands out:
' it notes in started.txt, in the current folder, that it was started and under which name.
Module Sharez

    Sub Main()
        IO.File.AppendAllText("started.txt", IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location) + vbLf)
    End Sub

End Module
