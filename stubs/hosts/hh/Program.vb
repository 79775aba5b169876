' Replaces the Windows help viewer hh.exe (not available here): prints the help file and topic it was asked to open.
Module Program

    Function Main(args As String()) As Integer
        Console.WriteLine("Hilfe: " & String.Join(" ", args))
        Return 0
    End Function

End Module
