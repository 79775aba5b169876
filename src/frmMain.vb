' Edits the configuration of a Windows service that processes a list of database configurations.
' The configurations are read from an XML file into _ServiceItems, listed in a DevExpress grid,
' and edited through one docked user control per section, chosen from lstProperties. frmMain_Load
' reads the file and calls FillList, and FillList ends by calling SelectionChanged, which loads
' the focused configuration into the visible section. Every switch of row or section first writes
' the visible controls back into _LoadedItem and saves the whole file. _LoadInProgress keeps these
' handlers from running while lists are rebuilt. Ribbon commands go through Menu_Clicked: they
' start or stop the service with elevated sc calls, run a test pass with a live log window, or zip
' and mail the logs.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports Microsoft.SqlServer.Management.Smo

Partial Public Class frmMain

    Inherits DevExpress.XtraBars.Ribbon.RibbonForm
    ''' <summary>
    ''' Serves as the service name for ServiceController, as the event log source in
    ''' WriteToEventLog, and as part of the key for restoring and saving the window state; the sc
    ''' command lines spell the same name out literally.
    ''' </summary>
    Const _AppTitle As String = "MBCS_Service"

    ''' <summary>
    ''' Holds every configuration plus the settings shared by all of them; the order of ServiceItems
    ''' is the processing order that DataBaseUp and DataBaseDown change. WithEvents lets AddErrorLog
    ''' reach the event log.
    ''' </summary>
    Dim WithEvents _ServiceItems As New clsMBCSServiceItems
    Dim WithEvents _App As New clsApplication
    ''' <summary>
    ''' Set only for the duration of ServiceDoWork; _LogItems_FormClosing tests it for Nothing to
    ''' decide whether closing the log window must cancel running work.
    ''' </summary>
    Dim WithEvents _MBCSService As NORNERIO.MultiBaseCS.Interfaces.MBCSService
    ''' <summary>
    ''' Created lazily by the first AddLogItem event of a test run, so it stays Nothing when a run
    ''' produces no log text.
    ''' </summary>
    Dim WithEvents _LogItems As NORNERIO.Standard.Components.Forms.frmShowLogsSimple = Nothing

    ''' <summary>
    ''' Locks drawing of the given window; passing IntPtr.Zero releases the lock. Menu_Clicked
    ''' brackets the skin change with it to suppress intermediate repaints.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="LockWindowUpdate")>
    Private Shared Function LockWindowUpdate(ByVal hWndLock As IntPtr) As Boolean
    End Function

#Region "Other Constants"

    ''' <summary>
    ''' Beinhaltet die Abschnitte im Programm.
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum eSection As Integer
        ''' <summary>
        ''' Each value becomes the Tag of one lstProperties entry, and the constructor adds the
        ''' entries in ascending value order, so renumbering changes the order of the list as well
        ''' as the Tag-to-section mapping used by SelectSection and RefreshSectionImages.
        ''' </summary>
        Bearbeitung = 1
        Datenpflege = 2
        Geofeatures = 3
        DatenRegionen = 4
        DatenTransfer = 5
        DatenTransferTransponiert = 6
        Cloud = 7
        Export_Werbeo = 8
        Import_Werbeo = 9
        BenutzerSQL = 10
        Datensicherung = 11
        DatenpflegeCommon = 12
        Proxy = 13
        LogProperties = 14
        LogItems = 15
    End Enum

#End Region

#Region "Konstanten.Ribbon"

    ''' <summary>
    ''' Beinhaltet die Ribbon Menü-Konstanten des Programmes.
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum eMenuConstants As Integer
        ''' <summary>
        ''' These values are handed to clsRibbon as item ids; Menu_Clicked gets them back through
        ''' GetMenuConstants, Ribbon_MouseHover casts the bar item Id back to this enum, and
        ''' UpdateServiceStatus looks buttons up by them, so each must stay unique.
        ''' </summary>
        cRibbon_Tab_Config = 100
        cRibbon_Group_Config = 101
        cRibbon_Group_Sort = 102
        cRibbon_Group_Help = 103
        cRibbon_Group_Service = 104
        cRibbon_Group_Save = 105
        cMenu_AddDataBase = 1001
        cMenu_AddDataBaseForm = 1003
        cMenu_DeleteDatabaseConfig = 1004
        cMenu_DataBaseUp = 1005
        cMenu_DataBaseDown = 1006
        cMenu_ServiceStart = 1007
        cMenu_ServiceRestart = 1008
        cMenu_ServiceStop = 1009
        cMenu_ServiceDoWork = 1010
        cMenu_Help = 1011
        cMenu_Save = 1012
    End Enum

#End Region

#Region "Variables.Ribbon"
    ''' <summary>
    ''' Left-aligned status bar item showing the program version; created in CreateStatusBar.
    ''' </summary>
    Dim statusVersion As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' Right-aligned status bar item whose caption UpdateServiceStatus and the service commands
    ''' overwrite with the current service state.
    ''' </summary>
    Dim statusService As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' The configuration whose values the section controls currently show; SaveSelectedItemData
    ''' writes into it, so it must still point to the previous item when a new row or section is
    ''' about to be loaded.
    ''' </summary>
    Dim _LoadedItem As clsMBCSServiceItem
    ''' <summary>
    ''' The grid's data source; FillList clears and refills this same instance rather than replacing
    ''' it, which is why it calls RefreshData after each change.
    ''' </summary>
    Dim _ListItems As New List(Of DataBaseItem)
    Dim _SelectedSection As eSection = eSection.Bearbeitung
    ''' <summary>
    ''' While True, FillList's own selection changes, list selection changes and save requests
    ''' return early; SaveDataToXML then writes nothing.
    ''' </summary>
    Dim _LoadInProgress As Boolean = False
    Dim _HelpContext As eHelpContext = eHelpContext.cMBCS_Service
    Dim _Ribbon As clsRibbon
    ''' <summary>
    ''' Holds the menu constant of the chosen style button, not a skin; GetRibbonStyle turns it into
    ''' a skin and the value is persisted under the current user's registry settings.
    ''' </summary>
    Dim _RibbonStyle As clsRibbon.eStyles = clsRibbon.eStyles.DarkColors
    ''' <summary>
    ''' Id of the ribbon button under the mouse, or 0 when the highlighted link is not a button.
    ''' </summary>
    Dim _HoverMenuItem As eMenuConstants

#End Region

#Region "Methods.Private"

    ''' <summary>
    ''' Chooses the folder by Windows major version: below 6 it uses the common application data
    ''' folder, otherwise the %PUBLIC% folder, each followed by the vendor subfolder and
    ''' MultiBaseCS\LocalDB; the folder is created when it does not exist yet.
    ''' </summary>
    Private ReadOnly Property LocalDBPath As String
        Get
            Dim strResult As String

            If Environment.OSVersion.Version.Major < 6 Then
                'Windows XP
                strResult = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString + "\melrevik GmbH\MultiBaseCS\LocalDB"
            Else
                'Windows-Vista
                strResult = Environment.ExpandEnvironmentVariables("%PUBLIC%\melrevik GmbH\MultiBaseCS\LocalDB").ToString
            End If

            If Not Directory.Exists(strResult) Then
                Directory.CreateDirectory(strResult)
            End If

            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Tries the BasisPath value under HKLM, then under the Wow6432Node view, and accepts it only
    ''' when &lt;BasisPath&gt;\&lt;vendor&gt;\MBCS_Service already exists, returning
    ''' &lt;BasisPath&gt;\&lt;vendor&gt;. Otherwise it falls back to %PUBLIC%\&lt;vendor&gt;, then
    ''' to the common application data folder plus the vendor subfolder, creating that folder if
    ''' needed, and returns an empty string when no candidate exists.
    ''' </summary>
    Private ReadOnly Property BasePath As String
        Get
            Dim strResult As String = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\melrevik GmbH\MBCS_Service", "BasisPath", "")
            If strResult.Trim() = "" Then
                strResult = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\melrevik GmbH\MBCS_Service", "BasisPath", "")
            End If
            If strResult.Trim() <> "" Then
                ' Example: BasisPath "D:\Data" is accepted only if D:\Data\<vendor>\MBCS_Service
                ' exists, and the result is D:\Data\<vendor>; CheckDataFolders creates that
                ' folder, which makes the registry path usable.
                If Directory.Exists(strResult + "\melrevik GmbH\MBCS_Service") Then
                    Return strResult + "\melrevik GmbH"
                End If
            End If
            ' ExpandEnvironmentVariables leaves the text "%PUBLIC%" unchanged when the variable is
            ' not defined, so this existence check fails and the code moves on to the common
            ' application data folder.
            If Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString()) Then
                'Windows-Vista
                If Not Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() + "\melrevik GmbH") Then
                    Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() + "\melrevik GmbH")
                End If
                If Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() + "\melrevik GmbH") Then
                    Return Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString + "\melrevik GmbH"
                End If
            End If
            If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) Then
                'Windows XP
                If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\melrevik GmbH") Then
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\melrevik GmbH")
                End If
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\melrevik GmbH") Then
                    Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\melrevik GmbH"
                End If
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Builds &lt;BasePath&gt;\MBCS_Service\Config\Config.xml; returns an empty string when
    ''' BasePath could not be resolved, so the read and save calls receive "" as the file name.
    ''' </summary>
    Private ReadOnly Property GetXMLFileName As String
        Get
            Dim strResult As String = BasePath
            If strResult.Trim() <> "" Then
                Return strResult + "\MBCS_Service\Config\Config.xml"
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same base as GetXMLFileName without the file name.
    ''' </summary>
    Private ReadOnly Property GetXMLFolderName As String
        Get
            Dim strResult As String = BasePath
            If strResult.Trim() <> "" Then
                Return strResult + "\MBCS_Service\Config"
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Folder whose *.log files SendProtokolle zips; empty when BasePath is empty.
    ''' </summary>
    Private ReadOnly Property GetProtokolleFolderName As String
        Get
            Dim strResult As String = BasePath
            If strResult.Trim() <> "" Then
                Return strResult + "\MBCS_Service\Protokolle"
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Sets fixed ribbon options, hides the designer's RibbonPage so only the pages built by
    ''' clsRibbon show, creates clsRibbon once, and applies the style stored for the current user,
    ''' with BlueColors when none is stored.
    ''' </summary>
    Private Sub PrepareRibbon()
        With RibbonControl
            .AccessibleDefaultActionDescription = "Aktionen ausführen"
            .AccessibleDescription = "Stellt Befehle für die Konfiguration des MultiBaseCS Service bereit"
            .AccessibleName = "Menüband"
            .AccessibleRole = AccessibleRole.MenuBar
            .ShowApplicationButton = DefaultBoolean.False
            .ApplicationButtonText = "MultiBaseCS"
            .ApplicationCaption = "MultiBaseCS Service Konfiguration"
            .ShowToolbarCustomizeItem = False
            .ToolbarLocation = RibbonQuickAccessToolbarLocation.Hidden
            .AllowCustomization = False
            .ShowDisplayOptionsMenuButton = DefaultBoolean.False
            .AutoSize = True
        End With

        RibbonPage.Visible = False

        If _Ribbon Is Nothing Then
            _Ribbon = New clsRibbon(RibbonControl)
        End If

        'RibbonStyle
        _RibbonStyle = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.CurrentUser, "Software\melrevik GmbH\MultiBaseCS\Settings", "RibbonStyle", clsRibbon.eStyles.BlueColors)
        ' Any failure to apply the stored style is swallowed, so an unusable registry value leaves
        ' the default skin instead of stopping the constructor.
        Try
            UserLookAndFeel.Default.SetSkinStyle(_Ribbon.GetRibbonStyle(_RibbonStyle))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Columns are bound by field name to the properties of DataBaseItem; the hidden GUID column is
    ''' still readable through GetRowCellValue, and FillList, SelectionChanged,
    ''' DeleteDataBaseConfig, DataBaseUp and DataBaseDown all find configurations through it.
    ''' </summary>
    Private Sub SetGridStyle()

        With grdViewDataBase

            .OptionsView.ShowColumnHeaders = False
            .OptionsView.ShowIndicator = False

            .OptionsView.ShowHorizontalLines = DefaultBoolean.False
            .OptionsView.ShowVerticalLines = DefaultBoolean.False

            .OptionsBehavior.Editable = False

            .OptionsSelection.EnableAppearanceFocusedCell = False
            .OptionsSelection.EnableAppearanceFocusedRow = True
            .FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus

            .OptionsView.ShowGroupPanel = False

            .OptionsView.ColumnAutoWidth = True

            ' Row multi-selection lets DeleteDataBaseConfig remove several configurations at once,
            ' while loading and moving always use the focused row only.
            .OptionsSelection.MultiSelect = True
            .OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.RowSelect

            .HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        End With

        Dim Column As DevExpress.XtraGrid.Columns.GridColumn
        ' The Icon column shows the image stored in DataBaseItem.Icon through a picture editor in
        ' a fixed 20 pixel wide column.
        Column = grdViewDataBase.Columns.AddVisible("Icon", "Icon")
        Dim IcoCheck As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        Me.grdDataBase.RepositoryItems.Add(IcoCheck)
        Column.ColumnEdit = IcoCheck
        Column.OptionsColumn.AllowEdit = False
        Column.Width = 20
        Column.OptionsColumn.FixedWidth = True

        Dim ColumnName As DevExpress.XtraGrid.Columns.GridColumn
        ColumnName = grdViewDataBase.Columns.AddVisible("Name", "Name")
        ColumnName.OptionsColumn.AllowEdit = False
        ColumnName.Width = 700

        Dim ColumnDescription As DevExpress.XtraGrid.Columns.GridColumn
        ColumnDescription = grdViewDataBase.Columns.AddVisible("Beschreibung", "Beschreibung")
        ColumnDescription.OptionsColumn.AllowEdit = False
        ' Description text is right-aligned; the text editor assigned below adds 4 pixels of right
        ' padding so it does not touch the grid edge.
        ColumnDescription.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
        ColumnDescription.Width = 300

        Dim oMemo As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

        oMemo.Padding = New Padding(0, 0, 4, 0)

        ColumnDescription.ColumnEdit = oMemo

        Dim ColumnGUID As DevExpress.XtraGrid.Columns.GridColumn
        ' Hidden rather than omitted, because row lookups read the GUID cell value.
        ColumnGUID = grdViewDataBase.Columns.AddVisible("GUID", "GUID")
        ColumnGUID.Visible = False

        ' Binds to the list instance that FillList refills; replacing _ListItems with a new list
        ' would disconnect the grid.
        Me.grdDataBase.DataSource = _ListItems

    End Sub
    ''' <summary>
    ''' Builds one tab with the groups Konfiguration, Priorität, MultiBaseCS Service, Hilfe and
    ''' Speichern; every button, including the style menu entries, routes to Menu_Clicked, which
    ''' tells them apart by the menu constant passed here. Help is bound to F1 and saving to Ctrl+S.
    ''' </summary>
    Private Sub CreateRibbon()
        PrepareRibbon()

        Dim oTab As RibbonPage

        oTab = _Ribbon.AddTab("Konfiguration", eMenuConstants.cRibbon_Tab_Config, "TabMain", "K", "", "", AccessibleRole.Default, True)

        Dim oGroup As RibbonPageGroup

        oGroup = _Ribbon.AddGroup(oTab, "Konfiguration", eMenuConstants.cRibbon_Group_Config, "Enthält Befehle zur Konfiguration von MultiBaseCS Service", True)

        _Ribbon.AddSmallButton(oGroup, "Lokale MultiBaseCS" & vbNewLine & "Datenbank hinzufügen", eMenuConstants.cMenu_AddDataBase, 383, eIcons16.DataBase_Add, eIcons32.DataBase_Add, "Fügt der Konfiguration eine lokale MultiBaseCS Datenbank hinzu", "", Keys.None, "L", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        _Ribbon.AddSmallButton(oGroup, "Datenbank" & vbNewLine & "hinzufügen", eMenuConstants.cMenu_AddDataBaseForm, 383, eIcons16.DataBase_Add2, eIcons32.databaseconnection, "Fügt der Konfiguration eine MultiBaseCS Datenbank über Verbindungseigenschaften hinzu", "", Keys.None, "D", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        _Ribbon.AddSmallButton(oGroup, "Konfiguration" & vbNewLine & "löschen", eMenuConstants.cMenu_DeleteDatabaseConfig, 383, eIcons16.Trash, eIcons32.Delete, "Löscht die ausgewählte Konfiguration", "", Keys.None, "K", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        oGroup = _Ribbon.AddGroup(oTab, "Priorität", eMenuConstants.cRibbon_Group_Sort, "Enthält Befehle zum Festlegen der Bearbeitungspriorität", True)

        _Ribbon.AddBigButton(oGroup, "Datenbank" & vbNewLine & "hoch", eMenuConstants.cMenu_DataBaseUp, 383, eIcons16.Arrow_Up, eIcons32.arrow_up, "Bearbeitungsschritt nach oben schieben", "", Keys.None, "H", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        _Ribbon.AddBigButton(oGroup, "Datenbank" & vbNewLine & "runter", eMenuConstants.cMenu_DataBaseDown, 383, eIcons16.Arrow_Down, eIcons32.arrow_down, "Bearbeitungsschritt nach unten schieben", "", Keys.None, "R", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        oGroup = _Ribbon.AddGroup(oTab, "MultiBaseCS Service", eMenuConstants.cRibbon_Group_Service, "Enthält Befehle zur Steuerung des MultiBaseCS Service", True)

        _Ribbon.AddBigButton(oGroup, "Service" & vbNewLine & "starten", eMenuConstants.cMenu_ServiceStart, 383, eIcons16.StartServiceComputer, eIcons32.StartServiceComputer, "Startet den Windows Dienst «MultiBaseCS Service».", "MultiBaseCS Service starten", Keys.None, "S", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        _Ribbon.AddBigButton(oGroup, "Service" & vbNewLine & "neustarten", eMenuConstants.cMenu_ServiceRestart, 383, eIcons16.ReStartServiceComputer, eIcons32.ReStartServiceComputer, "Startet den Windows Dienst «MultiBaseCS Service» neu.", "MultiBaseCS Service neustarten", Keys.None, "N", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        _Ribbon.AddBigButton(oGroup, "Service" & vbNewLine & "beenden", eMenuConstants.cMenu_ServiceStop, 383, eIcons16.StopServiceComputer, eIcons32.StopServiceComputer, "Beendet den Windows Dienst «MultiBaseCS Service».", "MultiBaseCS Service beenden", Keys.None, "B", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        _Ribbon.AddBigButton(oGroup, "Service" & vbNewLine & "testen", eMenuConstants.cMenu_ServiceDoWork, 383, eIcons16.Sync, eIcons32.Start, "Startet einen Testlauf für die aktuelle Konfiguration des «MultiBaseCS Service».", "MultiBaseCS Service testen", Keys.None, "T", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        oGroup = _Ribbon.AddGroup(oTab, "Hilfe", eMenuConstants.cRibbon_Group_Help, "Enthält Befehle zum Aufrufen der MultiBaseCS Hilfe", True)

        _Ribbon.AddBigButton(oGroup, "Hilfe", eMenuConstants.cMenu_Help, 383, eIcons16.Info, eIcons32.Info, "Öffnet die Online-Hilfe für den MultiBaseCS Service.", "Hilfe öffnen", Keys.F1, "F", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

        ' Adds the style selection entries; their constants are resolved to skins by
        ' GetRibbonStyle in Menu_Clicked rather than by the Select Case there.
        _Ribbon.AddStyleMenu(oGroup, AddressOf Menu_Clicked)

        oGroup = _Ribbon.AddGroup(oTab, "Speichern", eMenuConstants.cRibbon_Group_Save, "Enthält Befehle zum Speichern der Konfiguration", True)

        _Ribbon.AddBigButton(oGroup, "Speichern", eMenuConstants.cMenu_Save, 383, eIcons16.SaveDocument, eIcons32.save, "Speichert die aktuelle Konfiguration.", "Konfiguration speichern", Keys.Control Or Keys.S, "P", BarItemVisibility.Always, True, AddressOf Menu_Clicked)

    End Sub
    ''' <summary>
    ''' Dispatches command buttons first, then handles style buttons: GetRibbonStyle returns Nothing
    ''' for every non-style constant, so only a style click changes the skin, the field and the
    ''' registry. RefreshButtons at the end re-marks the active style, so after a command click the
    ''' previous style button is shown pressed again.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim oMenuConstant As Integer = _Ribbon.GetMenuConstants(sender, e)
        Dim oRibbonStyle As DevExpress.LookAndFeel.SkinStyle = Nothing

        Select Case oMenuConstant
            Case eMenuConstants.cMenu_Help
                'Hilfe
                ShowHelp()
            Case eMenuConstants.cMenu_AddDataBase
                'lokale Datenbanken
                AddDataBase()
            Case eMenuConstants.cMenu_AddDataBaseForm
                'Datenbank mit Form auswählen
                AddDataBaseForm()
            Case eMenuConstants.cMenu_DeleteDatabaseConfig
                'Konfiguration löschen
                DeleteDataBaseConfig()
            Case eMenuConstants.cMenu_DataBaseUp
                DataBaseUp()
            Case eMenuConstants.cMenu_DataBaseDown
                DataBaseDown()
            Case eMenuConstants.cMenu_ServiceStart
                ServiceStart()
            Case eMenuConstants.cMenu_ServiceRestart
                ServiceReStart()
            Case eMenuConstants.cMenu_ServiceStop
                ServiceStop()
            Case eMenuConstants.cMenu_ServiceDoWork
                ServiceDoWork()
            Case eMenuConstants.cMenu_Save
                SaveData()
        End Select

        ' Releases the pressed state of the current style button before a possible change;
        ' RefreshButtons sets the pressed state on whatever _RibbonStyle holds afterwards.
        _Ribbon.GetButton(_RibbonStyle).Down = False
        oRibbonStyle = _Ribbon.GetRibbonStyle(oMenuConstant)

        If Not oRibbonStyle Is Nothing Then
            'Style gehört zu Ribbon

            LockWindowUpdate(Me.Handle)

            UserLookAndFeel.Default.SetSkinStyle(oRibbonStyle)

            LockWindowUpdate(IntPtr.Zero)

            ' Stores the menu constant, not the skin object, which is the form PrepareRibbon
            ' expects when it reads the value back.
            _RibbonStyle = oMenuConstant
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.CurrentUser, "Software\melrevik GmbH\MultiBaseCS\Settings", "RibbonStyle", oMenuConstant)

        End If

        RefreshButtons()

    End Sub
    ''' <summary>
    ''' Marks the button of the active style as checked so only it appears pressed.
    ''' </summary>
    Private Sub RefreshButtons()
        _Ribbon.ButtonIsChecked(_RibbonStyle) = True
    End Sub
    ''' <summary>
    ''' Tracks the button under the mouse through the bar manager's HighlightedLinkChanged event,
    ''' attached in the constructor.
    ''' </summary>
    Private Sub Ribbon_MouseHover(ByVal sender As Object, ByVal e As DevExpress.XtraBars.HighlightedLinkChangedEventArgs)
        If (TypeOf e.Link Is BarButtonItemLink) Then
            With CType(e.Link, BarButtonItemLink)
                _HoverMenuItem = CType(.Item.Id, eMenuConstants)
            End With
        Else
            _HoverMenuItem = 0
        End If
    End Sub
    ''' <summary>
    ''' Gibt den Namen der Konfigurations-Seite aus.
    ''' </summary>
    ''' <param name="oSection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSectionText(ByVal oSection As eSection) As String

        ' The returned text is used both as caption and as Value of each lstProperties item; an
        ' unknown section gives an empty string.
        Select Case oSection
            Case eSection.DatenpflegeCommon : Return "Lokale Datenbanken"
            Case eSection.Bearbeitung : Return "Bearbeitung"
            Case eSection.Datenpflege : Return "Datenpflege"
            Case eSection.Geofeatures : Return "Geofeatures"
            Case eSection.Cloud : Return "MultiBaseCS Cloud"
            Case eSection.Export_Werbeo : Return "Export: Werbeo"
            Case eSection.Import_Werbeo : Return "Import: Werbeo"
            Case eSection.BenutzerSQL : Return "Benutzer-SQL"

            Case eSection.Proxy : Return "Proxy-Einstellungen"
            Case eSection.LogItems : Return "Protokolle"
            Case eSection.LogProperties : Return "Protokoll-Einstellungen"

            Case eSection.Datensicherung : Return "Datensicherung"

            Case eSection.DatenRegionen : Return "Regionen"
            Case eSection.DatenTransfer : Return "Datentransfer (Beobachtungen)"
            Case eSection.DatenTransferTransponiert : Return "Datentransfer (Transp. Orte)"

            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Gibt True zurück, wenn der Bereich Datenübertragungen ausgeführt werden soll.
    ''' </summary>
    ''' <param name="oSection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSectionDoWork(ByVal oSection As eSection) As Boolean

        ' With no loaded configuration, or one whose DoWork is False, every section reports False,
        ' including Proxy and the log sections that would otherwise always report True.
        If _LoadedItem Is Nothing Then Return False
        If _LoadedItem.DoWork = False Then Return False

        Select Case oSection
            Case eSection.DatenpflegeCommon : Return True
            ' DoWork is already known to be True at this point, so this case returns True.
            Case eSection.Bearbeitung : Return _LoadedItem.DoWork
            Case eSection.Datenpflege : Return True
            Case eSection.Geofeatures : Return _LoadedItem.DoWork_Geofeatures
            Case eSection.Cloud : Return _LoadedItem.DoWork_Cloud
            Case eSection.Export_Werbeo : Return _LoadedItem.DoWork_Werbeo_Export
            Case eSection.Import_Werbeo : Return _LoadedItem.DoWork_Werbeo_Import
            Case eSection.BenutzerSQL : Return _LoadedItem.DoWork_UserSQL

            Case eSection.Proxy : Return True
            Case eSection.LogItems : Return True
            Case eSection.LogProperties : Return True

            Case eSection.Datensicherung : Return _LoadedItem.DoWork_Backup

            ' Example: DoWork_DatenRegionen False with DoWork_DatenRegionen_Bundesland True still
            ' counts the Regionen section as active.
            Case eSection.DatenRegionen : Return _LoadedItem.DoWork_DatenRegionen = True OrElse _LoadedItem.DoWork_DatenRegionen_Bundesland = True
            Case eSection.DatenTransfer : Return _LoadedItem.DoWork_DatenTransfer
            Case eSection.DatenTransferTransponiert : Return _LoadedItem.DoWork_DatenTransferTransponiert

            Case Else : Return True
        End Select
    End Function
    ''' <summary>
    ''' Returns the colored or gray 16 pixel icon for a section. DatenpflegeCommon, Proxy,
    ''' LogProperties and LogItems use GetImage in both branches, so these four never appear gray
    ''' even when GetSectionDoWork returns False for them.
    ''' </summary>
    Private Function GetSectionImage(ByVal oSection As eSection, ByVal IsGrayScale As Boolean) As Image

        If IsGrayScale = True Then
            Select Case oSection
                Case eSection.DatenpflegeCommon : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Empty)
                Case eSection.Bearbeitung : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.EditForm)
                Case eSection.Datenpflege : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.DataBase_Empty2)
                Case eSection.Geofeatures : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.World)
                Case eSection.Cloud : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.Cloud)
                Case eSection.Export_Werbeo : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.ExportDataBase)
                Case eSection.Import_Werbeo : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.ImportDatabase)
                Case eSection.BenutzerSQL : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.Editing)

                Case eSection.Proxy : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Internet)
                Case eSection.LogProperties : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Log)
                Case eSection.LogItems : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Log)

                Case eSection.Datensicherung : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.BackupDatabase)

                Case eSection.DatenRegionen : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.OrtGebiet)
                Case eSection.DatenTransfer : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.ImportBeobachtung)
                Case eSection.DatenTransferTransponiert : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.ImportBeobachtung)

                Case Else : Return _App.NetObjects.RessourcenFiles.GetImageGray(eIcons16.AccessServer)
            End Select
        Else
            Select Case oSection
                Case eSection.DatenpflegeCommon : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Empty)
                Case eSection.Bearbeitung : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditForm)
                Case eSection.Datenpflege : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Empty2)
                Case eSection.Geofeatures : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.World)
                Case eSection.Cloud : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Cloud)
                Case eSection.Export_Werbeo : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ExportDataBase)
                Case eSection.Import_Werbeo : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ImportDatabase)
                Case eSection.BenutzerSQL : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Editing)

                Case eSection.Proxy : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Internet)
                Case eSection.LogItems : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Log)
                Case eSection.LogProperties : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Log)

                Case eSection.Datensicherung : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.BackupDatabase)

                Case eSection.DatenRegionen : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.OrtGebiet)
                Case eSection.DatenTransfer : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ImportBeobachtung)
                Case eSection.DatenTransferTransponiert : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ImportBeobachtung)

                Case Else : Return _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AccessServer)
            End Select
        End If

    End Function
    ''' <summary>
    ''' Die Quick-Zugriff Liste wird befüllt.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillList(Optional ByVal PreserveSelection As Boolean = False, Optional ByVal SelectItem As clsMBCSServiceItem = Nothing)
        ' Rebuilds the grid from _ServiceItems and refocuses a row: the GUID of SelectItem wins,
        ' otherwise the previously focused GUID when PreserveSelection is set, otherwise the first
        ' visible row. It ends by clearing _LoadInProgress and calling SelectionChanged, so the
        ' focused configuration is loaded before it returns.
        Dim NewItem As DataBaseItem
        Dim NewItems As List(Of clsMBCSServiceItem)
        Dim SelectedGUIDItem As String = ""
        Dim FirstItem As Integer = 0

        ' Set first, because clearing the list and moving the focus raise grid and list events
        ' whose handlers would otherwise save and load while the rows are half rebuilt.
        _LoadInProgress = True

        ' Captures the focused row's GUID before the list is cleared; the row itself no longer
        ' exists afterwards.
        If grdViewDataBase.GetSelectedRows.Count > 0 Then
            SelectedGUIDItem = grdViewDataBase.GetRowCellValue(grdViewDataBase.FocusedRowHandle, "GUID")
        End If
        If SelectItem IsNot Nothing Then SelectedGUIDItem = SelectItem.GUID_Item

        _ListItems.Clear()

        ' Makes the grid drop its old rows at once, so no stale row handle is read while the list
        ' is empty.
        grdViewDataBase.RefreshData()

        ' With no configurations the form is reset to the Bearbeitung section and empty controls;
        ' SelectionChanged is not reached on this path.
        If _ServiceItems.ServiceItems.Count = 0 Then
            SelectSection(eSection.Bearbeitung)
            ClearData()
            RefreshSectionImages()
            _LoadedItem = Nothing

            _LoadInProgress = False

            Exit Sub
        End If

        NewItems = _ServiceItems.ServiceItems

        For Each _Item As clsMBCSServiceItem In NewItems
            NewItem = New DataBaseItem

            With NewItem

                ' The same name suffix and icon choice are repeated in SaveDataToXML, which
                ' updates existing rows; both places have to stay in step.
                If _Item.DoWork = False Then
                    .Name = _Item.DisplayText & " (nicht aktiv)"
                Else
                    .Name = _Item.DisplayText
                End If

                .Beschreibung = _Item.Beschreibung

                ' The icon shows the database kind and, through the grayed variants, whether the
                ' configuration is inactive; any other DBMS value gets the generic database icon
                ' regardless of DoWork.
                Select Case _Item.DBMS

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.MsSQLLocal
                        If Not _Item.DoWork Then
                            .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.HomeDataBase_Big_Gray_Disable)
                        Else
                            .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Empty)
                        End If

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.MsSQLServer
                        If Not _Item.DoWork Then
                            .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.GlobalDataBase_Big_Gray_Disable)
                        Else
                            .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Server)
                        End If

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Unknown
                        If Not _Item.DoWork Then
                            .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditDataBaseConnection_Gray_Disable)
                        Else
                            .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditDataBaseConnection)
                        End If

                    Case Else
                        .Icon = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Database)
                End Select

                .GUID = _Item.GUID_Item
            End With

            _ListItems.Add(NewItem)

        Next _Item

        grdViewDataBase.RefreshData()

        ' Restores the earlier row only on request and only for a non-empty GUID; rows are matched
        ' by GUID because row positions change after moves and deletes.
        If (PreserveSelection OrElse SelectItem IsNot Nothing) AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(SelectedGUIDItem) = False Then

            Dim RowHandle As Integer

            For i As Integer = 0 To grdViewDataBase.DataRowCount - 1
                RowHandle = grdViewDataBase.GetRowHandle(i)

                ' Negative row handles belong to group rows, which carry no GUID.
                If RowHandle >= 0 Then

                    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(grdViewDataBase.GetRowCellValue(RowHandle, "GUID"), ""), SelectedGUIDItem) Then
                        grdViewDataBase.FocusedRowHandle = RowHandle
                        grdViewDataBase.MakeRowVisible(RowHandle)
                        grdViewDataBase.ClearSelection()
                        grdViewDataBase.SelectRow(RowHandle)
                        Exit For
                    End If
                End If

            Next i

        ElseIf grdViewDataBase.RowCount > 0 Then

            ' Handle of the first row in display order, which can differ from list index 0 when
            ' the grid is sorted.
            FirstItem = grdViewDataBase.GetVisibleRowHandle(0)

            'wenn der Eintrag vorhanden ist
            grdViewDataBase.FocusedRowHandle = FirstItem

            grdViewDataBase.MakeRowVisible(FirstItem)

            'Setzt die Selektion auf die MultiBaseCS Datenbank
            grdViewDataBase.ClearSelection()
            grdViewDataBase.SelectRow(FirstItem)

        End If

        ' Up and down moves pass PreserveSelection so the user stays in the current section; every
        ' other caller returns to Bearbeitung.
        If PreserveSelection = False Then SelectSection(eSection.Bearbeitung)

        ' Cleared before SelectionChanged, because that method returns at once while the flag is
        ' set and the focused configuration would never be loaded.
        _LoadInProgress = False

        SelectionChanged()

    End Sub
    ''' <summary>
    ''' Enables the start, restart and stop buttons to match the service state: running allows
    ''' restart and stop, the stopped and pausing or pending states allow only start, and a missing
    ''' service disables all three. It is called from the constructor, from frmMain_Load, after each
    ''' service command and on every Timer tick.
    ''' </summary>
    Private Sub UpdateServiceStatus()
        Dim ServiceController As ServiceController

        Try

            ' Creating the controller does not check that the service exists; the first property
            ' access below does.
            ServiceController = New ServiceController(_AppTitle)

            Try
                ' Reading ServiceName throws when no service of that name is installed, which
                ' turns into the not-installed message in DevPanel and three disabled buttons.
                Dim strServiceName = ServiceController.ServiceName
            Catch ex As Exception
                DevPanel.Text = "Der Windows-Dienst «MultiBaseCS Service» ist nicht vorhanden. / " & ex.Message

                _Ribbon.GetButton(eMenuConstants.cMenu_ServiceRestart).Enabled = False
                _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStop).Enabled = False
                _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStart).Enabled = False
                Exit Sub
            End Try

            If Not ServiceController Is Nothing Then
                Select Case ServiceController.Status

                    Case ServiceControllerStatus.Running
                        statusService.Caption = "Dienst gestartet"

                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceRestart).Enabled = True
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStop).Enabled = True
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStart).Enabled = False

                    Case ServiceControllerStatus.Stopped, ServiceControllerStatus.StopPending
                        statusService.Caption = "Dienst beendet"
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceRestart).Enabled = False
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStop).Enabled = False
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStart).Enabled = True

                    ' Start pending, continue pending, pause pending and paused are all shown as
                    ' halted and leave only the start button enabled.
                    Case ServiceControllerStatus.ContinuePending, ServiceControllerStatus.StartPending, ServiceControllerStatus.PausePending, ServiceControllerStatus.Paused
                        statusService.Caption = "Dienst angehalten"
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceRestart).Enabled = False
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStop).Enabled = False
                        _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStart).Enabled = True

                End Select
            Else
                statusService.Caption = "Dienst nicht installiert"
                _Ribbon.GetButton(eMenuConstants.cMenu_ServiceRestart).Enabled = False
                _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStop).Enabled = False
                _Ribbon.GetButton(eMenuConstants.cMenu_ServiceStart).Enabled = False
            End If


        Catch ex As Exception
            ' The failure is logged and re-thrown wrapped, so a status error inside a Timer tick
            ' reaches the caller of the tick handler.
            WriteToEventLog("Error: MBCS_Service_Config.frmMain.UpdateServiceStatus: " & ex.Message, EventLogEntryType.Error)
            Throw New Exception("Der Service-Status konnte nicht aktualisiert werden.", ex)
        End Try


    End Sub
    Private Function ReadDataFromXML() As Boolean
        ' Passes an empty file name when BasePath could not be resolved.
        Return _ServiceItems.ReadDataFromXML(GetXMLFileName)
    End Function
    ''' <summary>
    ''' Writes all configurations to the XML file after copying the settings shared by all items
    ''' (error mail, common data maintenance, log properties, proxy) from their controls into
    ''' _ServiceItems. Values of the visible per-item section are not copied here; callers run
    ''' SaveSelectedItemData first. Afterwards it refreshes names, descriptions and icons of the
    ''' existing grid rows, applies the proxy and regrays the section icons.
    ''' </summary>
    Private Function SaveDataToXML() As Boolean

        Dim bResult As Boolean = False
        Dim oItem As clsMBCSServiceItem
        Dim iRowHandle As Integer = 0

        ' During loading the function returns its default False without copying or writing
        ' anything.
        If _LoadInProgress = True Then
            Exit Function
        End If

        _ServiceItems.Error_SendMail = Service_LogProperties.Error_SendMail
        _ServiceItems.Error_SendMail_EMail = Service_LogProperties.Error_SendMail_EMail
        _ServiceItems.Error_SendMail_Sender = Service_LogProperties.Error_SendMail_Sender

        Service_Datenpflege_Common.SaveSelectedItemData(_ServiceItems)

        Service_LogProperties.SaveSelectedItemData(_ServiceItems)

        _ServiceItems.ProxyProperties.ProxyType = Service_ProxySettings.Modus
        _ServiceItems.ProxyProperties.Password = Service_ProxySettings.Passwort
        ' A port that is not numeric is stored as 0; for example "80a" becomes 0 and "8080" is
        ' kept.
        If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Service_ProxySettings.Port) Then
            _ServiceItems.ProxyProperties.Port = Service_ProxySettings.Port
        Else
            _ServiceItems.ProxyProperties.Port = 0
        End If
        _ServiceItems.ProxyProperties.URL = Service_ProxySettings.Adresse
        _ServiceItems.ProxyProperties.UserName = Service_ProxySettings.Benutzer

        ' Writes to the same path ReadDataFromXML reads, so the service and this form share one
        ' file.
        bResult = _ServiceItems.SaveDataToXML(GetXMLFileName)

        'Informationen in der Anzeige aktualisieren

        For i As Integer = 0 To grdViewDataBase.RowCount - 1

            ' Each visible row is mapped back to its configuration through the GUID cell, so rows
            ' are updated in place without rebuilding _ListItems.
            iRowHandle = grdViewDataBase.GetRowHandle(i)
            oItem = GetServiceItemFromGUID_Item(grdViewDataBase.GetRowCellValue(iRowHandle, "GUID"))

            If oItem.DoWork = False Then
                grdViewDataBase.SetRowCellValue(iRowHandle, "Name", oItem.DisplayText & " (nicht aktiv)")
            Else
                grdViewDataBase.SetRowCellValue(iRowHandle, "Name", oItem.DisplayText)
            End If
            grdViewDataBase.SetRowCellValue(iRowHandle, "Beschreibung", oItem.Beschreibung)
            grdViewDataBase.SetRowCellValue(iRowHandle, "GUID", oItem.GUID_Item)

            Select Case oItem.DBMS

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.MsSQLLocal
                    If Not oItem.DoWork Then
                        grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.HomeDataBase_Big_Gray_Disable))
                    Else
                        grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Empty))
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.MsSQLServer
                    If Not oItem.DoWork Then
                        grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.GlobalDataBase_Big_Gray_Disable))
                    Else
                        grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DataBase_Server))
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.Unknown
                    If Not oItem.DoWork Then
                        grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditDataBaseConnection_Gray_Disable))
                    Else
                        grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditDataBaseConnection))
                    End If

                Case Else
                    grdViewDataBase.SetRowCellValue(iRowHandle, "Icon", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Database))
            End Select

        Next

        ' Applies the saved proxy to the form's own application object so later cloud calls use
        ' the new settings at once.
        _App.Proxy.SetProxy(_ServiceItems.ProxyProperties)

        RefreshSectionImages()

        Return bResult

    End Function
    ''' <summary>
    ''' Clears only the controls that show one configuration; the shared sections (common data
    ''' maintenance, logs, log settings, proxy) keep their values because they are not bound to the
    ''' selected row.
    ''' </summary>
    Private Sub ClearData()

        Service_Bearbeitung.ClearData()
        Service_Datenpflege.ClearData()

        Service_DatenTransfer.ClearData()
        Service_DatenTransferTransponiert.ClearData()

        Service_BenutzerSQL.ClearData()
        Service_Cloud.ClearData()

        Service_Werbeo_Import.ClearData()
        Service_Werbeo_Export.ClearData()


        Service_Sicherungen.ClearData()

        Service_DatenRegionen.ClearData()
        Service_Geofeatures.ClearData()

    End Sub
    ''' <summary>
    ''' Linear search by GUID_Equal; returns the first match, or Nothing when no configuration has
    ''' that GUID.
    ''' </summary>
    Private Function GetServiceItemFromGUID_Item(ByVal GUID_Item As String) As clsMBCSServiceItem

        For Each ServiceItem As clsMBCSServiceItem In _ServiceItems.ServiceItems
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(ServiceItem.GUID_Item, GUID_Item) Then
                Return ServiceItem
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' With a BasisPath in the registry it creates the Config and Protokolle folders under
    ''' &lt;BasisPath&gt;\&lt;vendor&gt;\MBCS_Service and returns False; without one it creates them
    ''' under BasePath and returns True, or returns False when BasePath is empty. The shown callers
    ''' ignore the result.
    ''' </summary>
    Private Function CheckDataFolders() As Boolean
        Dim strData As String
        strData = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\melrevik GmbH\MBCS_Service", "BasisPath", "")
        If strData.Trim() = "" Then
            strData = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\melrevik GmbH\MBCS_Service", "BasisPath", "")
        End If

        ' Creating these folders makes <BasisPath>\<vendor>\MBCS_Service exist, which is the
        ' condition BasePath needs before it accepts the registry path, so this must run before
        ' the XML file is read.
        If strData.Trim() <> "" Then
            '64-Bit
            If Not Directory.Exists(strData + "\melrevik GmbH\MBCS_Service\Config") Then
                Directory.CreateDirectory(strData + "\melrevik GmbH\MBCS_Service\Config")
            End If
            If Not Directory.Exists(strData + "\melrevik GmbH\MBCS_Service\Protokolle") Then
                Directory.CreateDirectory(strData + "\melrevik GmbH\MBCS_Service\Protokolle")
            End If
        Else
            strData = BasePath
            If strData.Trim() <> "" Then
                '32-Bit
                If Not Directory.Exists(strData + "\MBCS_Service\Config") Then
                    Directory.CreateDirectory(strData + "\MBCS_Service\Config")
                End If
                If Not Directory.Exists(strData + "\MBCS_Service\Protokolle") Then
                    Directory.CreateDirectory(strData + "\MBCS_Service\Protokolle")
                End If
                Return True
            End If
        End If

        Return False
    End Function
    ''' <summary>
    ''' Loads only the visible section from _LoadedItem; the shared sections are not listed because
    ''' frmMain_Load fills them once from _ServiceItems.
    ''' </summary>
    Private Sub LoadSelectedItemData()
        'Die Grafiken aktualisieren. Es werden die Grafiken unter Umständen marktiert dargestellt
        'z.B. wenn Arbeitsschritte nicht ausgeführt werden sollen
        RefreshSectionImages()

        If _LoadedItem Is Nothing Then
            ClearData()
            Exit Sub
        End If

        'Für die Bearbeitung des ausgewählten Bereiches werden die Werte aus der ausgewählten Datenbank-Konfiguration geladen.
        Select Case _SelectedSection

            Case eSection.Bearbeitung 'Bearbeitung
                Service_Bearbeitung.LoadSelectedItemData(_LoadedItem)

            Case eSection.Datenpflege
                Service_Datenpflege.LoadSelectedItemData(_LoadedItem)

            Case eSection.BenutzerSQL
                Service_BenutzerSQL.LoadSelectedItemData(_LoadedItem)

            Case eSection.Cloud
                Service_Cloud.LoadSelectedItemData(_LoadedItem)

            Case eSection.Import_Werbeo
                Service_Werbeo_Import.LoadSelectedItemData(_LoadedItem)

            Case eSection.Export_Werbeo
                Service_Werbeo_Export.LoadSelectedItemData(_LoadedItem)

            Case eSection.DatenRegionen 'Regionen
                Service_DatenRegionen.LoadSelectedItemData(_LoadedItem)

            Case eSection.DatenTransfer 'Datentransfer
                Service_DatenTransfer.LoadSelectedItemData(_LoadedItem)

            Case eSection.DatenTransferTransponiert 'Datentransfer Transponiert
                Service_DatenTransferTransponiert.LoadSelectedItemData(_LoadedItem)

            Case eSection.Geofeatures 'Geofeatures
                Service_Geofeatures.LoadSelectedItemData(_LoadedItem)

            Case eSection.Datensicherung
                Service_Sicherungen.LoadSelectedItemData(_LoadedItem)

        End Select
    End Sub
    ''' <summary>
    ''' Counterpart of LoadSelectedItemData; it must run while _SelectedSection still names the
    ''' section whose control holds the edits, which is why callers invoke it before SelectSection
    ''' or before changing _LoadedItem.
    ''' </summary>
    Private Sub SaveSelectedItemData()
        'Die Informationen in der Konfigurationsdatei speichern.

        If _LoadedItem Is Nothing Then
            Exit Sub
        End If

        Select Case _SelectedSection

            Case eSection.Bearbeitung 'Bearbeitung
                Service_Bearbeitung.SaveSelectedItemData(_LoadedItem)

            Case eSection.Datenpflege
                Service_Datenpflege.SaveSelectedItemData(_LoadedItem)

            Case eSection.Cloud
                Service_Cloud.SaveSelectedItemData(_LoadedItem)

            Case eSection.BenutzerSQL
                Service_BenutzerSQL.SaveSelectedItemData(_LoadedItem)

            Case eSection.Import_Werbeo
                Service_Werbeo_Import.SaveSelectedItemData(_LoadedItem)

            Case eSection.Export_Werbeo
                Service_Werbeo_Export.SaveSelectedItemData(_LoadedItem)

            Case eSection.DatenRegionen 'Regionen
                Service_DatenRegionen.SaveSelectedItemData(_LoadedItem)

            Case eSection.DatenTransfer 'Datentransfer
                Service_DatenTransfer.SaveSelectedItemData(_LoadedItem)

            Case eSection.DatenTransferTransponiert 'Datentransfer Transponiert
                Service_DatenTransferTransponiert.SaveSelectedItemData(_LoadedItem)

            Case eSection.Geofeatures 'Geofeatures
                Service_Geofeatures.SaveSelectedItemData(_LoadedItem)

            Case eSection.Datensicherung
                Service_Sicherungen.SaveSelectedItemData(_LoadedItem)

        End Select
    End Sub
    ''' <summary>
    ''' Writes the visible section into _LoadedItem and then the whole file; with ShowMessage False
    ''' nothing is shown or logged, which AddDataBase, DeleteDataBaseConfig, ServiceDoWork and the
    ''' mapping handler use.
    ''' </summary>
    Private Sub SaveData(Optional ByVal ShowMessage As Boolean = True)
        Dim bResult As Boolean = False

        If _LoadInProgress Then Exit Sub

        ' Creates the folders first so the XML file can be written even when they were removed
        ' since startup.
        CheckDataFolders()

        If Not _LoadedItem Is Nothing Then
            SaveSelectedItemData()
        End If

        bResult = SaveDataToXML()

        If ShowMessage Then
            If bResult Then
                ' The event log entry and the message box both follow the Boolean returned by
                ' SaveDataToXML.
                WriteToEventLog("Konfiguration gespeichert", EventLogEntryType.Information)
                MessageBox.Show("Die Konfiguration wurde gespeichert.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                WriteToEventLog("Konfiguration konnte nicht gespeichert werden", EventLogEntryType.Error)
                MessageBox.Show("Die Konfiguration konnte nicht gespeichert werden.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        RefreshSectionImages()
    End Sub

#End Region

#Region "Methods.Public"

    ''' <summary>
    ''' Builds the form while _LoadInProgress stays True, so designer and list events raised here do
    ''' nothing; frmMain_Load later loads the data. The status bar is created before the ribbon and
    ''' the service status, because UpdateServiceStatus writes to statusService and to ribbon
    ''' buttons.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.KeyPreview = True

        'Switch LoadInProgress on true to prevent unwanted event excecution
        _LoadInProgress = True

        ' Feeds Ribbon_MouseHover with the button under the mouse.
        AddHandler RibbonControl.Manager.HighlightedLinkChanged, AddressOf Ribbon_MouseHover

        'Version eintragen
        _App.Version.Version_Major = My.Application.Info.Version.Major
        _App.Version.Version_Minor = My.Application.Info.Version.Minor
        _App.Version.Version_Build = My.Application.Info.Version.Build

        ' Must come before UpdateServiceStatus, which writes to statusService.
        CreateStatusBar()

        CreateRibbon()

        'Abschnitte mit Dock Style Fill für automatische Anpassung an das Fenster

        Service_Datenpflege_Common.Dock = DockStyle.Fill
        ' All section controls share one container and fill it; only one is visible at a time,
        ' chosen by SelectSection.
        Service_Bearbeitung.Dock = DockStyle.Fill
        Service_Datenpflege.Dock = DockStyle.Fill

        Service_BenutzerSQL.Dock = DockStyle.Fill
        Service_Cloud.Dock = DockStyle.Fill
        Service_Werbeo_Import.Dock = DockStyle.Fill
        Service_Werbeo_Export.Dock = DockStyle.Fill

        Service_DatenRegionen.Dock = DockStyle.Fill
        Service_DatenTransfer.Dock = DockStyle.Fill
        Service_DatenTransferTransponiert.Dock = DockStyle.Fill
        Service_Geofeatures.Dock = DockStyle.Fill

        Service_LogItems.Dock = DockStyle.Fill
        Service_LogProperties.Dock = DockStyle.Fill
        Service_Sicherungen.Dock = DockStyle.Fill

        Service_ProxySettings.Dock = DockStyle.Fill

        Service_Datenpflege_Common.Visible = False

        ' Everything starts hidden; the first visible control is set by SelectSection, which
        ' FillList calls during loading.
        Service_Bearbeitung.Visible = False
        Service_Datenpflege.Visible = False

        Service_BenutzerSQL.Visible = False
        Service_Cloud.Visible = False
        Service_Werbeo_Import.Visible = False
        Service_Werbeo_Export.Visible = False

        Service_DatenRegionen.Visible = False
        Service_DatenTransfer.Visible = False
        Service_DatenTransferTransponiert.Visible = False
        Service_Geofeatures.Visible = False

        Service_LogItems.Visible = False
        Service_LogProperties.Visible = False
        Service_Sicherungen.Visible = False

        Service_ProxySettings.Visible = False

        ' Only these three controls get InitControl; the others are initialised through
        ' LoadSelectedItemData or their own code.
        Service_Sicherungen.InitControl()
        Service_Cloud.InitControl()
        Service_Geofeatures.InitControl()

        With lstProperties
            .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
            .Items.Clear()
        End With

        Dim oItem As DevExpress.XtraEditors.Controls.ImageListBoxItem
        ' One list entry per section; Enum.GetValues returns the values sorted, so the list
        ' follows the numeric order 1 to 15 and the Tag carries the section value that
        ' SelectSection and RefreshSectionImages read back.
        For Each StandardItem As Integer In CType([Enum].GetValues(GetType(eSection)), Integer())
            oItem = New DevExpress.XtraEditors.Controls.ImageListBoxItem(GetSectionText(StandardItem))
            With oItem
                .Value = GetSectionText(StandardItem)
                .Image = GetSectionImage(StandardItem, False)
                .Tag = StandardItem
            End With

            lstProperties.Items.Add(oItem)
        Next

        'Überschrift
        Me.Text = "MultiBaseCS Service-Konfiguration"

        SplitterProperties.ShowSplitGlyph = DefaultBoolean.False

        Dim oLayoutControl As New clsLayoutControl
        ' Adds the header captions and icons of the three layout areas.
        oLayoutControl.AddHeader(LayoutControlDataBase, "MultiBaseCS Service - Datenbankkonfiguration", eIcons16.Database)

        oLayoutControl.AddHeader(LayoutControlAktionen, "Aktionen", eIcons16.Sort_Ascending)

        oLayoutControl.AddHeader(LayoutControlBearbeitung, "Bearbeitung", eIcons16.Sort_Ascending)

        LayoutControlDataBase.Root.GroupStyle = GroupStyle.Light
        LayoutControlAktionen.Root.GroupStyle = GroupStyle.Light
        LayoutControlBearbeitung.Root.GroupStyle = GroupStyle.Light

        Dim oControls As New clsControls

        ' Restores the saved window position and size under a key built from _AppTitle and the
        ' form name; frmMain_FormClosing writes the same key through SaveFormStatus.
        oControls.RestoreFormStatus(Me, _AppTitle, Me.Name, 500, 400, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' No grid row exists yet, so the per-configuration controls start disabled.
        CheckStatusEnabled()

        UpdateServiceStatus()

        RefreshButtons()

        SetAccessibilityProperties()

        ' Runs last and binds the grid to _ListItems, which FillList fills during frmMain_Load.
        SetGridStyle()

    End Sub

    Private Sub SetAccessibilityProperties()

        grdDataBase.AccessibleRole = AccessibleRole.List
        grdDataBase.AccessibleName = "Datenbankverbindungen"
        grdDataBase.AccessibleDescription = "Listet die konfigurierten Datenbankverbindungen auf"

    End Sub

    ''' <summary>
    ''' Both items are registered in the ribbon's item collection before being linked to the status
    ''' bar, with ids 2 and 3.
    ''' </summary>
    Private Sub CreateStatusBar()

        statusVersion = New DevExpress.XtraBars.BarStaticItem With {.Caption = "Version: " & _App.Version.Version, .Id = 2}
        statusService = New DevExpress.XtraBars.BarStaticItem With {.Caption = "", .Id = 3}

        statusVersion.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        statusService.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right

        RibbonControl.Items.AddRange(New BarItem() {statusVersion, statusService})
        RibbonStatusBar.ItemLinks.Add(statusVersion)
        RibbonStatusBar.ItemLinks.Add(statusService)
    End Sub
    ''' <summary>
    ''' Grays the icon of each section that GetSectionDoWork reports as inactive for the loaded
    ''' configuration; for example, a configuration with DoWork_Cloud False shows the Cloud entry
    ''' gray.
    ''' </summary>
    Public Sub RefreshSectionImages()
        For Each _Item As DevExpress.XtraEditors.Controls.ImageListBoxItem In Me.lstProperties.Items
            _Item.Image = GetSectionImage(CType(_Item.Tag, eSection), Not GetSectionDoWork(CType(_Item.Tag, eSection)))
        Next
        lstProperties.Refresh()
    End Sub
    ''' <summary>
    ''' Shows the control, help context, caption and icon of one section. When the Cloud control is
    ''' visible and holds a user name without "#", it shows a message and returns before changing
    ''' anything, so the Cloud section stays visible; for example "user" is rejected while "user#12"
    ''' or an empty name passes.
    ''' </summary>
    Private Sub SelectSection(ByVal oSection As eSection)
        Dim oItem As DevExpress.XtraEditors.Controls.ImageListBoxItem
        Dim DoAdd As Boolean = False

        If Service_Cloud.Visible Then
            If Not Service_Cloud.txtCloudUsername.Value.Trim = "" Then
                If Not Service_Cloud.txtCloudUsername.Value.Contains("#") Then
                    MessageBox.Show("Bitte geben Sie Ihren Benutzernamen inkl. der Cloud-Nummer an (z. B.: Mustermann#123).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
        End If

        ' The list is only reselected when it shows another section, so a call coming from the
        ' list's own selection event does not reselect; calls from FillList run while
        ' _LoadInProgress is set, so the selection event raised by SetSelected returns at once.
        If lstProperties.SelectedItems.Count > 0 Then
            oItem = CType(lstProperties.SelectedItem, DevExpress.XtraEditors.Controls.ImageListBoxItem)

            If CType(oItem.Tag, Integer) <> oSection Then
                DoAdd = True
            End If
        Else
            DoAdd = True
        End If

        If DoAdd Then
            For i As Integer = 0 To lstProperties.Items.Count - 1
                If CType(lstProperties.Items(i).Tag, Integer) = oSection Then
                    lstProperties.SetSelected(i, True)
                    Exit For
                End If
            Next
        End If

        ' Hiding all controls first guarantees that exactly one section control is visible
        ' afterwards.
        Service_Datenpflege_Common.Visible = False
        Service_Bearbeitung.Visible = False
        Service_Datenpflege.Visible = False
        Service_BenutzerSQL.Visible = False
        Service_Cloud.Visible = False
        Service_Werbeo_Import.Visible = False
        Service_Werbeo_Export.Visible = False
        Service_DatenRegionen.Visible = False
        Service_DatenTransfer.Visible = False
        Service_DatenTransferTransponiert.Visible = False
        Service_Geofeatures.Visible = False
        Service_LogItems.Visible = False
        Service_LogProperties.Visible = False
        Service_Sicherungen.Visible = False
        Service_ProxySettings.Visible = False

        ' Stored before showing the control, because SaveSelectedItemData and LoadSelectedItemData
        ' use this field to pick the control.
        _SelectedSection = oSection

        Select Case oSection

            Case eSection.DatenpflegeCommon
                Service_Datenpflege_Common.Visible = True
                _HelpContext = eHelpContext.cfrmMain_CommonDatabase

            Case eSection.Bearbeitung
                Service_Bearbeitung.Visible = True
                _HelpContext = eHelpContext.cfrmMain

            Case eSection.Datenpflege
                Service_Datenpflege.Visible = True
                _HelpContext = eHelpContext.cfrmMain_Datenpflege

            Case eSection.BenutzerSQL
                Service_BenutzerSQL.Visible = True
                _HelpContext = eHelpContext.cfrmMain_BenutzerSQL

            Case eSection.Cloud
                Service_Cloud.Visible = True
                _HelpContext = eHelpContext.cfrmMain_Cloud

            Case eSection.Export_Werbeo
                Service_Werbeo_Export.Visible = True
                _HelpContext = eHelpContext.cfrmMain_Export

            Case eSection.Import_Werbeo
                Service_Werbeo_Import.Visible = True
                _HelpContext = eHelpContext.cfrmMain_ImportWerbeo

            Case eSection.Geofeatures
                Service_Geofeatures.Visible = True
                _HelpContext = eHelpContext.cfrmMain_Geofeatures

            Case eSection.LogItems
                Service_LogItems.Visible = True
                _HelpContext = eHelpContext.cfrmMain_LogItems
                ' Re-reads the logs each time the log section is shown.
                Service_LogItems.RefreshLogs()

            Case eSection.LogProperties
                Service_LogProperties.Visible = True
                _HelpContext = eHelpContext.cfrmMain_LogItems

            Case eSection.Proxy
                Service_ProxySettings.Visible = True
                _HelpContext = eHelpContext.cfrmMain_ProxySettings

            Case eSection.Datensicherung
                Service_Sicherungen.Visible = True
                _HelpContext = eHelpContext.cfrmMain_Datensicherung

            Case eSection.DatenRegionen
                Service_DatenRegionen.Visible = True
                _HelpContext = eHelpContext.cfrmMain_DatenRegionen

            Case eSection.DatenTransfer
                Service_DatenTransfer.Visible = True
                _HelpContext = eHelpContext.cfrmMain_DatenTransfer

            Case eSection.DatenTransferTransponiert
                Service_DatenTransferTransponiert.Visible = True
                _HelpContext = eHelpContext.cfrmMain_TransferTransponiert

            Case Else
                Service_Bearbeitung.Visible = True
                _HelpContext = eHelpContext.cfrmMain

        End Select

        ' This second block sets _HelpContext again and decides its final value; LogProperties has
        ' no case here and ends as cfrmMain through Case Else.
        Select Case oSection

            Case eSection.DatenpflegeCommon
                _HelpContext = eHelpContext.cfrmMain_CommonDatabase

            Case eSection.Bearbeitung
                _HelpContext = eHelpContext.cfrmMain

            Case eSection.Datenpflege
                _HelpContext = eHelpContext.cfrmMain_Datenpflege

            Case eSection.BenutzerSQL
                _HelpContext = eHelpContext.cfrmMain_BenutzerSQL

            Case eSection.Cloud
                _HelpContext = eHelpContext.cfrmMain_Cloud

            Case eSection.Export_Werbeo
                _HelpContext = eHelpContext.cfrmMain_Export

            Case eSection.Import_Werbeo
                _HelpContext = eHelpContext.cfrmMain_ImportWerbeo

            Case eSection.Geofeatures
                _HelpContext = eHelpContext.cfrmMain_Geofeatures

            Case eSection.LogItems
                _HelpContext = eHelpContext.cfrmMain_LogItems

            Case eSection.Proxy
                _HelpContext = eHelpContext.cfrmMain_ProxySettings

            Case eSection.Datensicherung
                _HelpContext = eHelpContext.cfrmMain_Datensicherung

            Case eSection.DatenRegionen
                _HelpContext = eHelpContext.cfrmMain_DatenRegionen

            Case eSection.DatenTransfer
                _HelpContext = eHelpContext.cfrmMain_DatenTransfer

            Case eSection.DatenTransferTransponiert
                _HelpContext = eHelpContext.cfrmMain_TransferTransponiert

            Case Else
                _HelpContext = eHelpContext.cfrmMain

        End Select


        ' Sets the caption of the editing area; a section without a case keeps the previous
        ' caption.
        Select Case oSection
            Case eSection.Bearbeitung
                LayoutControlGroupBearbeitung.Text = "Bearbeitung"

            Case eSection.Datenpflege
                LayoutControlGroupBearbeitung.Text = "Datenpflege"

            Case eSection.Geofeatures
                LayoutControlGroupBearbeitung.Text = "Geofeatures"

            Case eSection.DatenRegionen
                LayoutControlGroupBearbeitung.Text = "Regionen"

            Case eSection.DatenTransfer
                LayoutControlGroupBearbeitung.Text = "Datentransfer «Beobachtungen»"

            Case eSection.DatenTransferTransponiert
                LayoutControlGroupBearbeitung.Text = "Datentransfer «Transponierte Orte»"

            Case eSection.Cloud
                LayoutControlGroupBearbeitung.Text = "MultiBaseCS Cloud-Synchronisation"

            Case eSection.Export_Werbeo
                LayoutControlGroupBearbeitung.Text = "Export Werbeo"

            Case eSection.Import_Werbeo
                LayoutControlGroupBearbeitung.Text = "Import Werbeo"

            Case eSection.BenutzerSQL
                LayoutControlGroupBearbeitung.Text = "Benutzer-SQL"

            Case eSection.Datensicherung
                LayoutControlGroupBearbeitung.Text = "Datensicherung"

            Case eSection.DatenpflegeCommon
                LayoutControlGroupBearbeitung.Text = "Datenpflege für alle lokalen MultiBaseCS Datenbanken"
            Case eSection.Proxy
                LayoutControlGroupBearbeitung.Text = "Proxy-Einstellungen"
            Case eSection.LogProperties
                LayoutControlGroupBearbeitung.Text = "Protokoll-Einstellungen"

            Case eSection.LogItems
                LayoutControlGroupBearbeitung.Text = "Protokolle"

        End Select

        ' The caption icon is always the colored variant, independent of whether the section is
        ' active.
        LayoutControlGroupBearbeitung.CaptionImageOptions.Image = GetSectionImage(oSection, False)

    End Sub

    ''' <summary>
    ''' Shared sections stay enabled; per-configuration sections are enabled only while the grid has
    ''' at least one selected row.
    ''' </summary>
    Private Sub CheckStatusEnabled()
        Service_Datenpflege_Common.Enabled = True
        Service_LogItems.Enabled = True
        Service_LogProperties.Enabled = True
        Service_ProxySettings.Enabled = True

        Service_Bearbeitung.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_Datenpflege.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_BenutzerSQL.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_Cloud.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_Werbeo_Export.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_Werbeo_Import.Enabled = grdViewDataBase.GetSelectedRows.Count > 0

        Service_Geofeatures.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_Sicherungen.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_DatenRegionen.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_DatenTransfer.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
        Service_DatenTransferTransponiert.Enabled = grdViewDataBase.GetSelectedRows.Count > 0

        Service_Bearbeitung.Enabled = grdViewDataBase.GetSelectedRows.Count > 0
    End Sub
    ''' <summary>
    ''' After confirmation, zips the XML configuration and all *.log files under the protocol folder
    ''' into MBCS_Service_Data.zip in the temp folder, builds an HTML report per configuration with
    ''' record counts and, for cloud-enabled items, cloud login details and counts, and mails the
    ''' report with the zip attached. Any failure is re-thrown wrapped with error code -99.
    ''' </summary>
    Private Sub SendProtokolle()
        Dim Counter As Integer = 0
        Dim StrDirectory As String = GetProtokolleFolderName
        Dim StrDirectoryFile As String = GetXMLFileName
        Dim StrBody As New StringBuilder
        Dim objZip As ICSharpCode.SharpZipLib.Zip.ZipFile
        Dim Filename As String = ""
        Dim TempFilename As String = ""
        Dim objFileSearch As clsFileSearch
        '4.0.1 erweitert
        Dim oCloud As clsCloudSync
        Dim iCodeCheck As Integer

        Dim bCloudDownload As Boolean = False
        Dim bCloudUpload As Boolean = False
        Dim bCloudLimit As Boolean = False
        Dim strCloudName As String = ""

        Dim cred As New System.Net.NetworkCredential
        Dim myMessage As System.Net.Mail.MailMessage
        Dim mySmtpClient As System.Net.Mail.SmtpClient
        Dim strError As String = ""
        '4.0.1 erweitert
        Try

            If MessageBox.Show("Möchten Sie die MultiBaseCS Service-Protokolle an den " & vbNewLine & "MultiBaseCS Support versenden?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Creates the protocol folder if needed and gives up silently if it still does not
            ' exist.
            If Not Directory.Exists(StrDirectory) Then
                Directory.CreateDirectory(StrDirectory)
            End If
            If Not Directory.Exists(StrDirectory) Then
                Exit Sub
            End If

            TempFilename = System.IO.Path.GetTempPath()
            Filename = "MBCS_Service_Data.zip"

            ' Ensures exactly one separator before the file name; for example C:\Temp becomes
            ' C:\Temp\MBCS_Service_Data.zip.
            If Not TempFilename.EndsWith("\") Then
                TempFilename = TempFilename & "\"
            End If
            TempFilename = TempFilename & Filename

            ' An older zip is deleted so ZipFile.Create starts with an empty archive; if the file
            ' is still present afterwards the method stops with error code -35.
            If File.Exists(TempFilename) Then
                File.Delete(TempFilename)
            End If

            If File.Exists(TempFilename) Then
                Cursor.Current = Cursors.Default
                MessageBox.Show("Die Informationen konnten nicht gesendet werden." & vbNewLine & "(Fehlercode: -35)", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The archive is password protected before any entry is added.
            objZip = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(TempFilename)
            objZip.Password = "<ZIP_PASSWORD>"

            ' Entries are collected between BeginUpdate and CommitUpdate and written on commit;
            ' Close then releases the file so it can be attached to the mail.
            objZip.BeginUpdate()

            If File.Exists(StrDirectoryFile) Then
                objZip.Add(StrDirectoryFile)
            End If

            ' clsFileSearch collects the *.log files found from the protocol folder, which are
            ' then added to the archive by full path.
            objFileSearch = New clsFileSearch(StrDirectory, "*.log", "*")
            objFileSearch.Search(New DirectoryInfo(StrDirectory), "*.log", Nothing)

            For Each objFile As FileInfo In objFileSearch.Files
                objZip.Add(objFile.FullName)
            Next

            objZip.CommitUpdate()

            objZip.Close()

            ' Counter numbers the report headings 1, 2, 3 in ServiceItems order, the same order
            ' the service processes them.
            For Each oItem As clsMBCSServiceItem In _ServiceItems.ServiceItems
                Counter = Counter + 1

                StrBody.Append("<h2>Datenbank " & Counter & "</h2>")
                StrBody.Append("<p>ConnectionString: " & oItem.ConnectionString & "</p>")

                strError = ""
                ' ConnectDataBase reports its error text through strError, which is reset before
                ' each item so messages do not carry over.
                If Not oItem.ConnectDataBase(strError) Then
                    StrBody.Append("<p>Es konnte keine Verbindung zur Datenbank hergestellt werden.<br/>")
                    StrBody.Append(strError & "</p>")
                Else
                    StrBody.Append("<h3>Anzahl Datensätze</h3>")
                    StrBody.Append("<p>")
                    ' DCount results pass through NZ, so a null count prints as 0; observers and
                    ' origins count only rows with Flag_Deleted=0.
                    StrBody.Append("Anzahl Beobachtungen: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblDaten", "", 0, Nothing, True), 0) & "<br/>")
                    StrBody.Append("Anzahl Orte und Gebiete: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblGeometrie", "", 0, Nothing, True), 0) & "<br/>")
                    StrBody.Append("Anzahl Beobachter: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", 0, Nothing, True), 0) & "<br/>")
                    StrBody.Append("Anzahl Herkünfte: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0", 0, Nothing, True), 0) & "<br/>")
                    StrBody.Append("</p>")

                    '4.0.1 erweitert
                    If oItem.Cloud_UserName.Trim() <> "" AndAlso oItem.Cloud_Password.Trim() <> "" AndAlso oItem.DoWork_Cloud Then
                        ' The cloud block is written only for items with a user name, a password
                        ' and DoWork_Cloud set.
                        StrBody.Append("<h3>MultiBaseCS Cloud</h3>")

                        oCloud = New clsCloudSync(oItem.Application)

                        With oCloud
                            ' The cloud check follows the web connection option of the Bearbeitung
                            ' control and the shared proxy settings.
                            .IsCheckWebConnection = Service_Bearbeitung.chkWebConnectionCheck.Checked
                            .Proxy = _ServiceItems.ProxyProperties
                        End With

                        iCodeCheck = oCloud.CheckVersion(My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)

                        ' A version check result of 0 adds an outdated-version note, but the login
                        ' check below still runs.
                        If iCodeCheck = 0 Then
                            StrBody.Append("<p>")
                            StrBody.Append("MultiBaseCS Anwendung ist veraltet. Es muss zunächst eine neue MultiBaseCS Version installiert werden.<br/>")
                            StrBody.Append("Vorhandene Version: " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build)
                            StrBody.Append("</p>")
                        End If

                        Dim strLoginMessage As String = ""
                        With oCloud
                            iCodeCheck = .CheckLoginData(strLoginMessage)
                            bCloudDownload = oCloud.CanDownloadData()
                            bCloudUpload = oCloud.CanUploadData()
                            bCloudLimit = oCloud.CloudLimitReached()
                            strCloudName = oCloud.GetCloudName()
                        End With
                        ' Login results below 1 are failures and are reported with
                        ' GetErrorCodeText; otherwise the cloud name and permissions read above
                        ' are printed.
                        If iCodeCheck < 1 Then
                            StrBody.Append("<p>")
                            StrBody.Append("Die Anmeldung an der MultiBaseCS Cloud war nicht erfolgreich. (" & oCloud.GetErrorCodeText(iCodeCheck) & ")")
                            StrBody.Append("</p>")
                        Else

                            StrBody.Append("<p>")
                            StrBody.Append("Die Anmeldung an der MultiBaseCS-Cloud war erfolgreich.<br/>")
                            StrBody.Append("Bezeichnung der Cloud: " & vbTab & strCloudName & "<br/>")
                            StrBody.Append("Herunterladen von Daten: " & vbTab & IIf(bCloudDownload, "erlaubt", "nicht erlaubt") & "<br/>")
                            StrBody.Append("Hochladen von Daten: " & vbTab & IIf(bCloudUpload, "erlaubt", "nicht erlaubt") & "<br/>")
                            StrBody.Append("Speicherlimit erreicht: " & vbTab & IIf(bCloudLimit, "ja", "nein"))
                            StrBody.Append("</p>")

                            StrBody.Append("<p>")
                            ' The local counts here are limited to rows with Flag_Service=1,
                            ' unlike the totals above.
                            StrBody.Append("Beobachtungen in lokaler Datenbank: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblDaten", "Flag_Service=1", 0, Nothing, True), 0) & "<br/>")
                            StrBody.Append("Orte und Gebiete in lokaler Datenbank: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Service=1", 0, Nothing, True), 0) & "<br/>")
                            StrBody.Append("Beobachter in lokaler Datenbank: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND Flag_Service=1", 0, Nothing, True), 0) & "<br/>")
                            StrBody.Append("Herkünfte in lokaler Datenbank: " & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oItem.Application.NetObjects.Access.DCount(oItem.Application.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0 AND Flag_Service=1", 0, Nothing, True), 0) & "<br/>")
                            StrBody.Append("</p>")


                            ' The account is set before GetNumInCloud, which reads counts from the
                            ' cloud.
                            oCloud.Account_UserName = oItem.Cloud_UserName
                            oCloud.Account_Password = oItem.Cloud_Password
                            StrBody.Append("<p>")

                            StrBody.Append("Beobachtungen in Cloud Datenbank: " & oCloud.GetNumInCloud("tblDaten") & "<br/>")
                            StrBody.Append("Orte und Gebiete in Cloud Datenbank: " & oCloud.GetNumInCloud("tblGeometrie") & "<br/>")
                            StrBody.Append("Beobachter in Cloud Datenbank: " & oCloud.GetNumInCloud("tblBeobachter") & "<br/>")
                            StrBody.Append("Herkünfte in Cloud Datenbank: " & oCloud.GetNumInCloud("tblHerkunft") & "<br/>")
                            StrBody.Append("</p>")
                        End If

                    End If
                End If
            Next
            '4.0.1 erweitert
            myMessage = New System.Net.Mail.MailMessage()

            myMessage.From = New System.Net.Mail.MailAddress(NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt(""))
            myMessage.To.Add(New System.Net.Mail.MailAddress(NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt("")))

            myMessage.Subject = "MultiBaseCS Service Konfiguration"
            ' The body is HTML, matching the tags appended to StrBody.
            myMessage.IsBodyHtml = True
            myMessage.Body = StrBody.ToString

            myMessage.Attachments.Add(New System.Net.Mail.Attachment(TempFilename))

            cred = New System.Net.NetworkCredential
            cred.UserName = NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt("")
            cred.Password = NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt("")

            ' Sends over port 587 with SSL enabled, authenticating with the credentials in cred.
            mySmtpClient = New System.Net.Mail.SmtpClient("smtp.melrevik.de", 587)
            mySmtpClient.EnableSsl = True
            mySmtpClient.Credentials = cred

            mySmtpClient.Send(myMessage)

            MessageBox.Show("Die MultiBaseCS Service-Protokolle wurden erfolgreich versendet.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Throw New Exception("Die Service-Protokolle konnten nicht gesendet werden." & vbNewLine & "(Fehlercode: -99)", ex)
        Finally
            ' The message holds the zip open until it is disposed; an error while zipping leaves the zip open.
            myMessage?.Dispose()
            mySmtpClient?.Dispose()
            objZip?.Close()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region

#Region "F o r m s . E v e n t s"

    ''' <summary>
    ''' Loads everything in a fixed order: folders, service status, XML file, shared section
    ''' controls, proxy, then the grid. The shared controls must be filled before FillList, because
    ''' the SelectionChanged at the end of FillList calls SaveDataToXML, which reads those controls
    ''' back into _ServiceItems.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim bResult As Boolean = False
        'Diese Prozedur liest die Daten in die Quick-Zugriffs Liste.
        Try

            Cursor.Current = Cursors.WaitCursor

            _LoadInProgress = True
            WriteToEventLog("Konfiguration gestartet", EventLogEntryType.Information)

            ' Must precede ReadDataFromXML, because BasePath accepts the registry path only once
            ' the service folder exists.
            CheckDataFolders()

            UpdateServiceStatus()

            bResult = ReadDataFromXML()

            'Grundeinstellungen Protokoll übergeben
            Service_LogProperties.Error_SendMail = _ServiceItems.Error_SendMail
            ' These shared values live in _ServiceItems; SaveDataToXML copies them back from the
            ' controls on every save.
            Service_LogProperties.Error_SendMail_EMail = _ServiceItems.Error_SendMail_EMail
            Service_LogProperties.Error_SendMail_Sender = _ServiceItems.Error_SendMail_Sender

            Service_Datenpflege_Common.LoadSelectedItemData(_ServiceItems)

            Service_LogProperties.LoadSelectedItemData(_ServiceItems)

            Service_ProxySettings.Modus = _ServiceItems.ProxyProperties.ProxyType
            Service_ProxySettings.Passwort = _ServiceItems.ProxyProperties.Password
            Service_ProxySettings.Port = _ServiceItems.ProxyProperties.Port
            Service_ProxySettings.Adresse = _ServiceItems.ProxyProperties.URL
            Service_ProxySettings.Benutzer = _ServiceItems.ProxyProperties.UserName

            ' Applies the stored proxy before any configuration is loaded or tested.
            _App.Proxy.SetProxy(_ServiceItems.ProxyProperties)

            'Listview aktualisieren
            FillList()

            'Test ob eine Application-GUID vorhanden ist
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(NORNERIO.Standard.Components.clsGlobalFunctions.GetApplicationGUID("MultiBaseCS", "")) Then
                ' Only a warning; loading continues without the GUID.
                MessageBox.Show("Die Kennung für die Anwendung MultiBaseCS (GUID_Application) kann nicht ermittelt werden.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' FillList sets and clears _LoadInProgress itself, so its closing SelectionChanged has
            ' already loaded the focused configuration by this point.
            _LoadInProgress = False

        Catch ex As Exception
            WriteToEventLog("Error: MBCS_Service_Config.frmMain.frmMain_Load: " & ex.Message, EventLogEntryType.Error)
            ' Logged to the event log, then re-thrown wrapped, so a load failure surfaces to the
            ' code that shows the form.
            Throw New Exception("Die MultiBaseCS Service-Konfiguration konnte nicht geladen werden.", ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saves the visible section and the whole file on every close, then the window state; nothing
    ''' is saved while loading is still in progress.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        'Änderungen speichern

        If _LoadInProgress Then
            Exit Sub
        End If

        If Not _LoadedItem Is Nothing Then
            SaveSelectedItemData()
        End If

        SaveDataToXML()

        Dim oControls As New clsControls

        oControls.SaveFormStatus(Me, _AppTitle, Me.Name)

    End Sub

#End Region

#Region "Quick-Zugriffs Liste.Events"
    'Neue Datenbank hinzufügen
    Private Sub AddDataBase()
        ' Offers the databases of the local SQL Server instance named by strInstance. The service
        ' is found by display name, a stopped or paused service can be started on request, and
        ' only accessible databases with a table named like the instance are listed. The chosen
        ' connection string becomes a new configuration, which is then selected.
        Dim objServer As Server
        Dim objDB As Microsoft.SqlServer.Management.Smo.Database
        Dim objService As System.ServiceProcess.ServiceController
        Dim ServiceArray() As System.ServiceProcess.ServiceController
        Const strInstance As String = "MultiBaseCS"
        Dim strService As String = ""
        Dim blnSQLExists As Boolean = False
        ' Stays True unless the matched service is stopped, stopping, pausing or paused; start
        ' pending and running count as running.
        Dim blnServiceRunning As Boolean = True

        Dim oInputForm As NORNERIO.Standard.Components.Forms.DevEx.frmInput
        Dim blnCanAddItems As Boolean = False
        Dim strDatabase As String = ""
        Dim oNewDataBase As clsMBCSServiceItem

        ServiceArray = ServiceController.GetServices()

        For Each objService In ServiceArray
            ' The comparison ignores case and surrounding spaces; for example the display name
            ' "sql server (MultiBaseCS)" matches.
            If objService.DisplayName.Trim().ToUpper() = ("SQL Server (" & strInstance & ")").Trim().ToUpper() Then
                strService = objService.ServiceName
                blnSQLExists = True
                Select Case objService.Status
                    Case ServiceControllerStatus.Stopped, ServiceControllerStatus.StopPending, ServiceControllerStatus.PausePending, ServiceControllerStatus.Paused
                        blnServiceRunning = False
                End Select
                Exit For
            End If
        Next

        oInputForm = New NORNERIO.Standard.Components.Forms.DevEx.frmInput
        With oInputForm
            .Title = My.Application.Info.Title
            .HeaderText = "Lokale Datenbank auswählen"
            .InputType = NORNERIO.Standard.Components.Forms.DevEx.frmInput.eInputType.Combo
            .ClearItems()
            ' "-" is the value of the no-selection entry, which the dialog result check treats as
            ' cancel.
            .AddItem("-", "- keine Auswahl -")
        End With

        If Not blnSQLExists Then
            MessageBox.Show("Es konnte kein lokaler SQL Server mit der Instanz «" & strInstance & "» gefunden werden.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If blnSQLExists Then
            If Not blnServiceRunning Then
                If MessageBox.Show("Der Dienst «SQL Server (" & strInstance & ")» wird derzeit nicht ausgeführt." & vbNewLine & vbNewLine & "Möchten Sie, dass MultiBaseCS versucht, den Dienst zu starten?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    ' The outcome of the start attempt is not checked; the database enumeration
                    ' below runs either way.
                    NORNERIO.Standard.Components.clsGlobalFunctions.StartService(strService)
                End If
            End If

            ' Connects with SQL Server authentication to <machine name>\<instance>; SMO opens the
            ' connection when Databases is first enumerated.
            objServer = New Server(System.Environment.MachineName & "\" & strInstance)

            With objServer.ConnectionContext
                .LoginSecure = False
                .Login = "sa"
                .Password = "<SA_PASSWORD>"
            End With

            For Each objDB In objServer.Databases
                If Not objDB.IsAccessible Then
                    Continue For
                End If
                If objDB.Name.Trim() = "" Then
                    Continue For
                End If
                ' Databases without a table named like the instance are skipped, so unrelated
                ' databases on the same instance are not offered.
                If Not objDB.Tables.Contains("MultiBaseCS") Then
                    Continue For
                End If

                ' The home database gets a fixed display text; every other database is shown under
                ' its own name with the same connection string pattern.
                If objDB.Tables.Contains("MultiBaseCS_Home") AndAlso objDB.Name.Trim() = "MultiBaseCS_Home" Then
                    oInputForm.AddItem("Provider=SQLOLEDB.1;Password=<DB_PASSWORD>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & objDB.Name.Trim() & ";Data Source=Localhost\" & strInstance, "MultiBaseCS Home-Datenbank")
                    blnCanAddItems = True
                Else
                    oInputForm.AddItem("Provider=SQLOLEDB.1;Password=<DB_PASSWORD>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & objDB.Name.Trim() & ";Data Source=Localhost\" & strInstance, objDB.Name)
                    blnCanAddItems = True
                End If
            Next
        End If

        If Not blnCanAddItems Then
            MessageBox.Show("Es konnten keine lokalen MultiBaseCS-Datenbanken gefunden werden.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        oInputForm.Value = "-"

        If oInputForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            strDatabase = CType(oInputForm.Value, String)
            ' An empty value or the no-selection entry ends the method without changes.
            If strDatabase.Trim() = "" OrElse strDatabase.Trim() = "-" Then
                Exit Sub
            End If
            ' Saves the current edits silently before the new item is added, because FillList
            ' below loads the new item into the section controls.
            SaveData(False)
            oNewDataBase = New clsMBCSServiceItem
            With oNewDataBase
                ' Limits the new item to one connection attempt before its values are filled from
                ' the connection string.
                .MaxTryConnectDataBase = 1
                .FromConnectionString(strDatabase)
            End With

            ' The grid is rebuilt and the new item selected only when AddServiceItem reports
            ' success.
            If _ServiceItems.AddServiceItem(oNewDataBase) Then
                'Neue Liste anzeigen und Neuen Eintrag als selektiertes Teil markieren
                FillList(False, oNewDataBase)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Confirms with a singular or plural question, removes every selected configuration by GUID,
    ''' rebuilds the grid, saves silently and updates which controls are enabled.
    ''' </summary>
    Private Sub DeleteDataBaseConfig()
        Dim SelectedItems As New List(Of String)

        If grdViewDataBase.SelectedRowsCount = 0 Then
            Exit Sub
        ElseIf grdViewDataBase.SelectedRowsCount = 1 Then
            If MessageBox.Show("Möchten Sie den markierten Eintrag wirklich löschen?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        ElseIf grdViewDataBase.SelectedRowsCount > 1 Then
            If MessageBox.Show("Möchten Sie die markierten Einträge wirklich löschen?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' GUIDs are collected before anything is removed, because removals followed by grid
        ' refreshes would invalidate the row handles; negative handles are group rows.
        For Each row As Integer In grdViewDataBase.GetSelectedRows()
            If row < 0 Then
                Continue For
            End If
            SelectedItems.Add(grdViewDataBase.GetRowCellValue(row, "GUID"))
        Next

        For Each itm As String In SelectedItems
            For Each ServiceItem As clsMBCSServiceItem In _ServiceItems.ServiceItems
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(ServiceItem.GUID_Item, itm) Then
                    ' Leaving the inner loop right after Remove is required, because For Each over
                    ' a list that was just changed throws on the next step.
                    _ServiceItems.ServiceItems.Remove(ServiceItem)
                    Exit For
                End If
            Next
        Next

        ' FillList focuses the first row and returns to Bearbeitung, and through SelectionChanged
        ' loads that row.
        FillList()

        SaveData(False)

        CheckStatusEnabled()

    End Sub
    ''' <summary>
    ''' Saves everything so the service starts with the current configuration, then runs "sc start"
    ''' through cmd.exe with the runas verb, which asks for elevation through UAC. The process is
    ''' not awaited; the status is read after two seconds and again in Finally, so it can still show
    ''' a pending state.
    ''' </summary>
    Private Sub ServiceStart()
        Dim oProcess As Process
        Dim processInfo As ProcessStartInfo
        Try

            If _LoadInProgress Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            If Not _LoadedItem Is Nothing Then
                SaveSelectedItemData()
            End If

            SaveDataToXML()

            DevPanel.Text = "Versuche Dienst zu starten ..."
            statusService.Caption = "Versuche Dienst zu starten ..."

            processInfo = New ProcessStartInfo

            With processInfo
                .FileName = "cmd.exe"
                ' The service name is spelled out here and matches _AppTitle; renaming the service
                ' needs both places changed.
                .Arguments = " /C SC start MBCS_Service"
                .WindowStyle = ProcessWindowStyle.Hidden
                ' UseShellExecute must be True for the runas verb to request elevation.
                .UseShellExecute = True
                .Verb = "runas"
            End With

            oProcess = New Process

            With oProcess
                .EnableRaisingEvents = True
                .StartInfo = processInfo
                .Start()
            End With

            System.Threading.Thread.Sleep(2000)

            UpdateServiceStatus()

            Service_LogItems.RefreshLogs()

        Catch ex As Exception
            WriteToEventLog("Error: MBCS_Service_Config.frmMain.ServiceStart: " & ex.Message, EventLogEntryType.Error)

            ' Errors are told apart by localized message text: access denied shows the
            ' administrator hint, a cancelled UAC prompt ends silently, anything else is re-thrown
            ' wrapped. Messages in another language fall into the re-throw branch.
            If ex.Message.Contains("Zugriff verweigert") Then
                MessageBox.Show("Der Dienst kann nicht gestartet werden, da Sie keine Administratorrechte besitzen." & vbNewLine & vbNewLine & "Bitte starten Sie die MultiBaseCS Service-Konfiguration mit Administratorrechten neu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf ex.Message.Contains("Der Vorgang wurde durch den Benutzer abgebrochen") Then
                Exit Sub
            Else
                Throw New Exception("Der MultiBaseCS Service konnte nicht gestartet werden.", ex)
            End If
        Finally
            Cursor.Current = Cursors.Default
            UpdateServiceStatus()
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as ServiceStart with "sc stop"; the log list is not refreshed afterwards.
    ''' </summary>
    Private Sub ServiceStop()
        Dim oProcess As Process
        Dim processInfo As ProcessStartInfo

        Try
            Cursor.Current = Cursors.WaitCursor

            If Not _LoadedItem Is Nothing Then
                SaveSelectedItemData()
            End If

            SaveDataToXML()

            DevPanel.Text = "Versuche Dienst zu beenden ..."
            statusService.Caption = "Versuche Dienst zu beenden ..."

            processInfo = New ProcessStartInfo

            With processInfo
                .FileName = "cmd.exe"
                .Arguments = " /C SC stop MBCS_Service"
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = True
                .Verb = "runas"
            End With

            oProcess = New Process

            With oProcess
                .EnableRaisingEvents = True
                .StartInfo = processInfo
                .Start()
            End With

            System.Threading.Thread.Sleep(2000)

            UpdateServiceStatus()

        Catch ex As Exception
            WriteToEventLog("Error: MBCS_Service_Config.frmMain.ServiceStop: " & ex.Message, EventLogEntryType.Error)

            If ex.Message.Contains("Zugriff verweigert") Then
                MessageBox.Show("Der Dienst kann nicht beendet werden, da Sie keine Administratorrechte besitzen." & vbNewLine & vbNewLine & "Bitte starten Sie die MultiBaseCS Service-Konfiguration mit Administratorrechten neu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf ex.Message.Contains("Der Vorgang wurde durch den Benutzer abgebrochen") Then
                Exit Sub
            Else
                Throw New Exception("Der MultiBaseCS Service konnte nicht beendet werden.", ex)
            End If
        Finally
            Cursor.Current = Cursors.Default
            UpdateServiceStatus()
        End Try
    End Sub
    ''' <summary>
    ''' Runs "sc stop" and then "sc start" as two separate elevated processes, two seconds apart;
    ''' the start is issued without waiting for the stop to finish.
    ''' </summary>
    Private Sub ServiceReStart()
        Dim oProcess As Process
        Dim processInfo As ProcessStartInfo

        Try
            If _LoadInProgress Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            If Not _LoadedItem Is Nothing Then
                SaveSelectedItemData()
            End If

            SaveDataToXML()

            DevPanel.Text = "Versuche Dienst zu beenden ..."
            statusService.Caption = "Versuche Dienst zu beenden ..."

            processInfo = New ProcessStartInfo

            With processInfo
                .FileName = "cmd.exe"
                .Arguments = " /C SC stop MBCS_Service"
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = True
                .Verb = "runas"
            End With

            oProcess = New Process

            With oProcess
                .EnableRaisingEvents = True
                .StartInfo = processInfo
                .Start()
            End With

            System.Threading.Thread.Sleep(2000)

            DevPanel.Text = "Versuche Dienst zu starten ..."
            statusService.Caption = "Versuche Dienst zu starten ..."

            processInfo = New ProcessStartInfo

            With processInfo
                .FileName = "cmd.exe"
                .Arguments = " /C SC start MBCS_Service"
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = True
                .Verb = "runas"
            End With

            oProcess = New Process

            With oProcess
                .EnableRaisingEvents = True
                .StartInfo = processInfo
                .Start()
            End With

            ' DoEvents before and after the pause lets the form repaint the status texts while the
            ' UI thread sleeps.
            Application.DoEvents()
            System.Threading.Thread.Sleep(2000)
            Application.DoEvents()

            UpdateServiceStatus()

            Service_LogItems.RefreshLogs()

        Catch ex As Exception
            WriteToEventLog("Error: MBCS_Service_Config.frmMain.ServiceReStart: " & ex.Message, EventLogEntryType.Error)

            If ex.Message.Contains("Zugriff verweigert") Then
                MessageBox.Show("Der Dienst kann nicht neu gestartet werden, da Sie keine Administratorrechte besitzen." & vbNewLine & vbNewLine & "Bitte starten Sie die MultiBaseCS Service-Konfiguration mit Administratorrechten neu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf ex.Message.Contains("Der Vorgang wurde durch den Benutzer abgebrochen") Then
                Exit Sub
            Else
                Throw New Exception("Der MultiBaseCS Service konnte nicht neu gestartet werden.", ex)
            End If
        Finally
            Cursor.Current = Cursors.Default
            UpdateServiceStatus()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Shows task dialogs requested by the Cloud control with this form as owner and an OK button.
    ''' </summary>
    Private Sub Service_Cloud_DoShowTaskDialog(WindowTitle As String, MainInstruction As String, Icon As Microsoft.Samples.TaskDialogIcon, Content As String) Handles Service_Cloud.DoShowTaskDialog
        NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, WindowTitle, MainInstruction, Icon, Content, Microsoft.Samples.TaskDialogCommonButtons.OK, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
    End Sub

    ''' <summary>
    ''' Answers the Cloud control's request through ByRef parameters: the proxy is applied to the
    ''' form's application first, then the shared proxy object and the web connection option of the
    ''' Bearbeitung control are handed back.
    ''' </summary>
    Private Sub Service_Cloud_CloudCheck(ByRef oProxy As clsProxyProperties, ByRef IsCheckWebConnection As Boolean) Handles Service_Cloud.CloudCheck
        _App.Proxy.SetProxy(_ServiceItems.ProxyProperties)

        oProxy = _ServiceItems.ProxyProperties
        IsCheckWebConnection = Service_Bearbeitung.chkWebConnectionCheck.Checked
    End Sub

    ''' <summary>
    ''' Writes under the source _AppTitle, registering it in the given log first when it does not
    ''' exist yet. Any failure, including missing rights to create the source, returns False instead
    ''' of throwing, so callers inside Catch blocks are not interrupted.
    ''' </summary>
    Public Function WriteToEventLog(ByVal Entry As String, Optional ByVal EventType As System.Diagnostics.EventLogEntryType = System.Diagnostics.EventLogEntryType.Information, Optional ByVal LogName As String = "Application") As Boolean
        Dim oEventLog As New System.Diagnostics.EventLog
        Try
            If Not System.Diagnostics.EventLog.SourceExists(_AppTitle) Then
                System.Diagnostics.EventLog.CreateEventSource(_AppTitle, LogName)
            End If

            oEventLog.Source = _AppTitle
            oEventLog.WriteEntry(Entry, EventType)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Controls.Events.Properties"
    ''' <summary>
    ''' Order matters: the edits of the old section are saved while _SelectedSection still names it,
    ''' then the file is written, and only then the new section is selected and loaded.
    ''' </summary>
    Private Sub lstProperties_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProperties.SelectedIndexChanged
        If _LoadInProgress Then
            Exit Sub
        End If

        If Not _LoadedItem Is Nothing Then
            SaveSelectedItemData()
        End If

        SaveDataToXML()
        ' SelectedItem is read only after the save, because saving refreshes the section icons but
        ' leaves the list selection unchanged.
        Dim Item As DevExpress.XtraEditors.Controls.ImageListBoxItem = CType(lstProperties.SelectedItem, DevExpress.XtraEditors.Controls.ImageListBoxItem)

        SelectSection(CType(Item.Tag, eSection))
        LoadSelectedItemData()
        RefreshSectionImages()
    End Sub
    ''' <summary>
    ''' Forwards grid selection changes; FillList calls the same method directly once its own refill
    ''' is finished.
    ''' </summary>
    Private Sub grdViewDataBase_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles grdViewDataBase.SelectionChanged
        SelectionChanged()
    End Sub
    ''' <summary>
    ''' Saves the edits of the previously loaded configuration into it, writes the file, and then
    ''' loads the configuration of the focused row; with no selected row, or a GUID that matches no
    ''' configuration, the controls are cleared and _LoadedItem becomes Nothing.
    ''' </summary>
    Private Sub SelectionChanged()
        Dim oItem As clsMBCSServiceItem
        Dim GUID_Item As String = ""


        If _LoadInProgress Then
            Exit Sub
        End If

        If Not _LoadedItem Is Nothing Then
            SaveSelectedItemData()
        End If

        SaveDataToXML()

        ' Enable states follow the new selection before any data is loaded.
        CheckStatusEnabled()

        If grdViewDataBase.GetSelectedRows.Count = 0 Then
            ClearData()
            _LoadedItem = Nothing
            RefreshButtons()
            Exit Sub
        Else
            ' The focused row decides which configuration is loaded, even when several rows are
            ' selected.
            GUID_Item = grdViewDataBase.GetRowCellValue(grdViewDataBase.FocusedRowHandle, "GUID")
            oItem = GetServiceItemFromGUID_Item(GUID_Item)
            If oItem Is Nothing Then
                ClearData()
                _LoadedItem = Nothing
                RefreshButtons()
            Else
                _LoadedItem = oItem

                'Proxy setzen
                _LoadedItem.Application.Proxy.SetProxy(_ServiceItems.ProxyProperties)

                LoadSelectedItemData()
                RefreshSectionImages()
            End If
        End If
    End Sub
#End Region

#Region ".Events.ServiceItems"
    Private Sub _ServiceItems_AddErrorLog(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, ByVal ErrNumber As Integer, ByVal ErrLine As Integer, ByVal DebugInfo As String) Handles _ServiceItems.AddErrorLog
        ' Reports errors of the configuration collection to the Windows event log as source,
        ' module and procedure followed by the message.
        WriteToEventLog("Error: " & ErrSource & "." & ErrModul & "." & ErrProcedur & ": " & ErrMessage, EventLogEntryType.Error)
    End Sub
#End Region

#Region ".Events.Service_LogProperties"
    Private Sub Service_LogProperties_SendProtokolle() Handles Service_LogProperties.SendProtokolle
        ' The log settings control asks for the logs to be sent; SendProtokolle asks for
        ' confirmation first.
        SendProtokolle()
    End Sub
#End Region

#Region ".Help"
    Private Sub ShowHelp()
        ' Sets the application type before opening help, with the context chosen by the last
        ' SelectSection.
        _App.Version.AppType = eAppType.MBCS_Service
        _App.System.ShowHelp(_HelpContext, "")
    End Sub
#End Region

    ''' <summary>
    ''' Works like AddDataBase, except that the connection string comes from a connection dialog; an
    ''' empty string ends the method without changes.
    ''' </summary>
    Private Sub AddDataBaseForm()
        Dim DataBaseFrm As NORNERIO.Standard.Components.Forms.DevEx.frmConnectionString
        Dim DataBaseConnect As String = ""

        DataBaseFrm = New NORNERIO.Standard.Components.Forms.DevEx.frmConnectionString

        If DataBaseFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            DataBaseConnect = DataBaseFrm.ConnectionString
            If DataBaseConnect.Trim() = "" Then
                Exit Sub
            End If
            ' Saves silently before the new item is added, so the edits of the current
            ' configuration survive FillList.
            SaveData(False)
            Dim NewDataBase As New clsMBCSServiceItem
            With NewDataBase
                .MaxTryConnectDataBase = 1
                .FromConnectionString(DataBaseConnect)
            End With

            If _ServiceItems.AddServiceItem(NewDataBase) Then
                'Neue Liste anzeigen und Neuen Eintrag als selektiertes Teil markieren
                FillList(False, NewDataBase)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Tests the connection string of the loaded configuration by opening and closing a connection,
    ''' with the wait cursor shown during the attempt and reset on both outcomes.
    ''' </summary>
    Private Sub Service_Bearbeitung_CheckConnection() Handles Service_Bearbeitung.CheckConnection
        Dim oAccess As New NORNERIO.Standard.Components.clsAccess

        Dim db As Object

        MyBase.UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        ' DoEvents makes the wait cursor appear before the possibly slow connection attempt.
        Application.DoEvents()

        Try
            db = oAccess.ConnectDataBase_ConnectionString(_LoadedItem.ConnectionString, False)
            oAccess.OpenConnection(db)
            oAccess.CloseConnection(db, True)

            MyBase.UseWaitCursor = False
            Cursor = Cursors.Default

            Application.DoEvents()

            MessageBox.Show("Das Testen der Verbindung war erfolgreich.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MyBase.UseWaitCursor = False
            Cursor = Cursors.Default

            Application.DoEvents()

            Dim strMessage As String = ""

            ' The inner exception's message is preferred; the outer message is used only when
            ' there is no inner exception or its message is blank.
            If strMessage.Trim() = "" AndAlso ex.InnerException IsNot Nothing Then
                strMessage = ex.InnerException.Message.Trim()
            End If

            If strMessage.Trim() = "" AndAlso ex IsNot Nothing Then
                strMessage = ex.Message.Trim()
            End If

            If strMessage.Trim() <> "" Then
                MessageBox.Show("Das Testen der Verbindung war nicht erfolgreich." & vbNewLine & vbNewLine & strMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Das Testen der Verbindung war nicht erfolgreich.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Moves the configuration of the focused row one place up in ServiceItems, which is the
    ''' processing order. When the item is first, or no item matches so ItemIndex stays 0, nothing
    ''' changes. Example: moving C in [A, B, C] removes index 2 and inserts at 1, giving [A, C, B].
    ''' </summary>
    Private Sub DataBaseUp()
        Dim GUID_Item As String = ""
        Dim ItemIndex As Integer
        Dim ItemValue As clsMBCSServiceItem
        If grdViewDataBase.SelectedRowsCount = 0 Then Exit Sub

        GUID_Item = grdViewDataBase.GetRowCellValue(grdViewDataBase.FocusedRowHandle, "GUID")

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Item) Then Exit Sub

        For i As Integer = 0 To _ServiceItems.ServiceItems.Count - 1
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_ServiceItems.ServiceItems(i).GUID_Item, GUID_Item) Then
                ItemIndex = i
                Exit For
            End If
        Next

        If ItemIndex = 0 Then
            Exit Sub
        End If

        ItemValue = _ServiceItems.ServiceItems.Item(ItemIndex)
        _ServiceItems.ServiceItems.RemoveAt(ItemIndex)
        _ServiceItems.ServiceItems.Insert(ItemIndex - 1, ItemValue)

        ' Preserving the selection keeps the moved item focused and the current section shown.
        FillList(PreserveSelection:=True)
    End Sub
    ''' <summary>
    ''' Moves the configuration of the focused row one place down; the last item stays put. Example:
    ''' moving A in [A, B, C] gives [B, A, C]; moving B removes it, leaving two items, so Count
    ''' equals ItemIndex + 1 and B is appended, giving [A, C, B].
    ''' </summary>
    Private Sub DataBaseDown()
        Dim GUID_Item As String = ""
        Dim ItemIndex As Integer
        Dim ItemValue As clsMBCSServiceItem
        If grdViewDataBase.SelectedRowsCount = 0 Then Exit Sub

        GUID_Item = grdViewDataBase.GetRowCellValue(grdViewDataBase.FocusedRowHandle, "GUID")

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Item) Then Exit Sub

        For i As Integer = 0 To _ServiceItems.ServiceItems.Count - 1
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_ServiceItems.ServiceItems(i).GUID_Item, GUID_Item) Then
                ItemIndex = i
                Exit For
            End If
        Next

        If ItemIndex = _ServiceItems.ServiceItems.Count - 1 Then
            Exit Sub
        End If

        ItemValue = _ServiceItems.ServiceItems.Item(ItemIndex)
        _ServiceItems.ServiceItems.RemoveAt(ItemIndex)
        If _ServiceItems.ServiceItems.Count = ItemIndex + 1 Then
            _ServiceItems.ServiceItems.Add(ItemValue)
        Else
            _ServiceItems.ServiceItems.Insert(ItemIndex + 1, ItemValue)
        End If

        FillList(PreserveSelection:=True)
    End Sub

#Region ".Events.Service_Werbeo"
    ''' <summary>
    ''' Both mapping controls save silently whenever their mapping changes.
    ''' </summary>
    Public Sub Service_Werbeo_MappingChanged() Handles Service_Werbeo_Export.MappingChanged, Service_Werbeo_Import.MappingChanged
        'Daten speichern
        SaveData(False)
    End Sub
#End Region

    ''' <summary>
    ''' Runs one processing pass in this process: saves the configuration, closes any log window
    ''' from an earlier run, creates the service object with the program version and calls
    ''' StartWork. Log lines raised during the run open and fill _LogItems through
    ''' _MBCSService_AddLogItem.
    ''' </summary>
    Private Sub ServiceDoWork()
        SaveData(False)

        ' A log window left from an earlier run is closed before the new run starts.
        If Not _LogItems Is Nothing Then
            _LogItems.Close()
        End If
        If Not _LogItems Is Nothing Then
            _LogItems.Dispose()
        End If
        _LogItems = Nothing


        _MBCSService = New NORNERIO.MultiBaseCS.Interfaces.MBCSService
        _MBCSService.Version_Major = My.Application.Info.Version.Major
        _MBCSService.Version_Minor = My.Application.Info.Version.Minor
        _MBCSService.Version_Build = My.Application.Info.Version.Build

        _MBCSService.StartWork()

        If Not _LogItems Is Nothing Then
            _LogItems.AddLog(Now.ToLongTimeString & ": Bearbeitung beendet")
        End If

        ' Cleared before the window is closed, so _LogItems_FormClosing finds no running work and
        ' does not cancel the close.
        _MBCSService = Nothing

        If Not _LogItems Is Nothing Then
            _LogItems.Close()
        End If
        If Not _LogItems Is Nothing Then
            _LogItems.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Ein Protokolleintrag wurde hinzugefügt
    ''' </summary>
    ''' <param name="LogText"></param>
    ''' <remarks></remarks>
    Private Sub _MBCSService_AddLogItem(ByVal LogText As String) Handles _MBCSService.AddLogItem
        ' The window is created on the first log line, 800 by 700 pixels and owned by this form.
        If _LogItems Is Nothing Then

            _LogItems = New NORNERIO.Standard.Components.Forms.frmShowLogsSimple
            _LogItems.Width = 800
            _LogItems.Height = 700
            _LogItems.IsCaptionVisible = False
            _LogItems.Heading = "MultiBaseCS-Service Bearbeitung"
            _LogItems.Show(Me)
        End If
        _LogItems.AddLog(LogText)
        ' Processes pending window messages so each new log line is painted as it arrives.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Closing the log window while work is running asks the service object to cancel and keeps the
    ''' window open; ServiceDoWork closes it once StartWork returns.
    ''' </summary>
    Private Sub _LogItems_FormClosing(sender As Object, e As FormClosingEventArgs) Handles _LogItems.FormClosing
        If Not _MBCSService Is Nothing Then
            If _MBCSService.IsInWork Then
                _MBCSService.CancelWork()
                e.Cancel = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Polls the service state on each timer tick so the buttons follow state changes made outside
    ''' this form.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        Application.DoEvents()
        UpdateServiceStatus()
    End Sub

End Class
