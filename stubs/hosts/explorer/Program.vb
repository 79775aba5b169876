' Replaces Windows Explorer (explorer.exe, not available here): "explorer.exe FOLDER" prints the folder's files.
Module Program

    Function Main(args As String()) As Integer
        Dim ordner As String = String.Join(" ", args).Trim(""""c)
        If Not IO.Directory.Exists(ordner) Then
            Console.Error.WriteLine("Der Ordner """ & ordner & """ wurde nicht gefunden.")
            Return 1
        End If
        Console.WriteLine("Ordner: " & ordner)
        For Each f As String In IO.Directory.GetFiles(ordner).OrderBy(Function(x) x)
            Console.WriteLine(IO.Path.GetFileName(f))
        Next
        Return 0
    End Function

End Module
