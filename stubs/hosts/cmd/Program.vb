' Replaces the Windows command processor cmd.exe (not available here) for the one command the program runs:
' "cmd.exe /C SC start|stop NAME" sets that service's status in the stand-in service manager folder (env SCM_DIR).
Module Program

    Function Main(args As String()) As Integer
        ' Windows cmd.exe takes everything after /C as one command line.
        If args.Length < 2 OrElse Not args(0).Equals("/C", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("Aufruf: cmd.exe /C SC start|stop DIENSTNAME")
            Return 1
        End If
        Dim befehl As String() = args.Skip(1).ToArray
        If Not befehl(0).Equals("SC", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("""" & befehl(0) & """ ist nicht als interner oder externer Befehl, betriebsfähiges Programm oder Batch-Datei erkennbar.")
            Return 1
        End If
        Return SC(befehl.Skip(1).ToArray)
    End Function

    ''' <summary>SC start|stop NAME on the folder SCM_DIR (one file per service, line "Status=...").</summary>
    Function SC(args As String()) As Integer
        Dim neu As String
        If args.Length = 2 AndAlso args(0).Equals("start", StringComparison.OrdinalIgnoreCase) Then
            neu = "Running"
        ElseIf args.Length = 2 AndAlso args(0).Equals("stop", StringComparison.OrdinalIgnoreCase) Then
            neu = "Stopped"
        Else
            Console.Error.WriteLine("[SC] Aufruf: SC start|stop DIENSTNAME")
            Return 1
        End If

        Dim ordner As String = Environment.GetEnvironmentVariable("SCM_DIR")
        Dim datei As String = Nothing
        If Not String.IsNullOrEmpty(ordner) AndAlso IO.Directory.Exists(ordner) Then
            datei = IO.Directory.GetFiles(ordner).FirstOrDefault(Function(f) IO.Path.GetFileName(f).Equals(args(1), StringComparison.OrdinalIgnoreCase))
        End If
        If datei Is Nothing Then
            Console.Error.WriteLine("[SC] OpenService FEHLER 1060:" & vbNewLine & "Der angegebene Dienst ist kein installierter Dienst.")
            Return 1060
        End If

        Dim zeilen As List(Of String) = IO.File.ReadAllLines(datei).Where(Function(z) Not z.StartsWith("Status=", StringComparison.OrdinalIgnoreCase)).ToList
        zeilen.Add("Status=" & neu)
        IO.File.WriteAllLines(datei, zeilen)
        Console.WriteLine("SERVICE_NAME: " & IO.Path.GetFileName(datei) & vbNewLine & "        STATE              : " & If(neu = "Running", "4  RUNNING", "1  STOPPED"))
        Return 0
    End Function

End Module
