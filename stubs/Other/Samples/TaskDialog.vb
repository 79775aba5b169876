' Replaces Microsoft.Samples (the task dialog sample), not available here: its enums and a WinForms task dialog.
Namespace Microsoft.Samples
    Public Enum TaskDialogIcon
        None
        Warning
        Information
    End Enum

    ''' <summary>
    ''' Only OK, Yes and No exist here, with the same flag values as Win32's task dialog buttons;
    ''' the real task dialog's Cancel, Retry and Close buttons are missing.
    ''' </summary>
    <Flags>
    Public Enum TaskDialogCommonButtons
        OK = 1
        Yes = 2
        No = 4
    End Enum

    ''' <summary>Modal task dialog: main instruction, content, expandable details, buttons, footer. Result: 1 OK, 6 Yes, 7 No, 2 closed.</summary>
    Friend Class TaskDialogForm
        Inherits Form
        Public Property Result As Integer = 2

        Public Sub New(ByVal WindowTitle As String, ByVal MainInstruction As String, ByVal MainIcon As TaskDialogIcon, ByVal Content As String, ByVal Buttons As TaskDialogCommonButtons, ByVal ExpandedInformation As String, ByVal DialogWidth As UInteger, ByVal Footer As String, ByVal FooterIcon As TaskDialogIcon)
            ' Win32 takes this width in dialog units, scaled by the dialog font, and 0 asks it for
            ' an automatic width. Here the width is multiplied by a fixed 7/4 to give pixels, with
            ' a 360 floor, so 0 and 200 both give 360 and 300 gives 525.
            Dim w = Math.Max(360, CInt(DialogWidth) * 7 \ 4)
            Text = WindowTitle
            Font = SystemFonts.MessageBoxFont
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            AutoSize = True : AutoSizeMode = AutoSizeMode.GrowAndShrink
            BackColor = Color.White
            Dim main = Flow(FlowDirection.TopDown)
            main.Padding = New Padding(10)
            Controls.Add(main)

            Dim head = Flow(FlowDirection.LeftToRight)
            AddIcon(head, MainIcon, 32)
            head.Controls.Add(New Label With {.Text = MainInstruction, .AutoSize = True, .MaximumSize = New Size(w - 50, 0), .ForeColor = Color.FromArgb(0, 51, 153), .Font = New Font(Font.FontFamily, Font.Size * 1.3F, FontStyle.Bold)})
            main.Controls.Add(head)
            If Not String.IsNullOrEmpty(Content) Then main.Controls.Add(New Label With {.Text = Content, .AutoSize = True, .MaximumSize = New Size(w, 0), .Margin = New Padding(3, 8, 3, 8)})

            If Not String.IsNullOrEmpty(ExpandedInformation) Then
                Dim details As New TextBox With {.Text = ExpandedInformation.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf), .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Size = New Size(w, 130), .Visible = False}
                Dim toggle As New CheckBox With {.Text = "Details einblenden", .Appearance = Appearance.Normal, .AutoSize = True}
                AddHandler toggle.CheckedChanged, Sub()
                                                      details.Visible = toggle.Checked
                                                      toggle.Text = If(toggle.Checked, "Details ausblenden", "Details einblenden")
                                                  End Sub
                main.Controls.Add(toggle)
                main.Controls.Add(details)
            End If

            Dim bar = Flow(FlowDirection.RightToLeft)
            bar.MinimumSize = New Size(w, 0)
            For Each b In {New With {.Flag = TaskDialogCommonButtons.No, .Text = "Nein", .Result = 7},
                           New With {.Flag = TaskDialogCommonButtons.Yes, .Text = "Ja", .Result = 6},
                           New With {.Flag = TaskDialogCommonButtons.OK, .Text = "OK", .Result = 1}}
                If (Buttons And b.Flag) = 0 Then Continue For
                Dim btn As New Button With {.Text = b.Text, .Name = "btn" & b.Flag.ToString, .MinimumSize = New Size(80, 0), .AutoSize = True}
                AddHandler btn.Click, Sub()
                                          Result = b.Result
                                          Close()
                                      End Sub
                bar.Controls.Add(btn)
                AcceptButton = btn
            Next
            main.Controls.Add(bar)

            If Not String.IsNullOrEmpty(Footer) Then
                Dim foot = Flow(FlowDirection.LeftToRight)
                AddIcon(foot, FooterIcon, 16)
                foot.Controls.Add(New Label With {.Text = Footer, .AutoSize = True, .MaximumSize = New Size(w - 30, 0)})
                main.Controls.Add(foot)
            End If
        End Sub

        Private Shared Function Flow(ByVal Direction As FlowDirection) As FlowLayoutPanel
            Return New FlowLayoutPanel With {.FlowDirection = Direction, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False}
        End Function

        Private Shared Sub AddIcon(ByVal Target As Control, ByVal Kind As TaskDialogIcon, ByVal Size As Integer)
            Dim ico = If(Kind = TaskDialogIcon.Warning, SystemIcons.Warning, If(Kind = TaskDialogIcon.Information, SystemIcons.Information, Nothing))
            If ico Is Nothing Then Return
            Target.Controls.Add(New PictureBox With {.Image = New Icon(ico, Size, Size).ToBitmap, .Size = New Size(Size, Size), .SizeMode = PictureBoxSizeMode.StretchImage})
        End Sub
    End Class
End Namespace
