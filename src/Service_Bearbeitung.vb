' Shows and edits the settings of one service configuration item (clsMBCSServiceItem) in
' designer-built controls. ClearData fills in defaults, LoadSelectedItemData copies an item into
' the controls, and SaveSelectedItemData writes the control values back into an item. Clearing,
' loading and toggling chkWorkTime all end in CheckEnabled, so the time fields follow that
' checkbox. The connection test is not run here: the button only raises CheckConnection for a
' subscriber to handle.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Service_Bearbeitung

#Region "Ereignisse"

    ''' <summary>
    ''' Carries no arguments, so a subscriber must find out for itself which configuration to test.
    ''' </summary>
    Public Event CheckConnection()

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Standard Konstruktor
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SetAccessibilityProperties()
    End Sub

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' The labelled text boxes take separate label and box texts. The checkboxes reuse their
    ''' caption as the accessible name, so changing a caption also changes what screen readers
    ''' announce.
    ''' </summary>
    Private Sub SetAccessibilityProperties()

        ' Checkbox zur Aktivierung der Bearbeitung
        chkDoWork.AccessibleName = "Bearbeitung aktivieren"
        chkDoWork.AccessibleDescription = "Aktiviert die Abarbeitung der ausgewählten Konfiguration"

        ' Beschreibungstextfeld
        txtBeschreibung.AccessibleNameLabel = "Beschreibung"
        txtBeschreibung.AccessibleNameTextBox = "Beschreibung Datenbankkonfiguration"
        txtBeschreibung.AccessibleDescriptionLabel = "Beschreibung für die festgelegte Datenbankverbindung"
        txtBeschreibung.AccessibleDescriptionTextBox = "Tragen Sie hier eine Beschreibung für die festgelegte " &
                                                       "Datenbankverbindung ein"

        ' Timeout
        txtTimeout.AccessibleNameLabel = "Command-Timeout"
        txtTimeout.AccessibleNameTextBox = "Command-Timeout Textbox"
        txtTimeout.AccessibleDescriptionLabel = "Command-Timeout in Sekunden"
        txtTimeout.AccessibleDescriptionTextBox = "Tragen Sie hier ein Command-Timeout für die Datenbankoperationen" &
                                                  " in Sekunden ein"

        ' Checkbox für Internetverbindung
        chkWebConnectionCheck.AccessibleRole = AccessibleRole.CheckButton
        chkWebConnectionCheck.AccessibleName = chkWebConnectionCheck.Text
        chkWebConnectionCheck.AccessibleDescription = "Prüft vor der Abarbeitung der ausgewählten Konfiguration, " &
                                                       "ob eine Internetverbindung besteht."

        ' Checkbox für Bearbeitung in Arbeitszeiten
        chkWorkTime.AccessibleRole = AccessibleRole.CheckButton
        chkWorkTime.AccessibleName = chkWorkTime.Text
        chkWorkTime.AccessibleDescription = "Legt fest, ob die Abarbeitung der ausgewählten Konfiguration nur zu " &
                                            "bestimmten Zeiten erfolgt."

        ' Zeitfelder
        TimeStart.AccessibleRole = AccessibleRole.Text
        TimeStart.AccessibleName = "Textfeld für Bearbeitungsbeginn"
        TimeStart.AccessibleDescription = "Legen Sie hier fest, wann die Abarbeitung der ausgewählten Konfiguration" &
                                          " starten soll."

        TimeEnde.AccessibleRole = AccessibleRole.Text
        TimeEnde.AccessibleName = "Textfeld für Bearbeitungsende"
        TimeEnde.AccessibleDescription = "Legen Sie hier fest, wann die Abarbeitung der ausgewählten " &
                                         "Konfiguration enden soll."

        ' Verbindungstest-Button
        cmdCheckConnection.AccessibleRole = AccessibleRole.PushButton
        cmdCheckConnection.AccessibleName = "Verbindung testen"
        cmdCheckConnection.AccessibleDescription = "Prüft, ob eine Verbindung zur ausgewählten MultiBaseCS " &
                                                   "Datenbank hergestellt werden kann."

    End Sub

    ''' <summary>
    ''' Löscht die Daten und setzt alle Operationseinstellungen zurück. Gleichzeitig wird hierbei überprüft,
    ''' ob alle Einstellungen veränerbar sind (Enable-Eigenschaft).
    ''' </summary>
    ''' <remarks>Wird zusätzlich der Enable-Status überprüft</remarks>
    Public Sub ClearData()
        ' Defaults are a 06:00 to 21:00 window and a timeout of 180 seconds, with all options off.
        chkDoWork.Checked = False
        chkWebConnectionCheck.Checked = False
        chkWorkTime.Checked = False
        chkDoWorkerItems.Checked = False
        TimeStart.TimeOnly = TimeOnly.Parse("06:00")
        TimeEnde.TimeOnly = TimeOnly.Parse("21:00")
        txtBeschreibung.Value = ""
        txtTimeout.Value = "180"

        ' Setting chkWorkTime.Checked to False raises CheckedChanged only if the value actually
        ' changes. This explicit call also disables the time fields when the box was already
        ' unchecked.
        CheckEnabled()
    End Sub

    ''' <summary>
    ''' Lädt die Operationsdaten.
    ''' </summary>
    ''' <remarks>Wird zusätzlich der Enable-Status überprüft</remarks>
    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        ' oLoadedItem must not be Nothing, since every line dereferences it.
        chkDoWork.Checked = oLoadedItem.DoWork
        chkWebConnectionCheck.Checked = oLoadedItem.DoCheckWebConnection
        ' DoWork_AtNight is bound to chkWorkTime, and SaveSelectedItemData writes it back from the
        ' same checkbox.
        chkWorkTime.Checked = oLoadedItem.DoWork_AtNight
        chkDoWorkerItems.Checked = oLoadedItem.DoWork_WorkItems
        ' The start and end times are stored as strings and parsed here. A string that
        ' TimeOnly.Parse cannot read throws before the remaining fields are loaded.
        TimeStart.TimeOnly = TimeOnly.Parse(oLoadedItem.DoWork_StartTime)
        TimeEnde.TimeOnly = TimeOnly.Parse(oLoadedItem.DoWork_EndTime)
        txtBeschreibung.Value = oLoadedItem.Beschreibung
        txtTimeout.Value = CStr(oLoadedItem.DataBase_Timeout)

        ' A Static local in an instance method exists once per control instance. Repeated loads
        ' reuse one ToolTip, and SetToolTip replaces its text instead of adding another.
        Static oToolTip As New ToolTip()
        oToolTip.SetToolTip(txtBeschreibung,
                            "Geben Sie optional eine Beschreibung für Ihre Konfiguration an."
       )

        ' Needed because the loaded DoWork_AtNight value may equal the current checkbox state, in
        ' which case no CheckedChanged fires.
        CheckEnabled()
    End Sub

    ''' <summary>
    ''' Speichert die Operationsdaten.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)
        oLoadedItem.DoWork = chkDoWork.Checked
        oLoadedItem.DoWork_AtNight = chkWorkTime.Checked
        oLoadedItem.DoCheckWebConnection = chkWebConnectionCheck.Checked
        oLoadedItem.DoWork_WorkItems = chkDoWorkerItems.Checked
        ' The times are saved even while the time fields are disabled, so a window entered earlier
        ' is kept when chkWorkTime is off.
        oLoadedItem.DoWork_StartTime = TimeStart.TimeOnly.ToString
        oLoadedItem.DoWork_EndTime = TimeEnde.TimeOnly.ToString
        oLoadedItem.Beschreibung = txtBeschreibung.Value

        ' A non-numeric entry is silently ignored: for "abc" the item keeps its previous timeout,
        ' while "240" stores 240.
        If clsGlobalFunctions.IsNumber(txtTimeout.Value) Then
            oLoadedItem.DataBase_Timeout = CInt(txtTimeout.Value)
        End If
    End Sub

    ''' <summary>
    ''' Löst das Ereignis zum Überprüfen der Verbindung aus.
    ''' </summary>
    Private Sub cmdCheckConnection_Click(sender As Object, e As EventArgs) Handles cmdCheckConnection.Click
        ' Only raises the event; the actual test happens in the subscriber.
        RaiseEvent CheckConnection()
    End Sub

    ''' <summary>
    ''' Prüft, ob checkbox für Bearbeitung in best. zeitlichem Rahmen ausgelöst wurde.
    ''' </summary>
    Private Sub chkWorkTime_CheckedChanged(sender As Object, e As EventArgs) Handles chkWorkTime.CheckedChanged
        ' Keeps the time fields in step whenever the user toggles the checkbox.
        CheckEnabled()
    End Sub

    ''' <summary>
    ''' Regelt, welche Einstellungen veränderbar sind.
    ''' </summary>
    Private Sub CheckEnabled()
        ' Disabling the time controls only blocks editing; their values stay and are still read by
        ' SaveSelectedItemData.
        TimeStart.Enabled = chkWorkTime.Checked
        TimeEnde.Enabled = chkWorkTime.Checked
        lblTimeStart.Enabled = chkWorkTime.Checked
        lblTimeEnde.Enabled = chkWorkTime.Checked
    End Sub

#End Region

End Class
