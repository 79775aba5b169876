' Replaces System.ServiceProcess (the Windows service control manager; Mono's throws on Linux):
' the services are files in the folder named by the environment variable SCM_DIR
' (file name = service name; lines "DisplayName=..." and "Status=Running|Stopped|...").
Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Private _Name As String

        ''' <summary>Name may be the service name or its display name, as on Windows.</summary>
        Public Sub New(name As String)
            _Name = name
        End Sub

        Private Shared ReadOnly Property Ordner As String
            Get
                Return Environment.GetEnvironmentVariable("SCM_DIR")
            End Get
        End Property

        Private Shared Function Lesen(datei As String) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each zeile As String In IO.File.ReadAllLines(datei)
                Dim i As Integer = zeile.IndexOf("="c)
                If i > 0 Then d(zeile.Substring(0, i).Trim) = zeile.Substring(i + 1).Trim
            Next
            Return d
        End Function

        ''' <summary>The file of this service (found by service or display name); throws if there is none.</summary>
        Private Function Datei() As String
            If Not String.IsNullOrEmpty(Ordner) AndAlso IO.Directory.Exists(Ordner) Then
                For Each f As String In IO.Directory.GetFiles(Ordner)
                    If String.Equals(IO.Path.GetFileName(f), _Name, StringComparison.OrdinalIgnoreCase) Then Return f
                Next
                For Each f As String In IO.Directory.GetFiles(Ordner)
                    Dim dn As String = Nothing
                    If Lesen(f).TryGetValue("DisplayName", dn) AndAlso String.Equals(dn, _Name, StringComparison.OrdinalIgnoreCase) Then Return f
                Next
            End If
            Throw New InvalidOperationException("Service " & _Name & " was not found on computer '.'.")
        End Function

        Public ReadOnly Property ServiceName As String
            Get
                Return IO.Path.GetFileName(Datei())
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Dim dn As String = Nothing
                Dim f As String = Datei()
                If Lesen(f).TryGetValue("DisplayName", dn) Then Return dn
                Return IO.Path.GetFileName(f)
            End Get
        End Property

        ''' <summary>Read from the file on every access, so a change by cmd.exe /C SC shows at once.</summary>
        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Dim s As String = Nothing
                If Not Lesen(Datei()).TryGetValue("Status", s) Then Return ServiceControllerStatus.Stopped
                Return CType([Enum].Parse(GetType(ServiceControllerStatus), s, True), ServiceControllerStatus)
            End Get
        End Property

        Public Shared Function GetServices() As ServiceController()
            If String.IsNullOrEmpty(Ordner) OrElse Not IO.Directory.Exists(Ordner) Then Return New ServiceController() {}
            Return IO.Directory.GetFiles(Ordner).Select(Function(f) New ServiceController(IO.Path.GetFileName(f))).ToArray
        End Function

    End Class

End Namespace
