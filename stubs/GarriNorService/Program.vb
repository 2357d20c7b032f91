' Starts the stand-in for the GarriNor service on http://localhost:14220/ and keeps it serving.
Module Program
    Sub Main()
        Dim Service As New ReaderService()

        Service.Start()
        Console.WriteLine("GarriNor service stand-in listening on " & ReaderService.SERVICE_PREFIX)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
