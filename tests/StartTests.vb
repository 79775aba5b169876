Imports MBCS_Service_Config

''' <summary>
''' Checks that the main window opens on a fresh data folder without any dialog and shows its ribbon
''' groups, database grid, property list and status bar.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsOnEmptyDataFolder()
        Dim sPublic As String = NewDataFolder()
        Dim oForm As frmMain = Nothing
        ' ShowMain runs inside WithDialogs, so any dialog at startup would be recorded and
        ' cancelled; the empty list shows none opened.
        Dim oDialogs = WithDialogs(Sub() oForm = ShowMain())
        Try
            Assert.Empty(oDialogs)
            ' Showing the form creates the Config folder under the new PUBLIC folder.
            Assert.True(Directory.Exists(Path.Combine(sPublic, "melrevik GmbH", "MBCS_Service", "Config")))
            Assert.Contains(oForm.RibbonControl.Pages, Function(p) p.Visible AndAlso p.Text = "Konfiguration")
            Dim oGroups = AllControls(oForm.RibbonControl).Select(Function(c) c.Text).ToList()
            For Each sGroup In {"Konfiguration", "Priorität", "MultiBaseCS Service", "Hilfe", "Speichern"}
                Assert.Contains(sGroup, oGroups)
            Next
            Assert.True(oForm.grdDataBase.Visible)
            Assert.Equal(15, oForm.lstProperties.Items.Count)
            Assert.True(oForm.RibbonStatusBar.Visible)
        Finally
            CloseMain(oForm)
        End Try
    End Sub
End Class
