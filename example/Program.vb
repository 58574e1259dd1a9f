' Calls QUADEVEX as a caller program does: the settings come from this program's App.config.
' Run: MONO_IOMAP=all mono bin/Debug/net48/Example.exe GetCaseData.xml
Module Program
    Sub Main(ByVal args() As String)
        Dim objService As New QUADEVEX.DHFSCOM
        Console.WriteLine(objService.PerformServiceCall(IO.File.ReadAllText(args(0)), "Example"))
    End Sub
End Module
