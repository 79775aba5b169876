' Edits the geofeature settings of a service item and lets the user reset stored reference
' geometries. InitControl fills the precision combo and sets accessibility texts. ClearData puts
' the controls back to defaults. LoadSelectedItemData copies an item's values into the controls,
' and SaveSelectedItemData writes them back. The reset button connects with the connection string
' saved by LoadSelectedItemData, so a load must happen before the button can reach the intended
' database.
Option Explicit On
Option Strict On

Imports System
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO
Imports NORNERIO.Standard.GIS
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls

Public Class Service_Geofeatures

    ''' <summary>
    ''' Written only by LoadSelectedItemData and read only by cmdResetGeometry_Click.
    ''' </summary>
    Private _ConnectionString As String = ""

#Region "Form Handling"

    Public Sub InitControl()
        ' The item keys 1 to 3 are the values stored as the item's precision mode, and
        ' SaveSelectedItemData casts them to eGenauigkeitModus. Clear empties the list so that
        ' repeated calls don't add duplicate entries.
        With cboGeofeaturesGenauigkeit
            .Clear()
            .AddItem(1, "Keine Koordinaten berechnen")
            .AddItem(2, "Letzte gültige Koordinate verwenden")
            .AddItem(3, "Alle Koordinaten berechnen")
        End With

        'Batch Accessibility Initialisierung
        chkDoWork_Geofeatures.AccessibleRole = AccessibleRole.CheckButton
        chkDoWork_Geofeatures.AccessibleName = "Bearbeitung aktivieren"
        chkDoWork_Geofeatures.AccessibleDescription = "Aktiviert die Berechnung von Geofeatures"

        chkDoWork_GeofeaturesBeobachtungen.AccessibleRole = AccessibleRole.CheckButton
        chkDoWork_GeofeaturesBeobachtungen.AccessibleName = "Beobachtungen berechnen"
        chkDoWork_GeofeaturesBeobachtungen.AccessibleDescription = "Aktiviert die Berechnung von Geofeatures für Beobachtungen"

        cboGeofeaturesGenauigkeit.AccessibleNameLabel = "Fehlende Genauigkeit"
        cboGeofeaturesGenauigkeit.AccessibleNameComboBox = "Auswahl fehlende Genauigkeit"
        cboGeofeaturesGenauigkeit.AccessibleDescriptionComboBox = "Wählen Sie eine Berechnungsoption bei fehlender Genauigkeit"

        txtGeofeaturesWhereClauseBeobachtungen.AccessibleNameLabel = "Filter für Beobachtungen"
        txtGeofeaturesWhereClauseBeobachtungen.AccessibleNameTextBox = "SQL-Filter für Beobachtungen festlegen"
        txtGeofeaturesWhereClauseBeobachtungen.AccessibleDescriptionTextBox = "Legen Sie bei Bedarf einen Filter für die zu berechnenden Beobachtungen fest"

        chkDoWork_GeofeaturesOrte.AccessibleRole = AccessibleRole.CheckButton
        chkDoWork_GeofeaturesOrte.AccessibleName = "Orte und Gebiete berechnen"
        chkDoWork_GeofeaturesOrte.AccessibleDescription = "Aktiviert die Berechnung von Geofeatures für Orte und Gebiete"

        txtGeofeaturesWhereClauseOrte.AccessibleNameLabel = "Filter für Orte und Gebiete"
        txtGeofeaturesWhereClauseOrte.AccessibleNameTextBox = "SQL-Filter für Orte und Gebiete festlegen"
        txtGeofeaturesWhereClauseOrte.AccessibleDescriptionTextBox = "Legen Sie bei Bedarf einen Filter für die zu berechnenden Orte und Gebiete fest"
    End Sub

    ''' <summary>
    ''' Defaults are: all work switched off, both filters empty, the WorldGCS2000 coordinate system,
    ''' and precision mode 1 ("Keine Koordinaten berechnen").
    ''' </summary>
    Public Sub ClearData()
        chkDoWork_Geofeatures.Checked = False
        txtGeofeaturesWhereClauseBeobachtungen.Value = ""
        txtGeofeaturesWhereClauseOrte.Value = ""
        cboGeofeaturesEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.WorldGCS2000
        cboGeofeaturesGenauigkeit.Value = 1
        chkDoWork_GeofeaturesBeobachtungen.Checked = False
        chkDoWork_GeofeaturesOrte.Checked = False
    End Sub

    Public Sub LoadSelectedItemData(oLoadedItem As clsMBCSServiceItem)
        ' Kept for the reset button, which opens its own connection outside the load and save
        ' cycle.
        _ConnectionString = oLoadedItem.ConnectionString

        chkDoWork_Geofeatures.Checked = oLoadedItem.DoWork_Geofeatures
        txtGeofeaturesWhereClauseBeobachtungen.Value = oLoadedItem.Geofeatures_WhereClause_Beobachtungen
        txtGeofeaturesWhereClauseOrte.Value = oLoadedItem.Geofeatures_WhereClause_Orte
        cboGeofeaturesEPSG.EPSG = CType(oLoadedItem.Geofeatures_EPSG, Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        cboGeofeaturesGenauigkeit.Value = CInt(oLoadedItem.Geofeatures_GenauigkeitModus_Beobachtungen)
        chkDoWork_GeofeaturesBeobachtungen.Checked = oLoadedItem.Geofeatures_DoWork_Beobachtungen
        chkDoWork_GeofeaturesOrte.Checked = oLoadedItem.Geofeatures_DoWork_Orte
    End Sub

    Public Sub SaveSelectedItemData(oLoadedItem As clsMBCSServiceItem)
        oLoadedItem.DoWork_Geofeatures = chkDoWork_Geofeatures.Checked
        oLoadedItem.Geofeatures_WhereClause_Beobachtungen = txtGeofeaturesWhereClauseBeobachtungen.Value
        oLoadedItem.Geofeatures_WhereClause_Orte = txtGeofeaturesWhereClauseOrte.Value
        oLoadedItem.Geofeatures_EPSG = CInt(cboGeofeaturesEPSG.EPSG)

        ' The mode is written only when the combo value is numeric. Otherwise the item keeps its
        ' previous mode rather than failing on the cast.
        If IsNumber(cboGeofeaturesGenauigkeit.Value) Then oLoadedItem.Geofeatures_GenauigkeitModus_Beobachtungen = CType(CInt(cboGeofeaturesGenauigkeit.Value), clsRefSystemCoords.eGenauigkeitModus)
        oLoadedItem.Geofeatures_DoWork_Orte = chkDoWork_GeofeaturesOrte.Checked
        oLoadedItem.Geofeatures_DoWork_Beobachtungen = chkDoWork_GeofeaturesBeobachtungen.Checked
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Deletes rows from tblDatenGeometrie and tblGeometrieGeometrie whose EPSG column equals the
    ''' currently selected code, so their geometries are marked for recalculation in that system. A
    ''' table that does not exist is skipped.
    ''' </summary>
    Private Sub cmdResetGeometry_Click(sender As System.Object, e As System.EventArgs) Handles cmdResetGeometry.Click
        Dim objAccess As New clsAccess
        Dim oConn As Object
        Dim strSchema As String

        Me.UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the blocking database work starts.
        Application.DoEvents()

        Try
            oConn = objAccess.ConnectDataBase_ConnectionString(_ConnectionString, False)
        Catch exp As Exception
            ' On a failed connection the cursor is restored before the message box, and the method
            ' returns without deleting anything.
            Me.UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()

            MessageBox.Show("Es konnte keine Verbindung zur Datenbank hergestellt werden.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        strSchema = objAccess.GetSchemaName(oConn, "", Nothing) & "."

        Select Case objAccess.DBMS(oConn)
            Case Enums.eDBMS.SQL_Server
                strSchema = "dbo."
        End Select

        If objAccess.ExistTable(oConn, "tblDatenGeometrie", Nothing, False) = True Then
            ' The filter is built from the enum's integer value, so a selected code of 4326 gives
            ' the condition "EPSG=4326". Rows with other EPSG codes stay untouched.
            objAccess.DeleteRows(oConn, "tblDatenGeometrie", "EPSG=" & CType(cboGeofeaturesEPSG.EPSG, Integer), 1000, 0, Nothing, Nothing, False, True, False)
        End If

        If objAccess.ExistTable(oConn, "tblGeometrieGeometrie", Nothing, False) = True Then
            objAccess.DeleteRows(oConn, "tblGeometrieGeometrie", "EPSG=" & CType(cboGeofeaturesEPSG.EPSG, Integer), 1000, 0, Nothing, Nothing, False, True, False)
        End If
        ' The connection is closed before the cursor is reset and the confirmation is shown, so it
        ' is not held open while the dialog waits for the user.
        objAccess.CloseConnection(oConn)

        Me.UseWaitCursor = False
        Cursor = Cursors.Default
        Application.DoEvents()

        MessageBox.Show("Der Status der Referenzgeometrien wurde zurückgesetzt.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

End Class
