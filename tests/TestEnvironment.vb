' Test helpers: the stand-ins' settings, a fresh data folder per test, the main window, the stand-in database and the answering of modal dialogs.
Imports System.Reflection
Imports MBCS_Service_Config

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestEnvironment
    ''' <summary>The stand-in database (MBCS_TEST_DB names another one made from the same schema).</summary>
    Public ReadOnly DbName As String = If(Environment.GetEnvironmentVariable("MBCS_TEST_DB"), "mbcs")
    Public ReadOnly PgConnection As String = "Provider=PostgreSQL;Data Source=localhost;Initial Catalog=" & DbName & ";User ID=mbcs;Password=mbcs"
    Public ReadOnly Root As String = FindRoot()
    Public ScmDir As String

    Private Function FindRoot() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "stubs", "MultiBaseCS.sql"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>A new data folder (PUBLIC), a service folder with the stopped MultiBaseCS Service and the hosts of stubs/bin, as README's start command sets them.</summary>
    Public Function NewDataFolder() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "mbcs-test-" & Guid.NewGuid.ToString("N"))
        ScmDir = Path.Combine(sFolder, "scm")
        Directory.CreateDirectory(Path.Combine(sFolder, "public"))
        Directory.CreateDirectory(ScmDir)
        SetService("MBCS_Service", "MultiBaseCS Service", "Stopped")
        Environment.SetEnvironmentVariable("PUBLIC", Path.Combine(sFolder, "public"))
        Environment.SetEnvironmentVariable("SCM_DIR", ScmDir)
        Environment.SetEnvironmentVariable("MBCS_CLOUD_DATA", Path.Combine(Root, "stubs", "data", "CloudAccounts.xml"))
        Environment.SetEnvironmentVariable("WERBEO_DATA", Path.Combine(Root, "stubs", "data", "Werbeo.xml"))
        Dim sBin As String = Path.Combine(Root, "stubs", "bin")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(sBin) Then Environment.SetEnvironmentVariable("PATH", sBin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Directory.SetCurrentDirectory(sBin)
        Return Path.Combine(sFolder, "public")
    End Function

    Public Sub SetService(ByVal Name As String, ByVal DisplayName As String, ByVal Status As String)
        File.WriteAllLines(Path.Combine(ScmDir, Name), {"DisplayName=" & DisplayName, "Status=" & Status})
    End Sub

    Public Function ServiceStatus(ByVal Name As String) As String
        Return File.ReadAllLines(Path.Combine(ScmDir, Name)).First(Function(l) l.StartsWith("Status=")).Substring(7)
    End Function

    Public Function ConfigFile() As String
        Return Path.Combine(Environment.GetEnvironmentVariable("PUBLIC"), "melrevik GmbH", "MBCS_Service", "Config", "Config.xml")
    End Function

    ''' <summary>The main window as My.MyApplication creates and shows it (its Load reads Config.xml).</summary>
    Public Function ShowMain() As frmMain
        Dim oForm As New frmMain
        oForm.Show()
        Application.DoEvents()
        Return oForm
    End Function

    Public Sub CloseMain(ByVal oForm As frmMain)
        oForm.Close()
        oForm.Dispose()
        Application.DoEvents()
    End Sub

    ''' <summary>All controls below a parent.</summary>
    Public Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Clicks the visible ribbon button with this caption.</summary>
    Public Sub ClickRibbon(ByVal oForm As frmMain, ByVal Caption As String)
        Dim oButton As Button = AllControls(oForm.RibbonControl).OfType(Of Button).First(Function(b) b.Text.Replace(vbNewLine, " ") = Caption)
        oButton.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the action; each modal dialog that opens meanwhile is handed to the next handler (none left: it is cancelled). Returns each dialog's caption and text.</summary>
    Public Function WithDialogs(ByVal Action As Action, ParamArray Handlers As Action(Of Form)()) As List(Of String)
        Dim oTexts As New List(Of String)
        Dim oSeen As New HashSet(Of Form)
        Dim oQueue As New Queue(Of Action(Of Form))(Handlers)
        Dim oTimer As New Timer With {.Interval = 150}
        AddHandler oTimer.Tick, Sub()
                                    oSeen.RemoveWhere(Function(x) Not x.Visible) ' a dialog shown again is answered again
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal AndAlso f.Visible AndAlso oSeen.Add(f) Then
                                            oTexts.Add(DialogText(f))
                                            If oQueue.Count > 0 Then oQueue.Dequeue()(f) Else f.DialogResult = DialogResult.Cancel
                                        End If
                                    Next
                                End Sub
        oTimer.Start()
        Try
            Action()
            Application.DoEvents()
        Finally
            oTimer.Stop()
            oTimer.Dispose()
        End Try
        Return oTexts
    End Function

    Public Function Answer(ByVal Result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = Result
    End Function

    ''' <summary>The caption and the texts of a dialog (a message box keeps its text in a field).</summary>
    Private Function DialogText(ByVal f As Form) As String
        Dim oField As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim sText As String = If(oField IsNot Nothing, CStr(oField.GetValue(f)), String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
        Return f.Text & ": " & sText
    End Function

    ''' <summary>Loads the stand-in schema anew into the PostgreSQL database mbcs.</summary>
    Public Sub ResetDatabase()
        Using con As New Npgsql.NpgsqlConnection("Host=localhost;Database=" & DbName & ";Username=mbcs;Password=mbcs")
            con.Open()
            Using cmd As New Npgsql.NpgsqlCommand(File.ReadAllText(Path.Combine(Root, "stubs", "MultiBaseCS.sql")), con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Scalar(ByVal Sql As String) As Object
        Using con As New Npgsql.NpgsqlConnection("Host=localhost;Database=" & DbName & ";Username=mbcs;Password=mbcs")
            con.Open()
            Using cmd As New Npgsql.NpgsqlCommand(Sql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
