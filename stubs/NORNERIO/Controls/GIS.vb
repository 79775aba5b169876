' Replaces the vendor's own NORNERIO GIS helpers (not available here): known EPSG systems, .prj reading, EPSG combo.
Namespace NORNERIO.Standard.GIS

    Public Class clsCoordinateSystems

        ''' <summary>Known reference systems; the values are the EPSG codes.</summary>
        Public Enum eKnownEPSGSystems
            WorldGCS2000 = 4326
            WebMercator = 3857
            ETRS89_UTM32N = 25832
            ETRS89_UTM33N = 25833
            DHDN_GK2 = 31466
            DHDN_GK3 = 31467
            DHDN_GK4 = 31468
            DHDN_GK5 = 31469
            Pulkovo42_83_GK3 = 2397
            Pulkovo42_83_GK4 = 2398
        End Enum

        ''' <summary>Per EPSG code: the display (EPSG/OGC) name, then the ESRI .prj name.</summary>
        Friend Shared ReadOnly Names As New Dictionary(Of Integer, String()) From {
            {4326, {"WGS 84", "GCS_WGS_1984"}},
            {3857, {"WGS 84 / Pseudo-Mercator", "WGS_1984_Web_Mercator_Auxiliary_Sphere"}},
            {25832, {"ETRS89 / UTM zone 32N", "ETRS_1989_UTM_Zone_32N"}},
            {25833, {"ETRS89 / UTM zone 33N", "ETRS_1989_UTM_Zone_33N"}},
            {31466, {"DHDN / 3-degree Gauss-Kruger zone 2", "DHDN_3_Degree_Gauss_Zone_2"}},
            {31467, {"DHDN / 3-degree Gauss-Kruger zone 3", "DHDN_3_Degree_Gauss_Zone_3"}},
            {31468, {"DHDN / 3-degree Gauss-Kruger zone 4", "DHDN_3_Degree_Gauss_Zone_4"}},
            {31469, {"DHDN / 3-degree Gauss-Kruger zone 5", "DHDN_3_Degree_Gauss_Zone_5"}},
            {2397, {"Pulkovo 1942(83) / 3-degree Gauss-Kruger zone 3", "Pulkovo_1942_Adj_1983_3_Degree_GK_Zone_3"}},
            {2398, {"Pulkovo 1942(83) / 3-degree Gauss-Kruger zone 4", "Pulkovo_1942_Adj_1983_3_Degree_GK_Zone_4"}}}
    End Class

    ''' <summary>A coordinate system read from a projection (.prj) file.</summary>
    Public Class clsCoordinateSystem

        ''' <summary>EPSG code of the system; 0 when unknown.</summary>
        Public Property EPSG As Integer

        ''' <summary>Reads the .prj (WKT) beside the given shapefile and sets EPSG: from AUTHORITY["EPSG",n] or from the PROJCS/GEOGCS name; 0 if not a known system.</summary>
        Public Sub FromESRIPRJFile(FileName As String)
            EPSG = 0
            Dim Prj As String = System.IO.Path.ChangeExtension(FileName, ".prj")
            If Not System.IO.File.Exists(Prj) Then Return
            Dim Wkt As String = System.IO.File.ReadAllText(Prj)
            Dim Auth As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(Wkt, "AUTHORITY\[\s*""EPSG""\s*,\s*""?(\d+)""?\s*\]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' The last AUTHORITY belongs to the outermost system (PROJCS rather than its GEOGCS).
            If Auth.Count > 0 AndAlso clsCoordinateSystems.Names.ContainsKey(CInt(Auth(Auth.Count - 1).Groups(1).Value)) Then
                EPSG = CInt(Auth(Auth.Count - 1).Groups(1).Value)
                Return
            End If
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Wkt, "^\s*(PROJCS|GEOGCS)\[\s*""([^""]*)""", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not m.Success Then Return
            Dim Name As String = Normalize(m.Groups(2).Value)
            For Each kv As KeyValuePair(Of Integer, String()) In clsCoordinateSystems.Names
                If kv.Value.Any(Function(n) Normalize(n) = Name) Then EPSG = kv.Key : Return
            Next
        End Sub

        Private Shared Function Normalize(Name As String) As String
            Return New String(Name.ToLowerInvariant.Where(Function(c) Char.IsLetterOrDigit(c)).ToArray)
        End Function
    End Class

    Public Class clsRefSystemCoords
        ''' <summary>What to do with a record that has no accuracy.</summary>
        Public Enum eGenauigkeitModus
            KeineKoordinaten = 1
            LetzteGueltigeKoordinate = 2
            AlleKoordinaten = 3
        End Enum
    End Class
End Namespace

Namespace NORNERIO.Standard.GIS.Controls.DevEx

    ''' <summary>Drop-down of the known EPSG systems; EPSG is the chosen code.</summary>
    Public Class Combo_EPSG
        Inherits NORNERIO.Standard.Controls.DevEx.EingabeComboListBox

        Private _Allowed As String = ""
        Private _NotAllowed As String = ""

        Public Sub New()
            FillList()
        End Sub

        ''' <summary>Codes to offer, separated by ; or , ("" = all known).</summary>
        Public Property AllowedSystems As String
            Get
                Return _Allowed
            End Get
            Set(value As String)
                _Allowed = If(value, "")
                FillList()
            End Set
        End Property

        ''' <summary>Codes to leave out, separated by ; or ,.</summary>
        Public Property NotAllowedSystems As String
            Get
                Return _NotAllowed
            End Get
            Set(value As String)
                _NotAllowed = If(value, "")
                FillList()
            End Set
        End Property

        Private Sub FillList()
            Dim Keep As Object = Value
            Dim Allowed As String() = _Allowed.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim).ToArray
            Dim NotAllowed As String() = _NotAllowed.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim).ToArray
            Clear()
            For Each kv As KeyValuePair(Of Integer, String()) In NORNERIO.Standard.GIS.clsCoordinateSystems.Names
                If Allowed.Length > 0 AndAlso Not Allowed.Contains(CStr(kv.Key)) Then Continue For
                If NotAllowed.Contains(CStr(kv.Key)) Then Continue For
                AddItem(kv.Key, kv.Value(0) & " (EPSG:" & kv.Key & ")")
            Next
            Value = Keep
        End Sub

        Public Property EPSG As NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems
            Get
                Return CType(If(IsNumeric(Value), CInt(Value), 0), NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
            End Get
            Set(value As NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
                Me.Value = CInt(value)
            End Set
        End Property
    End Class
End Namespace
