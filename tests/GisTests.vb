Imports MBCS_Service_Config

Public Class GisTests
    ''' <summary>
    ''' Section numbers of the geofeatures, regions and transposed transfer pages, as passed to
    ''' Section.
    ''' </summary>
    Const Geofeatures As Integer = 3, Regionen As Integer = 4, Transponiert As Integer = 6
    ''' <summary>
    ''' A well-known-text projection for ETRS89 / UTM zone 32N whose authority is EPSG 25832.
    ''' </summary>
    Private Const Utm32 As String = "PROJCS[""ETRS89 / UTM zone 32N"",GEOGCS[""ETRS89"",AUTHORITY[""EPSG"",""4258""]],AUTHORITY[""EPSG"",""25832""]]"

    ''' <summary>A shapefile made here: .shp header (100 bytes, shape type at byte 32), a .dbf with the columns, optionally a .prj.</summary>
    Private Function MakeShape(sName As String, nType As Integer, sPrj As String, ParamArray sColumns As String()) As String
        ' Each call gets its own folder named by a new GUID, so files with equal names never
        ' collide.
        Dim sFolder = Path.Combine(Path.GetTempPath(), "mbcs-shape-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        Dim sShp = Path.Combine(sFolder, sName & ".shp")
        Dim b(99) As Byte
        ' The header is 100 zero bytes with only the shape type written at byte 32. The tests pass
        ' 5 for a polygon file and 1 for a point file.
        BitConverter.GetBytes(nType).CopyTo(b, 32)
        File.WriteAllBytes(sShp, b)
        ' The .dbf starts with a 32-byte header in which only the first byte, 3, is set.
        Dim d As New List(Of Byte)(New Byte(31) {})
        d(0) = 3
        For Each c In sColumns
            Dim f(31) As Byte
            Text.Encoding.ASCII.GetBytes(c).CopyTo(f, 0)
            ' Each field descriptor is 32 bytes: the ASCII name from byte 0, the type "C" at byte
            ' 11 and length 20 at byte 16. A name must therefore end before byte 11, where the
            ' type is written.
            f(11) = AscW("C"c) : f(16) = 20
            d.AddRange(f)
        Next
        ' 0x0D ends the field descriptors, and no records follow.
        d.Add(&HD)
        File.WriteAllBytes(Path.ChangeExtension(sShp, ".dbf"), d.ToArray())
        ' Passing Nothing leaves out the .prj, which the refusal test uses.
        If sPrj IsNot Nothing Then File.WriteAllText(Path.ChangeExtension(sShp, ".prj"), sPrj)
        Return sShp
    End Function

    ''' <summary>Types the path into the file field and leaves it (validation); returns the messages.</summary>
    Private Function ChooseShape(oForm As frmMain, sFile As String) As List(Of String)
        Dim r = oForm.Service_DatenRegionen
        Dim t = AllControls(r.txtDatenRegionenShapeFile).OfType(Of TextBox).First()
        Return WithDialogs(Sub()
                               ' Setting Modified and then calling ValidateChildren makes the
                               ' field validate as if the path had been typed and the field left.
                               t.Text = sFile : t.Modified = True
                               r.ValidateChildren()
                           End Sub, Answer(DialogResult.OK))
    End Function

    <Fact>
    Public Sub RegionenTakesPolygonShapefileAndOffersItsColumns()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Regionen)
            Dim sShp = MakeShape("Gemeinden", 5, Utm32, "NAME", "KREIS")
            Assert.Empty(ChooseShape(oForm, sShp))
            ' The offered columns are the .dbf field names in the order they were written.
            Assert.Equal({"NAME", "KREIS"}, ComboTexts(oForm.Service_DatenRegionen.txtDatenRegionenShapeField))
            oForm.Service_DatenRegionen.txtDatenRegionenShapeField.Value = "KREIS"
            Save(oForm)
            ' Reopening after Save checks that both the path and the column were stored.
            oForm = Reopen(oForm)
            Section(oForm, Regionen)
            Assert.Equal(sShp, oForm.Service_DatenRegionen.txtDatenRegionenShapeFile.Value)
            Assert.Equal("KREIS", oForm.Service_DatenRegionen.txtDatenRegionenShapeField.Value)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub RegionenRefusesShapefilesItCannotUse()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Regionen)
            Dim sGood = MakeShape("Gut", 5, Utm32, "NAME")
            ' A valid file is chosen first, so each refusal can be checked to bring this path
            ' back.
            ChooseShape(oForm, sGood)
            Dim oCases = {MakeShape("OhnePrj", 5, Nothing, "NAME"), MakeShape("Fremd", 5, "PROJCS[""Mars_Zone_1"",GEOGCS[""Mars""]]", "NAME"),
                          MakeShape("Punkte", 1, Utm32, "NAME"), Path.Combine(Path.GetTempPath(), "fehlt.shp")}
            ' A missing or foreign projection gives the projection message; a point file or a file
            ' that does not exist gives the polygon message.
            Dim oExpected = {"gültigen Projektionssystem", "gültigen Projektionssystem", "Polygon-Shapedatei", "Polygon-Shapedatei"}
            For n = 0 To 3
                Dim oTexts = ChooseShape(oForm, oCases(n))
                Assert.Contains(oExpected(n), oTexts.Single())
                ' The old path comes back; the refused file offers no columns.
                Assert.Equal(sGood, oForm.Service_DatenRegionen.txtDatenRegionenShapeFile.Value)
                Assert.Empty(ComboTexts(oForm.Service_DatenRegionen.txtDatenRegionenShapeField))
            Next
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub EpsgChoiceListsKnownSystemsAndKeepsTheChosen()
        Dim oForm = MainWithDatabase()
        Try
            Section(oForm, Geofeatures)
            Dim g = oForm.Service_Geofeatures.cboGeofeaturesEPSG
            ' The list offers ten systems, and the default EPSG is 4326.
            Assert.Equal(10, ComboTexts(g).Count)
            Assert.Contains("ETRS89 / UTM zone 32N (EPSG:25832)", ComboTexts(g))
            Assert.Equal(4326, CInt(g.EPSG))
            g.Value = 25832
            Section(oForm, Transponiert)
            Dim t = oForm.Service_DatenTransferTransponiert.cboDatenTransferEPSG
            ' The transposed transfer's EPSG list must offer the same entries as the geofeatures
            ' list.
            Assert.Equal(ComboTexts(g), ComboTexts(t))
            t.Value = 31468
            Save(oForm)
            ' Both chosen systems, 25832 and 31468, must survive the save and the reopen.
            oForm = Reopen(oForm)
            Section(oForm, Geofeatures)
            Assert.Equal(25832, CInt(oForm.Service_Geofeatures.cboGeofeaturesEPSG.EPSG))
            Section(oForm, Transponiert)
            Assert.Equal(31468, CInt(oForm.Service_DatenTransferTransponiert.cboDatenTransferEPSG.EPSG))
        Finally
            CloseMain(oForm)
        End Try
    End Sub
End Class
