' Replaces the vendor's own NORNERIO libraries (not available here): the attribute fields of the MultiBaseCS data transfers.
Imports System.ComponentModel

Namespace NORNERIO.MultiBaseCS.BaseClasses

    Public Class clsEnums

        ''' <summary>Attribute fields of a MultiBaseCS observation for the data transfer: the columns of tblDaten and of the tables it refers to (Jahr from Datum).</summary>
        Public Enum eDataTransferField
            <Description("Beobachtungs-ID")> ID_Daten = 1
            <Description("Beobachtungs-GUID")> GUID_Daten = 2
            <Description("Art (wissenschaftlich)")> Art_Wissenschaftlich = 3
            <Description("Art (deutsch)")> Art_Deutsch = 4
            <Description("Datum")> Datum = 5
            <Description("Jahr")> Jahr = 6
            <Description("Anzahl")> Anzahl = 7
            <Description("Einheit")> Einheit = 8
            <Description("Geschlecht")> Geschlecht = 9
            <Description("Alter")> Alter = 10
            <Description("Verhalten")> Verhalten = 11
            <Description("Status")> Status = 12
            <Description("Beobachter")> Beobachter = 13
            <Description("Herkunft")> Herkunft = 14
            <Description("Ort")> Ort = 15
            <Description("Bemerkung")> Bemerkung = 16
            <Description("Genauigkeit (m)")> Genauigkeit = 17
            <Description("Rechtswert")> Rechtswert = 18
            <Description("Hochwert")> Hochwert = 19
            <Description("Erstellt am")> Erstellt = 20
            <Description("Geändert am")> Geaendert = 21
        End Enum

        ''' <summary>Attribute fields of a MultiBaseCS place for the transposed transfer: the columns of tblGeometrie (Name as Bezeichnung), counts and years from tblDaten.</summary>
        Public Enum eDataTransferFieldTransponiert
            <Description("Orts-ID")> ID_Geometrie = 1
            <Description("Orts-GUID")> GUID_Geometrie = 2
            <Description("Ortsbezeichnung")> Bezeichnung = 3
            <Description("Gebiet")> Gebiet = 4
            <Description("Gemeinde")> Gemeinde = 5
            <Description("Landkreis")> Landkreis = 6
            <Description("Bundesland")> Bundesland = 7
            <Description("TK25-Blatt")> TK25 = 8
            <Description("Fläche (ha)")> Flaeche = 9
            <Description("Höhe (m)")> Hoehe = 10
            <Description("Bemerkung")> Bemerkung = 11
            <Description("Anzahl Arten")> Anzahl_Arten = 12
            <Description("Anzahl Beobachtungen")> Anzahl_Beobachtungen = 13
            <Description("Erstes Beobachtungsjahr")> Erstes_Jahr = 14
            <Description("Letztes Beobachtungsjahr")> Letztes_Jahr = 15
        End Enum

        ''' <summary>The German caption of an enum value (its Description attribute), otherwise its name.</summary>
        Public Shared Function GetEnumDescription(ByVal Value As [Enum]) As String
            Dim oField As Reflection.FieldInfo = Value.GetType.GetField(Value.ToString)
            Dim oAttribute As DescriptionAttribute = If(oField Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(oField, GetType(DescriptionAttribute)), DescriptionAttribute))
            Return If(oAttribute Is Nothing, Value.ToString, oAttribute.Description)
        End Function
    End Class

    ''' <summary>Data transfer of observations into an outside table.</summary>
    Public Class clsDatenTransfer
        Public Structure udtFieldData
            ''' <summary>Default column name in the target table.</summary>
            Public FieldName As String
        End Structure

        Public Function GetFieldData(ByVal Field As clsEnums.eDataTransferField) As udtFieldData
            Return New udtFieldData With {.FieldName = Field.ToString.ToUpper}
        End Function
    End Class

    ''' <summary>Data transfer of places with their observations transposed into columns.</summary>
    Public Class clsTransponierteOrte
        Private ReadOnly _Application As clsApplication

        Public Sub New(ByVal Application As clsApplication)
            _Application = Application
        End Sub

        ''' <summary>Default column name of the field in the target table, upper case when asked.</summary>
        Public Function GetInitFieldName(ByVal Field As clsEnums.eDataTransferFieldTransponiert, ByVal UpperCase As Boolean) As String
            Return If(UpperCase, Field.ToString.ToUpper, Field.ToString)
        End Function
    End Class

End Namespace
