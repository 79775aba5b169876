Imports System.Runtime.InteropServices
Imports MBCS_Service_Config
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Tests that drive frmMain through its ribbon buttons, status bar, property list and dialogs. Each
''' test starts from NewDataFolder, and the service state lives in the text file under ScmDir that
''' SetService writes and ServiceStatus reads.
''' </summary>
Public Class ServiceTests

    ' The hosts' output (hh.exe, explorer.exe) goes to this process's stdout: it is sent to a file meanwhile.
    <DllImport("libc")> Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function
    ''' <summary>
    ''' dup2 makes the second descriptor refer to the first one's open file, so 1 and 2 (stdout and
    ''' stderr) can be pointed at the temp file and later restored from the saved copies.
    ''' </summary>
    <DllImport("libc")> Private Shared Function dup2(ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    End Function
    ''' <summary>
    ''' Closes the saved duplicates once they have been restored; otherwise each HostOutput call
    ''' would leave two descriptors open.
    ''' </summary>
    <DllImport("libc")> Private Shared Function close(ByVal fd As Integer) As Integer
    End Function

    ''' <summary>Runs the action and returns what started processes wrote to stdout until Expected shows (or 10 s).</summary>
    Private Shared Function HostOutput(ByVal Action As Action, ByVal Expected As String) As String
        ' GetTempFileName creates the empty file, which is why FileMode.Open below succeeds.
        Dim sFile As String = Path.GetTempFileName()
        Dim sText As String = ""
        ' FileShare.ReadWrite lets File.ReadAllText in the loop read the file while this stream
        ' still holds it open for writing.
        Using fs As New FileStream(sFile, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            ' The copies of 1 and 2 are taken first so the Finally block can restore them; the
            ' redirection is process-wide, so anything else printed during the wait also lands in
            ' the file.
            Dim iSaved As Integer = dup(1), iSavedErr As Integer = dup(2)
            ' The stream's handle value is passed to libc as a file descriptor.
            dup2(fs.SafeFileHandle.DangerousGetHandle().ToInt32(), 1)
            dup2(fs.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
            Try
                Action()
                ' The 10 s deadline starts after Action has returned.
                Dim t As Date = Now.AddSeconds(10)
                Do
                    ' Pumping messages lets the form's handlers and timers run while the test
                    ' waits for the host's output.
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                    ' The whole file is reread every 100 ms; if Expected never appears, the wait
                    ' costs about 10 s and the last text read is returned.
                    sText = File.ReadAllText(sFile)
                Loop Until sText.Contains(Expected) OrElse Now > t
            Finally
                ' Restoring in Finally returns stdout and stderr to their targets even when Action
                ' or the read throws.
                dup2(iSaved, 1)
                dup2(iSavedErr, 2)
                close(iSaved)
                close(iSavedErr)
            End Try
        End Using
        Return sText
    End Function

    Private Shared Function Status(ByVal oForm As frmMain) As String
        ' statusService is a non-public field, so it is fetched by reflection and its Caption is
        ' read late-bound through CallByName.
        Return CallByName(GetType(frmMain).GetField("statusService", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm), "Caption", CallType.Get)
    End Function

    Private Shared Function ButtonEnabled(ByVal oForm As frmMain, ByVal Caption As String) As Boolean
        ' Ribbon captions may span two lines, so vbNewLine becomes a space before comparing; First
        ' throws if no button matches.
        Return AllControls(oForm.RibbonControl).OfType(Of Button).First(Function(b) b.Text.Replace(vbNewLine, " ") = Caption).Enabled
    End Function

    Private Shared Function Buttons(ByVal oForm As frmMain) As String
        ' Encodes the enabled state of start, restart and stop, in that order; e.g. only start
        ' enabled gives "1,0,0".
        Return String.Join(",", {"Service starten", "Service neustarten", "Service beenden"}.Select(Function(c) If(ButtonEnabled(oForm, c), "1", "0")))
    End Function

    ''' <summary>
    ''' Waits while still pumping messages so the form's own timers keep firing, which Thread.Sleep
    ''' alone would block.
    ''' </summary>
    Private Shared Sub WaitSeconds(ByVal Seconds As Double)
        Dim t As Date = Now.AddSeconds(Seconds)
        Do While Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Private Shared Function LogFolder() As String
        ' PUBLIC is reset by NewDataFolder, so this points into the current test's temp folder.
        Return Path.Combine(Environment.GetEnvironmentVariable("PUBLIC"), "melrevik GmbH", "MBCS_Service", "Protokolle")
    End Function

    ''' <summary>
    ''' Only the service file changes here and no button is clicked, so the status and buttons must
    ''' follow it through the form's own polling within 3.5 s.
    ''' </summary>
    <Fact>
    Public Sub StatusBarAndButtonsFollowTheServiceAndTheTimer()
        ' NewDataFolder writes MBCS_Service as Stopped, so only the start button is expected to be
        ' enabled.
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        Try
            Assert.Contains("Dienst beendet", Status(oForm))
            Assert.Equal("1,0,0", Buttons(oForm))
            SetService("MBCS_Service", "MultiBaseCS Service", "Running")
            WaitSeconds(3.5)
            Assert.Contains("Dienst gestartet", Status(oForm))
            Assert.Equal("0,1,1", Buttons(oForm))
            ' Removing the file makes the service absent, which disables all three buttons.
            File.Delete(Path.Combine(ScmDir, "MBCS_Service"))
            WaitSeconds(3.5)
            Assert.Contains("ist nicht vorhanden", oForm.DevPanel.Text)
            Assert.Equal("0,0,0", Buttons(oForm))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    ''' <summary>
    ''' An empty list from WithDialogs means the click opened no modal dialog.
    ''' </summary>
    <Fact>
    Public Sub ServiceStartRestartStopRunCmdOnTheServiceFolder()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        Try
            Assert.Empty(WithDialogs(Sub() ClickRibbon(oForm, "Service starten")))
            Assert.Equal("Running", ServiceStatus("MBCS_Service"))
            Assert.Contains("Dienst gestartet", Status(oForm))
            ' After the first start the configuration file must exist in the data folder.
            Assert.True(File.Exists(ConfigFile()))
            Assert.Empty(WithDialogs(Sub() ClickRibbon(oForm, "Service neustarten")))
            Assert.Equal("Running", ServiceStatus("MBCS_Service"))
            Assert.Empty(WithDialogs(Sub() ClickRibbon(oForm, "Service beenden")))
            Assert.Equal("Stopped", ServiceStatus("MBCS_Service"))
            Assert.Contains("Dienst beendet", Status(oForm))
            Assert.Equal("1,0,0", Buttons(oForm))
            ' Without cmd.exe at hand the start fails with the code's own error.
            Directory.SetCurrentDirectory(Path.GetTempPath())
            ' NewDataFolder had made stubs/bin the current directory; from the temp folder the
            ' start fails, and the error escapes the click instead of opening a dialog.
            Dim ex = Assert.ThrowsAny(Of Exception)(Sub() ClickRibbon(oForm, "Service starten"))
            Assert.Equal("Der MultiBaseCS Service konnte nicht gestartet werden.", ex.Message)
            ' A failed start leaves the service file at Stopped.
            Assert.Equal("Stopped", ServiceStatus("MBCS_Service"))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub LocalDatabaseNeedsTheSqlServerServiceAndEndsInTheCodesMessage()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        Try
            ' With no SQL Server service file only one message appears.
            Dim oTexts = WithDialogs(Sub() ClickRibbon(oForm, "Lokale MultiBaseCS Datenbank hinzufügen"))
            Assert.Contains("Es konnte kein lokaler SQL Server mit der Instanz «MultiBaseCS» gefunden werden.", Assert.Single(oTexts))
            ' A stopped SQL Server service: the code offers to start it, then asks SMO, which finds no server here.
            SetService("MSSQL$MULTIBASECS", "SQL Server (MultiBaseCS)", "Stopped")
            Dim oError As Exception = Nothing
            ' The exception is caught inside the action so it cannot escape WithDialogs, which
            ' keeps the collected texts available for the assertions.
            oTexts = WithDialogs(Sub()
                                     Try
                                         ClickRibbon(oForm, "Lokale MultiBaseCS Datenbank hinzufügen")
                                     Catch ex As Exception
                                         oError = ex
                                     End Try
                                 End Sub, Answer(DialogResult.Yes))
            ' The first dialog, answered Yes, asks about the stopped service; the check below
            ' shows that the code then started it.
            Assert.Contains("wird derzeit nicht ausgeführt", oTexts(0))
            Assert.Equal("Running", ServiceStatus("MSSQL$MULTIBASECS"))
            ' Under Mono SMO's SQL client fails at once (it calls Windows APIs): the error leaves AddDataBase for the program's error dialog.
            Assert.Contains("Microsoft.SqlServer.Management.Smo.Server", oError.ToString())
            ' The error leaves the click as an exception rather than as a second dialog, so only
            ' one text is recorded.
            Assert.Single(oTexts)
            ' The failed attempt adds no row to the database grid.
            Assert.Equal(0, oForm.grdViewDataBase.RowCount)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub TestRunShowsItsLinesAndClosingTheWindowCancelsIt()
        NewDataFolder()
        ' Reloads the schema so every test run works on the same tables.
        ResetDatabase()
        Dim oItems As New clsMBCSServiceItems
        ' Enough databases that the run outlasts several ticks of the test's timer.
        For i As Integer = 1 To 20
            ' Both flags are set so every database produces a connection line and a Datenpflege
            ' step.
            Dim oItem As New clsMBCSServiceItem With {.DoWork = True, .DoWork_Datenpflege = True}
            ' All 20 items point at the same database.
            oItem.FromConnectionString(PgConnection)
            oItems.ServiceItems.Add(oItem)
        Next
        ' The Config folder is created here because the file must exist before ShowMain, whose
        ' Load reads it.
        Directory.CreateDirectory(Path.GetDirectoryName(ConfigFile()))
        Assert.True(oItems.SaveDataToXML(ConfigFile()))
        Dim oForm As frmMain = ShowMain()
        Try
            ' A full run: each database's lines, then the window closes.
            Dim oRuns As New List(Of List(Of String))
            Dim oCloseAt As String = Nothing
            Dim oTimer As New Timer With {.Interval = 1}
            ' oHooked makes sure each log window gets exactly one FormClosing handler; without it
            ' each tick would add another and one close would be recorded many times.
            Dim oHooked As New HashSet(Of Form)
            AddHandler oTimer.Tick, Sub()
                                        For Each f In Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmShowLogsSimple).ToList()
                                            Dim lst = AllControls(f).OfType(Of ListBox).First()
                                            ' The list lines are copied as the window closes, so
                                            ' the snapshot outlives the window.
                                            If oHooked.Add(f) Then AddHandler f.FormClosing, Sub() oRuns.Add(lst.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToList())
                                            ' While oCloseAt is Nothing the window is left to
                                            ' close itself; once it is "", every line contains it,
                                            ' so the window is closed on the first tick that shows
                                            ' any line.
                                            If oCloseAt IsNot Nothing AndAlso lst.Items.Cast(Of Object).Any(Function(o) o.ToString().Contains(oCloseAt)) Then f.Close()
                                        Next
                                    End Sub
            oTimer.Start()
            ' The asserts right after the click expect it to return only after the run's window
            ' has closed.
            ClickRibbon(oForm, "Service testen")
            Dim oFull = oRuns.Last()
            ' 20 equals the number of items saved above, one connection line each.
            Assert.Equal(20, oFull.Where(Function(l) l.Contains("Verbindung zur Datenbank hergestellt")).Count)
            Assert.Equal(20, oFull.Where(Function(l) l.Contains("Schritt: Datenpflege")).Count)
            Assert.EndsWith("Bearbeitung beendet", oFull.Last())
            Assert.Empty(Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmShowLogsSimple))
            ' Closing the window during the run cancels it; the window closes when the run has ended.
            oRuns.Clear()
            ' An empty string matches any line, so the window is closed as soon as the run has
            ' written something.
            oCloseAt = ""
            ClickRibbon(oForm, "Service testen")
            ' The timer is stopped before the asserts so it no longer touches log windows.
            oTimer.Stop()
            Dim oCancelled = oRuns.Last()
            ' FormClosing fires for the early close and again when the window really closes after
            ' the run, so at least two snapshots exist and the last holds the final lines.
            Assert.True(oRuns.Count >= 2)
            Assert.Contains(oCancelled, Function(l) l.EndsWith("Bearbeitung abgebrochen"))
            ' Fewer than 20 database lines shows the run stopped before reaching every item.
            Assert.True(oCancelled.Where(Function(l) l.Contains("Datenbank: ")).Count < 20)
            Assert.Empty(Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmShowLogsSimple))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub LogSettingsShowTheLogFolderAndSendingZipsTheLogsAndEndsInTheCodesError()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        Try
            File.WriteAllText(Path.Combine(LogFolder(), "Service_1.log"), "Lauf 1")
            ' Selects the property page whose entry contains this text; the DoEvents below lets
            ' the selection handler show it.
            oForm.lstProperties.SelectedIndex = oForm.lstProperties.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString().Contains("Protokoll-Einstellungen"))
            Application.DoEvents()
            ' CanSelect is True only when the button is visible and enabled, so the page must be
            ' on screen.
            Assert.True(oForm.Service_LogProperties.cmdShowProtokolle.CanSelect)
            ' The button starts an external host, and its stdout names the folder and files; the
            ' capture waits until the log file's name appears.
            Dim sOut = HostOutput(Sub() oForm.Service_LogProperties.cmdShowProtokolle.PerformClick(), "Service_1.log")
            Assert.True(sOut.Contains("Ordner: "), sOut)
            Assert.Contains("Service_1.log", sOut)

            ' Answered No: nothing happens; answered Yes: the zip is made, then the mail has no addresses.
            Assert.Contains("Service-Protokolle an den", Assert.Single(WithDialogs(Sub() oForm.Service_LogProperties.cmdSendProtokolle.PerformClick(), Answer(DialogResult.No))))
            Dim sZip As String = Path.Combine(Path.GetTempPath(), "MBCS_Service_Data.zip")
            ' Deleting any earlier zip ensures the zip opened below was made by this click.
            File.Delete(sZip)
            Dim oError As Exception = Nothing
            WithDialogs(Sub()
                            Try
                                oForm.Service_LogProperties.cmdSendProtokolle.PerformClick()
                            Catch ex As Exception
                                oError = ex
                            End Try
                        End Sub, Answer(DialogResult.Yes))
            Assert.NotNull(oError)
            ' The send fails after zipping; its message carries code -99 and wraps an
            ' ArgumentException.
            Assert.Contains("(Fehlercode: -99)", oError.Message)
            Assert.IsType(Of ArgumentException)(oError.InnerException)
            Using z As New ICSharpCode.SharpZipLib.Zip.ZipFile(sZip)
                ' Backslashes in entry names are turned into "/" so Path.GetFileName also strips
                ' folders where "\" is not a separator.
                Dim oNames = z.Cast(Of ICSharpCode.SharpZipLib.Zip.ZipEntry).Select(Function(e) Path.GetFileName(e.Name.Replace("\", "/"))).ToList()
                Assert.Contains("Service_1.log", oNames)
                Assert.Contains("Config.xml", oNames)
            End Using
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub LogSectionListsTheLogFolderAndRefreshesAfterServiceStart()
        Dim sPublic As String = NewDataFolder()
        ' The log folder and Alt.log exist before ShowMain, so the list is filled at load.
        Directory.CreateDirectory(Path.Combine(sPublic, "melrevik GmbH", "MBCS_Service", "Protokolle"))
        File.WriteAllText(Path.Combine(LogFolder(), "Alt.log"), "x")
        Dim oForm As frmMain = ShowMain()
        Try
            ' The entry's text must equal "Protokolle" exactly, unlike the contains-match for the
            ' settings page.
            oForm.lstProperties.SelectedIndex = oForm.lstProperties.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString() = "Protokolle")
            Application.DoEvents()
            Assert.True(oForm.Service_LogItems.Visible)
            Dim oList As ListView = AllControls(oForm.Service_LogItems).OfType(Of ListView).Single()
            Assert.Equal({"Alt.log"}, oList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' Neu.log is written after load and is expected only after the start has refreshed the
            ' list.
            File.WriteAllText(Path.Combine(LogFolder(), "Neu.log"), "y")
            ClickRibbon(oForm, "Service starten")
            ' Assert.Equal compares the sequences in order: Alt.log first, then Neu.log.
            Assert.Equal({"Alt.log", "Neu.log"}, oList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    <Fact>
    Public Sub HelpOpensByButtonAndByF1()
        NewDataFolder()
        Dim oForm As frmMain = ShowMain()
        Try
            ' The help host prints its arguments; the capture waits until ".chm" appears.
            Dim sOut = HostOutput(Sub() ClickRibbon(oForm, "Hilfe"), ".chm")
            Assert.Matches("Hilfe: -mapid \d+ .*MBCS_Service\.chm", sOut)
            ' ProcessCmdKey is protected on Form; invoking its MethodInfo still dispatches to
            ' frmMain's override, and True means F1 was handled.
            Dim oKey = GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            sOut = HostOutput(Sub() Assert.True(CBool(oKey.Invoke(oForm, {New Message(), Keys.F1}))), ".chm")
            Assert.Contains("MBCS_Service.chm", sOut)
        Finally
            CloseMain(oForm)
        End Try
    End Sub

    ''' <summary>
    ''' Exposes the protected OnUnhandledException so a test can raise it directly and read the
    ''' outcome.
    ''' </summary>
    Private Class TestApplication
        Inherits MBCS_Service_Config.My.MyApplication
        Public Function Raise(ByVal ex As Exception) As Boolean
            ' ExitApplication starts as True; Raise returns whatever the handler leaves in it.
            Dim e As New ApplicationServices.UnhandledExceptionEventArgs(True, ex)
            OnUnhandledException(e)
            Return e.ExitApplication
        End Function
    End Class

    <Fact>
    Public Sub UnhandledErrorAsksInTheTaskDialogWhetherToGoOn()
        NewDataFolder()
        Dim oError As Exception = Nothing
        Try
            ' The nested throw gives both the outer error and its cause a stack trace.
            Try
                Throw New IO.IOException("Datei gesperrt")
            Catch ex As Exception
                Throw New Exception("Die Service-Protokolle konnten nicht gesendet werden.", ex)
            End Try
        Catch ex As Exception
            oError = ex
        End Try
        Dim oApp As New TestApplication
        Dim bExit As Boolean
        Dim sDetails As String = ""
        Dim oTexts = WithDialogs(Sub() bExit = oApp.Raise(oError), Sub(f)
                                                                       sDetails = AllControls(f).OfType(Of TextBox).Single().Text
                                                                       ' "Ja" keeps the program running, so Raise returns
                                                                       ' False.
                                                                       AllControls(f).OfType(Of Button).Single(Function(b) b.Text = "Ja").PerformClick()
                                                                   End Sub)
        Assert.False(bExit)
        Assert.StartsWith("MultiBaseCS: ", Assert.Single(oTexts))
        Assert.Contains("Die Service-Protokolle konnten nicht gesendet werden.", oTexts(0))
        Assert.Contains("Möchten Sie die Programmausführung fortsetzen?", oTexts(0))
        ' Line breaks are normalised to CRLF: "a" CR LF "b" becomes "a" CR CR LF "b" and then "a"
        ' CR LF "b" again, while a bare LF becomes CRLF.
        Assert.Contains("Ursache:" & vbCrLf & "Datei gesperrt", oTexts(0).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
        Assert.Contains("Aufrufliste:", sDetails)
        ' The details box holds the call list, which names this test method.
        Assert.Contains("ServiceTests.UnhandledErrorAsksInTheTaskDialogWhetherToGoOn", sDetails)
        oTexts = WithDialogs(Sub() bExit = oApp.Raise(oError), Sub(f) AllControls(f).OfType(Of Button).Single(Function(b) b.Text = "Nein").PerformClick())
        Assert.True(bExit)
        Assert.StartsWith("MultiBaseCS: ", Assert.Single(oTexts))
        ' A cause that was never thrown has no trace: its empty line in the call list is skipped.
        Try
            ' The cause is never thrown, so its StackTrace is Nothing.
            Throw New Exception("Speichern fehlgeschlagen.", New IO.IOException("Datei gesperrt"))
        Catch ex As Exception
            oError = ex
        End Try
        oTexts = WithDialogs(Sub() bExit = oApp.Raise(oError), Sub(f) AllControls(f).OfType(Of Button).Single(Function(b) b.Text = "Ja").PerformClick())
        Assert.False(bExit)
        Assert.Contains("Speichern fehlgeschlagen.", Assert.Single(oTexts))
        ' An error with no trace at all: the plain message box asks.
        oTexts = WithDialogs(Sub() bExit = oApp.Raise(New Exception("Ohne Aufrufliste")), Answer(DialogResult.No))
        Assert.True(bExit)
        Assert.StartsWith("Unbehandelte Ausnahme: ", Assert.Single(oTexts))
    End Sub
End Class
