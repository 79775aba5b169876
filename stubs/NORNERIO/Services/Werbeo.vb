' Replaces the vendor's own NORNERIO libraries (not available here): the Werbeo portal client, answering from the data file named by WERBEO_DATA (unset or missing: the portal can't be reached), and its taxon search dialog.
Imports System.Xml.Linq

Namespace NORNERIO.MultiBaseCS.BaseClasses

    Public Class clsREST_Werbeo_Survey
        Public Property id As Integer
        Public Property name As String
        Public Property IsMultiBaseCSSurvey As Boolean
    End Class

    ''' <summary>
    ''' Werbeo portal. CheckLoginData signs the account in and hands out a session token; portals and
    ''' surveys are those of the signed-in account, taxa are read per portal with a valid token.
    ''' </summary>
    Public Class clsREST_Werbeo
        Private Shared _Tokens As New HashSet(Of String)
        Private _Account As XElement = Nothing

        Public Property TimeOut As Integer = 10000

        Public Sub New(ByVal oApplication As clsApplication)
        End Sub

        Private Shared Function LoadData() As XElement
            Dim f As String = Environment.GetEnvironmentVariable("WERBEO_DATA")
            If String.IsNullOrEmpty(f) OrElse Not IO.File.Exists(f) Then Throw New Net.WebException("Das Portal WerBeo ist nicht erreichbar.")
            Return XDocument.Load(f).Root
        End Function

        ''' <summary>A session token for a valid account, "" otherwise.</summary>
        Public Function CheckLoginData(ByVal Username As String, ByVal Password As String) As String
            _Account = LoadData().Elements("Account").FirstOrDefault(Function(a) String.Equals(a.@Email, Username, StringComparison.OrdinalIgnoreCase) AndAlso a.@Password = Password)
            If _Account Is Nothing Then Return ""
            Dim sToken As String = Guid.NewGuid.ToString("N")
            SyncLock _Tokens
                _Tokens.Add(sToken)
            End SyncLock
            Return sToken
        End Function

        Private Function Portals() As IEnumerable(Of XElement)
            If _Account Is Nothing Then Return New List(Of XElement)
            Dim sIDs() As String = _Account.@Portals.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Return LoadData().Elements("Portal").Where(Function(p) sIDs.Contains(p.@ID))
        End Function

        ''' <summary>Portal name to portal ID.</summary>
        Public Function GetPortals() As SortedList(Of String, Integer)
            Dim lst As New SortedList(Of String, Integer)
            For Each p As XElement In Portals()
                lst(p.@Name) = CInt(p.@ID)
            Next
            Return lst
        End Function

        ''' <summary>Survey name to survey.</summary>
        Public Function GetSurveys(ByVal ID_Portal As Integer) As SortedList(Of String, clsREST_Werbeo_Survey)
            Dim lst As New SortedList(Of String, clsREST_Werbeo_Survey)
            For Each p As XElement In Portals().Where(Function(x) CInt(x.@ID) = ID_Portal)
                For Each s As XElement In p.Elements("Survey")
                    lst(s.@Name) = New clsREST_Werbeo_Survey With {.id = CInt(s.@ID), .name = s.@Name, .IsMultiBaseCSSurvey = CBool(s.@MultiBaseCS)}
                Next
            Next
            Return lst
        End Function

        Private Function Taxa(ByVal SessionToken As String, ByVal ID_Portal As Integer) As IEnumerable(Of XElement)
            If Not _Tokens.Contains(SessionToken) Then Throw New UnauthorizedAccessException("Die Sitzung am Portal WerBeo ist ungültig.")
            Return LoadData().Elements("Portal").Where(Function(p) CInt(p.@ID) = ID_Portal).Elements("Taxon")
        End Function

        ''' <summary>Taxon name to TaxonID for every taxon whose name contains the search text.</summary>
        Public Function GetTaxons(ByVal SessionToken As String, ByVal ID_Portal As Integer, ByVal Suchwert As String) As SortedList(Of String, Integer)
            Dim lst As New SortedList(Of String, Integer)
            For Each t As XElement In Taxa(SessionToken, ID_Portal)
                If t.@Name.IndexOf(Suchwert, StringComparison.OrdinalIgnoreCase) >= 0 AndAlso Not lst.ContainsKey(t.@Name) Then lst.Add(t.@Name, CInt(t.@ID))
            Next
            Return lst
        End Function

        Public Function GetTaxonName(ByVal SessionToken As String, ByVal ID_Portal As Integer, ByVal TaxonID As Integer) As String
            Dim t As XElement = Taxa(SessionToken, ID_Portal).FirstOrDefault(Function(x) CInt(x.@ID) = TaxonID)
            Return If(t Is Nothing, "", t.@Name)
        End Function

        ''' <summary>
        ''' The ID of the one accepted taxon with this name, else 0. SynonymIds then holds the accepted IDs of
        ''' synonyms of that name or the IDs of several accepted taxa of that name (empty: no taxon found).
        ''' </summary>
        Public Function GetTaxonID(ByVal SessionToken As String, ByVal ID_Portal As Integer, ByVal Artname As String, ByRef SynonymIds As SortedSet(Of String)) As Integer
            Dim lstHits As List(Of XElement) = Taxa(SessionToken, ID_Portal).Where(Function(t) String.Equals(t.@Name, Artname.Trim, StringComparison.OrdinalIgnoreCase)).ToList
            Dim lstAccepted As List(Of XElement) = lstHits.Where(Function(t) t.@AcceptedID Is Nothing).ToList
            SynonymIds = New SortedSet(Of String)
            If lstAccepted.Count = 1 Then Return CInt(lstAccepted(0).@ID)
            For Each t As XElement In lstHits
                SynonymIds.Add(If(t.@AcceptedID, t.@ID))
            Next
            Return 0
        End Function
    End Class

End Namespace

Namespace NORNERIO.MultiBaseCS.UserControls

    ''' <summary>Search dialog for a Werbeo taxon: lists the portal's taxa whose name contains the search text.</summary>
    Public Class frmSearchArtenWerbeo
        Inherits System.Windows.Forms.Form

        Private ReadOnly txtSuchwert As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly cmdSuchen As New Button With {.Text = "Suchen", .Dock = DockStyle.Right}
        Private ReadOnly lstTaxa As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False, .HideSelection = False}
        Private ReadOnly cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Right}
        Private ReadOnly cmdCancel As New Button With {.Text = "Abbrechen", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

        Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Public Property InitSuchwert As String = ""
        Public Property SessionToken As String = ""
        Public Property ID_Portal As Integer
        Public Property TaxonID As Integer

        Public Sub New()
            Dim pnlTop As New Panel With {.Dock = DockStyle.Top, .Height = 32, .Padding = New Padding(4)}
            Dim pnlBottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 32, .Padding = New Padding(4)}
            pnlTop.Controls.AddRange({txtSuchwert, cmdSuchen})
            pnlBottom.Controls.AddRange({cmdOK, cmdCancel})
            lstTaxa.Columns.Add("Taxon-ID", 80)
            lstTaxa.Columns.Add("Taxon", 320)
            Controls.AddRange({lstTaxa, pnlTop, pnlBottom})
            Size = New Size(460, 400)
            StartPosition = FormStartPosition.CenterParent
            AcceptButton = cmdSuchen
            CancelButton = cmdCancel
            AddHandler cmdSuchen.Click, Sub() Suchen()
            AddHandler cmdOK.Click, Sub() Uebernehmen()
            AddHandler lstTaxa.DoubleClick, Sub() Uebernehmen()
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            txtSuchwert.Text = InitSuchwert
            Suchen()
        End Sub

        Private Sub Suchen()
            lstTaxa.Items.Clear()
            If txtSuchwert.Text.Trim = "" Then Exit Sub
            For Each t In New NORNERIO.MultiBaseCS.BaseClasses.clsREST_Werbeo(Application).GetTaxons(SessionToken, ID_Portal, txtSuchwert.Text.Trim)
                lstTaxa.Items.Add(New ListViewItem({CStr(t.Value), t.Key}) With {.Tag = t.Value})
            Next
            If lstTaxa.Items.Count > 0 Then lstTaxa.Items(0).Selected = True
        End Sub

        Private Sub Uebernehmen()
            If lstTaxa.SelectedItems.Count = 0 Then Exit Sub
            TaxonID = CInt(lstTaxa.SelectedItems(0).Tag)
            DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace
