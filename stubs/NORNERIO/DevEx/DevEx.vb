' Replaces the vendor's own NORNERIO libraries (not available here): NORNERIO.Standard.DevEx ribbon and accordion helpers.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraBars.Ribbon
Imports NORNERIO.Standard.RessourcenFiles

Namespace NORNERIO.Standard.DevEx
    ''' <summary>Builds a ribbon (tabs, groups, buttons, style menu) and finds its buttons by their menu constant.</summary>
    Public Class clsRibbon
        ''' <summary>The skins of the style menu; the values are the Ids of its items (kept in the registry).</summary>
        Public Enum eStyles
            BlueColors = 2001
            DarkColors = 2002
            LightColors = 2003
        End Enum

        Private ReadOnly _Ribbon As RibbonControl
        Private ReadOnly _Buttons As New Dictionary(Of Integer, BarButtonItem)
        Private ReadOnly _Ressourcen As New clsRessourcen

        Public Sub New(ByVal Ribbon As RibbonControl)
            _Ribbon = Ribbon
        End Sub

        Public Function AddTab(ByVal Caption As String, ByVal Id As Integer, ByVal Name As String, ByVal KeyTip As String, ByVal AccessibleName As String, ByVal AccessibleDescription As String, ByVal Role As AccessibleRole, ByVal Visible As Boolean) As RibbonPage
            Dim oPage As New RibbonPage With {.Name = Name, .Text = Caption, .Visible = Visible}
            _Ribbon.Pages.Add(oPage)
            Return oPage
        End Function

        Public Function AddGroup(ByVal Page As RibbonPage, ByVal Caption As String, ByVal Id As Integer, ByVal Description As String, ByVal Visible As Boolean) As RibbonPageGroup
            Dim oGroup As New RibbonPageGroup With {.Text = Caption, .Visible = Visible}
            Page.AddGroup(oGroup)
            Return oGroup
        End Function

        Public Sub AddBigButton(ByVal Group As RibbonPageGroup, ByVal Caption As String, ByVal Id As Integer, ByVal HelpId As Integer, ByVal Icon16 As eIcons16, ByVal Icon32 As eIcons32, ByVal Description As String, ByVal Title As String, ByVal Shortcut As Keys, ByVal KeyTip As String, ByVal Visibility As BarItemVisibility, ByVal Enabled As Boolean, ByVal Handler As ItemClickEventHandler)
            AddButton(Group, Caption, Id, Icon16, Icon32, Description, Title, Shortcut, Visibility, Enabled, Handler, True)
        End Sub

        Public Sub AddSmallButton(ByVal Group As RibbonPageGroup, ByVal Caption As String, ByVal Id As Integer, ByVal HelpId As Integer, ByVal Icon16 As eIcons16, ByVal Icon32 As eIcons32, ByVal Description As String, ByVal Title As String, ByVal Shortcut As Keys, ByVal KeyTip As String, ByVal Visibility As BarItemVisibility, ByVal Enabled As Boolean, ByVal Handler As ItemClickEventHandler)
            AddButton(Group, Caption, Id, Icon16, Icon32, Description, Title, Shortcut, Visibility, Enabled, Handler, False)
        End Sub

        Private Sub AddButton(ByVal Group As RibbonPageGroup, ByVal Caption As String, ByVal Id As Integer, ByVal Icon16 As eIcons16, ByVal Icon32 As eIcons32, ByVal Description As String, ByVal Title As String, ByVal Shortcut As Keys, ByVal Visibility As BarItemVisibility, ByVal Enabled As Boolean, ByVal Handler As ItemClickEventHandler, ByVal Large As Boolean)
            Dim oButton As New BarButtonItem With {.Caption = Caption, .Id = Id, .Visibility = Visibility, .Enabled = Enabled}
            oButton.Glyph = _Ressourcen.GetImage(Icon16)
            oButton.LargeGlyph = _Ressourcen.GetImage(Icon32)
            oButton.Large = Large
            oButton.Shortcut = Shortcut
            oButton.Hint = If(String.IsNullOrEmpty(Title), "", Title & vbNewLine) & Description
            AddHandler oButton.ItemClick, Handler
            _Buttons(Id) = oButton
            _Ribbon.Items.Add(oButton)
            Group.AddItem(oButton)
        End Sub

        ''' <summary>Adds a big drop-down button listing one item per skin (eStyles); a click on an item runs Handler.</summary>
        Public Sub AddStyleMenu(ByVal Group As RibbonPageGroup, ByVal Handler As ItemClickEventHandler)
            Dim oMenu As New BarButtonItem With {.Caption = "Stil", .Hint = "Wählt das Farbschema des Programms."}
            oMenu.Large = True
            oMenu.LargeGlyph = Swatches(32, [Enum].GetValues(GetType(eStyles)).Cast(Of eStyles).Select(Function(s) GetRibbonStyle(s).AccentColor).ToArray())
            For Each eStyle As eStyles In [Enum].GetValues(GetType(eStyles))
                Dim oSkin As SkinStyle = GetRibbonStyle(eStyle)
                Dim oItem As New BarButtonItem With {.Caption = oSkin.Name, .Id = eStyle}
                oItem.Glyph = Swatches(16, {oSkin.AccentColor, oSkin.BackColor})
                AddHandler oItem.ItemClick, Handler
                _Buttons(eStyle) = oItem
                _Ribbon.Items.Add(oItem)
                oMenu.DropDownItems.Add(oItem)
            Next
            _Ribbon.Items.Add(oMenu)
            Group.AddItem(oMenu)
        End Sub

        ''' <summary>An image of coloured stripes (the skins' colours).</summary>
        Private Shared Function Swatches(ByVal Size As Integer, ByVal Colors As Color()) As Image
            Dim oBitmap As New Bitmap(Size, Size)
            Using g As Graphics = Graphics.FromImage(oBitmap)
                Dim w As Integer = (Size - 2) \ Colors.Length
                For i As Integer = 0 To Colors.Length - 1
                    Using oBrush As New SolidBrush(Colors(i))
                        g.FillRectangle(oBrush, 1 + i * w, 1, w, Size - 2)
                    End Using
                Next
                g.DrawRectangle(Pens.Gray, 0, 0, Size - 1, Size - 1)
            End Using
            Return oBitmap
        End Function

        ''' <summary>The Id of the clicked item.</summary>
        Public Function GetMenuConstants(ByVal sender As Object, ByVal e As EventArgs) As Integer
            If TypeOf e Is ItemClickEventArgs Then Return CType(e, ItemClickEventArgs).Item.Id
            If TypeOf sender Is BarItem Then Return CType(sender, BarItem).Id
            Return 0
        End Function

        Public Function GetButton(ByVal Constant As Integer) As BarButtonItem
            Dim oButton As BarButtonItem = Nothing
            _Buttons.TryGetValue(Constant, oButton)
            Return oButton
        End Function

        ''' <summary>The skin of a style constant; Nothing for other constants.</summary>
        Public Function GetRibbonStyle(ByVal Constant As Integer) As SkinStyle
            Select Case Constant
                Case eStyles.BlueColors : Return SkinStyle.Blue
                Case eStyles.DarkColors : Return SkinStyle.Dark
                Case eStyles.LightColors : Return SkinStyle.Light
                Case Else : Return Nothing
            End Select
        End Function

        Public Property ButtonIsChecked(ByVal Constant As Integer) As Boolean
            Get
                Return GetButton(Constant).Down
            End Get
            Set(ByVal value As Boolean)
                GetButton(Constant).Down = value
            End Set
        End Property
    End Class

    ''' <summary>Adds context buttons to accordion elements.</summary>
    Public Class clsAccordion
        Private ReadOnly _Ressourcen As New clsRessourcen

        Public Sub AddSmallButton(ByVal Element As AccordionControlElement, ByVal Caption As String, ByVal Id As Guid, ByVal HelpId As Integer, ByVal Icon16 As eIcons16, ByVal Icon32 As eIcons32, ByVal Description As String, ByVal Title As String, ByVal Shortcut As Keys, ByVal KeyTip As String, ByVal Visibility As DevExpress.Utils.ContextItemVisibility, ByVal Enabled As Boolean, ByVal Handler As EventHandler)
            Dim oButton As New AccordionContextButton With {.Id = Id, .Visibility = Visibility}
            oButton.Image = _Ressourcen.GetImage(Icon16)
            oButton.Hint = If(String.IsNullOrEmpty(Title), "", Title & vbNewLine) & Description
            oButton.Enabled = Enabled
            AddHandler oButton.Click, Handler
            Element.ContextButtons.Add(oButton)
        End Sub
    End Class
End Namespace
