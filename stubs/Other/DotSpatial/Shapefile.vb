' Replaces DotSpatial.Data (not available here): reads a shapefile's shape type from the .shp header and the columns of its .dbf.
Namespace DotSpatial.Data

    Public Enum FeatureType
        Unspecified
        Point
        Line
        Polygon
        MultiPoint
    End Enum

    Public Class Shapefile
        Implements IDisposable

        Public Property FeatureType As FeatureType = FeatureType.Unspecified
        ''' <summary>The attribute table: the columns of the .dbf (names and types).</summary>
        Public Property DataTable As New DataTable

        ''' <summary>Opens the .shp (header shape type) and the .dbf beside it (field descriptors).</summary>
        Public Shared Function OpenFile(FileName As String) As Shapefile
            Dim Ret As New Shapefile
            Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read), br As New System.IO.BinaryReader(fs)
                fs.Position = 32
                Select Case br.ReadInt32() ' little-endian shape type
                    Case 1, 11, 21 : Ret.FeatureType = FeatureType.Point
                    Case 3, 13, 23 : Ret.FeatureType = FeatureType.Line
                    Case 5, 15, 25 : Ret.FeatureType = FeatureType.Polygon
                    Case 8, 18, 28 : Ret.FeatureType = FeatureType.MultiPoint
                End Select
            End Using
            Dim Dbf As String = System.IO.Path.ChangeExtension(FileName, ".dbf")
            If System.IO.File.Exists(Dbf) Then
                Dim b As Byte() = System.IO.File.ReadAllBytes(Dbf)
                Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("ISO-8859-1")
                ' Field descriptors: 32 bytes each from byte 32 on, ended by 0x0D.
                Dim p As Integer = 32
                While p + 32 <= b.Length AndAlso b(p) <> &HD
                    Dim Name As String = Enc.GetString(b, p, 11).Split(ChrW(0))(0).Trim
                    Dim T As System.Type
                    Select Case ChrW(b(p + 11))
                        Case "N"c : T = If(b(p + 17) = 0, GetType(Long), GetType(Double))
                        Case "F"c : T = GetType(Double)
                        Case "L"c : T = GetType(Boolean)
                        Case "D"c : T = GetType(Date)
                        Case Else : T = GetType(String)
                    End Select
                    Ret.DataTable.Columns.Add(Name, T)
                    p += 32
                End While
            End If
            Return Ret
        End Function

        Public Sub Close()
            DataTable.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace
