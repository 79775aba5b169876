' Replaces System.TimeOnly (a .NET 6 type that net48 lacks): a time of day, only the members the program calls.
Namespace System

    Public Structure TimeOnly

        Private ReadOnly _Zeit As TimeSpan

        Public Sub New(hour As Integer, minute As Integer, second As Integer, millisecond As Integer, microsecond As Integer)
            _Zeit = New TimeSpan(0, hour, minute, second, millisecond) + TimeSpan.FromTicks(microsecond * 10L)
        End Sub

        ''' <summary>Reads a time of day such as "06:00" (current culture, as DateTime.Parse).</summary>
        Public Shared Function Parse(s As String) As TimeOnly
            Dim z As TimeSpan = DateTime.Parse(s, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.NoCurrentDateDefault).TimeOfDay
            Return New TimeOnly(z.Hours, z.Minutes, z.Seconds, z.Milliseconds, 0)
        End Function

        ''' <summary>Short time format of the current culture (seconds dropped), like .NET's TimeOnly.</summary>
        Public Overrides Function ToString() As String
            Return DateTime.MinValue.Add(_Zeit).ToString("t")
        End Function

    End Structure

End Namespace
