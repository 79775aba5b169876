' Edits the region settings of a service item in a settings panel. LoadSelectedItemData copies
' values from the item into the controls, SaveSelectedItemData writes them back, and ClearData
' restores the defaults. Picking or validating a shape file runs CheckShapeFile, which accepts
' only an existing file with a nonzero EPSG projection and polygon features, then fills the field
' list from the file's attribute columns. The connection string kept at load time is later used by
' the reset button to delete rows from tblDatenRegionen.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports DotSpatial.Data
Imports System.IO

Public Class Service_DatenRegionen

    ''' <summary>
    ''' Set only in LoadSelectedItemData, so the reset button can connect only after an item has
    ''' been loaded.
    ''' </summary>
    Private _ConnectionString As String = ""

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Sub ClearData()

        Me.chkDoWork_DatenRegionen.Checked = False
        Me.txtDatenRegionenShapeField.Value = ""
        Me.txtDatenRegionenShapeFile.Value = ""
        ' Both distance boxes hold text, so the default of 10000 is written as a string;
        ' SaveSelectedItemData converts it back to an integer.
        Me.txtDatenRegionenMaxDistance.Value = "10000"
        Me.chkDoWork_DatenRegionenBundesland.Checked = False
        Me.txtDatenRegionenMaxDistanceBundesland.Value = "10000"

    End Sub

    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        Me._ConnectionString = oLoadedItem.ConnectionString

        Me.chkDoWork_DatenRegionen.Checked = oLoadedItem.DoWork_DatenRegionen
        Me.txtDatenRegionenMaxDistance.Value = oLoadedItem.DatenRegionen_MaxDistance
        Me.txtDatenRegionenShapeFile.Value = oLoadedItem.DatenRegionen_ShapeFile
        ' The file is checked before the field is assigned because CheckShapeFile clears the field
        ' list and refills it from the file's columns. The stored field name is set afterwards,
        ' once those columns are listed. With ShowMsg False, an unusable file is dropped without a
        ' message and its path is cleared.
        If Me.CheckShapeFile(False) = False Then
            Me.txtDatenRegionenShapeFile.Value = ""
        End If
        Me.txtDatenRegionenShapeField.Value = oLoadedItem.DatenRegionen_ShapeField

        Me.chkDoWork_DatenRegionenBundesland.Checked = oLoadedItem.DoWork_DatenRegionen_Bundesland
        Me.txtDatenRegionenMaxDistanceBundesland.Value = oLoadedItem.DatenRegionen_MaxDistance_Bundesland

    End Sub

    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        oLoadedItem.DoWork_DatenRegionen = Me.chkDoWork_DatenRegionen.Checked
        oLoadedItem.DoWork_DatenRegionen_Bundesland = Me.chkDoWork_DatenRegionenBundesland.Checked
        ' Text that IsNumber accepts is trimmed and converted with CInt; anything else is saved as
        ' 0. For example, "abc" stores 0.
        If clsGlobalFunctions.IsNumber(Me.txtDatenRegionenMaxDistance.Value) = True Then
            oLoadedItem.DatenRegionen_MaxDistance = CInt(Me.txtDatenRegionenMaxDistance.Value.Trim)
        Else
            oLoadedItem.DatenRegionen_MaxDistance = 0
        End If
        oLoadedItem.DatenRegionen_ShapeField = Me.txtDatenRegionenShapeField.Value.Trim
        oLoadedItem.DatenRegionen_ShapeFile = Me.txtDatenRegionenShapeFile.Value.Trim

        If clsGlobalFunctions.IsNumber(Me.txtDatenRegionenMaxDistanceBundesland.Value) = True Then
            oLoadedItem.DatenRegionen_MaxDistance_Bundesland = CInt(Me.txtDatenRegionenMaxDistanceBundesland.Value.Trim)
        Else
            oLoadedItem.DatenRegionen_MaxDistance_Bundesland = 0
        End If

    End Sub

#Region "ShapeDatei"

    ''' <summary>
    ''' Returns True only when all three checks pass. The field list is cleared first, so any failed
    ''' check leaves it empty.
    ''' </summary>
    Private Function CheckShapeFile(ByVal ShowMsg As Boolean) As Boolean

        Dim Ret As Boolean
        Dim oShapeFile As Shapefile = Nothing
        Dim MyProjectionFile As New clsCoordinateSystem
        Dim ShapeFile As String = ""

        Ret = True

        Me.txtDatenRegionenShapeField.Clear()

        ShapeFile = Me.txtDatenRegionenShapeFile.Value

        If System.IO.File.Exists(ShapeFile) = False Then
            If ShowMsg = True Then MessageBox.Show("Die angegebene Shape-Datei kann nicht verwendet werden." & vbNewLine & vbNewLine & _
                                                   "Bitte wählen Sie eine Polygon-Shapedatei aus.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        MyProjectionFile.FromESRIPRJFile(ShapeFile)

        ' An EPSG code of 0 counts as having no usable projection, so the file is rejected before
        ' it is opened.
        If MyProjectionFile.EPSG = 0 Then
            If ShowMsg = True Then MessageBox.Show("Die angegebene Shape-Datei kann nicht verwendet werden." & vbNewLine & vbNewLine & _
                                                   "Bitte wählen Sie eine Shapedatei mit einem gültigen Projektionssystem aus.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        oShapeFile = DotSpatial.Data.Shapefile.OpenFile(ShapeFile)
        ' For a file that is not a polygon file, the opened file is closed and disposed before
        ' returning False.
        If oShapeFile.FeatureType <> DotSpatial.Data.FeatureType.Polygon Then
            If ShowMsg = True Then MessageBox.Show("Die angegebene Shape-Datei kann nicht verwendet werden." & vbNewLine & vbNewLine & _
                                                   "Bitte wählen Sie eine Polygon-Shapedatei aus.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If oShapeFile Is Nothing Then
            Else
                oShapeFile.Close()
            End If
            If oShapeFile Is Nothing Then
            Else
                oShapeFile.Dispose()
            End If
            Return False
        End If

        ' Each attribute column name is added as both the text and the value of a field entry.
        For Each dcColumn As DataColumn In oShapeFile.DataTable.Columns
            Me.txtDatenRegionenShapeField.AddItem(dcColumn.ColumnName, dcColumn.ColumnName)
        Next

        Me.txtDatenRegionenShapeField.Refresh()
        ' On success, the file is closed only after all of its columns have been copied into the
        ' list.
        oShapeFile.Close()
        oShapeFile = Nothing

        Return Ret

    End Function

    ''' <summary>
    ''' After the file dialog closes, the check runs with messages shown; its result is ignored
    ''' here.
    ''' </summary>
    Private Sub txtDatenRegionenShapeFile_FileDialogFinished() Handles txtDatenRegionenShapeFile.FileDialogFinished
        Me.CheckShapeFile(True)
    End Sub

    ''' <summary>
    ''' A failed check sets Cancel to True, which tells the control to reject the entered path.
    ''' </summary>
    Private Sub txtDatenRegionenShapeFile_FileValidating(Sender As Object, ByRef Cancel As Boolean) Handles txtDatenRegionenShapeFile.FileValidating
        Dim ret As Boolean = False

        ret = Me.CheckShapeFile(True)
        If ret = False Then
            Cancel = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Deletes the rows of tblDatenRegionen through the connection saved at load. The success
    ''' message calls this resetting the region status.
    ''' </summary>
    Private Sub cmdResetDatenRegionen_Click(sender As Object, e As EventArgs) Handles cmdResetDatenRegionen.Click

        Dim oDB As clsAccess = Nothing
        Dim con As Object = Nothing

        oDB = New clsAccess

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the connection attempt blocks the UI.
        Application.DoEvents()

        Try
            con = oDB.ConnectDataBase_ConnectionString(Me._ConnectionString, False)
        Catch ex As Exception
            ' If the connection fails, the cursor is restored before the message appears, and the
            ' handler stops without touching the table.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MessageBox.Show("Es konnte keine Verbindung zur Datenbank hergestellt werden.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        ' If the table does not exist, nothing is deleted, but the success message is still shown.
        If oDB.ExistTable(con, "tblDatenRegionen", Nothing, False) = True Then
            oDB.DeleteRows(con, "tblDatenRegionen", "", 1000, 0, Nothing, Nothing, False, True, False)
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()

        MessageBox.Show("Der Status der Regionen wurde zurückgesetzt.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

End Class
