''' <summary>
''' Shows a modal-style prompt with a drawn question-mark icon, a caption, a read-only message, a
''' free-text response box and OK/Cancel buttons. The constructor only stores the caption, message
''' and confirmative response, and the Load handler lays out every control by hand from fixed sizes.
''' The message box grows through its ContentsResized handler until Load sets the suppression flag.
''' The typed text is handed back through AccessibleName with the DialogResult, and typing the
''' confirmative response in any letter case moves focus to OK.
''' </summary>
Public Class frm_gpInputBox
    Dim wrkMessage, wrkCaption, wrkConfirmativeResponce As String
    Dim SupressContentsResizedEvent As Boolean = False
    Dim pboxIconSize As Integer = 75
    Dim meWidth As Integer = 900
    Dim meHeight As Integer = 500

    Sub New(newMessage As String, newCaption As String, newConfirmativeResponce As String)
        InitializeComponent()

        wrkMessage = newMessage
        wrkCaption = newCaption
        wrkConfirmativeResponce = newConfirmativeResponce

    End Sub

    Private Sub frm_gpMsgBox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ConfigurePopupWindow(Me, 0, 0)
        Me.Width = meWidth
        Me.Height = meHeight
        BackColor = Color.LightSteelBlue

        ControlBox = False
        If Not tpAutoTest Then
            Me.Text = "SyveVel Text Responce"
        Else
            Me.Text = wrkCaption
        End If

        Dim w As Integer = Me.ClientSize.Width
        Dim f1 As New Font("Arial", 18, FontStyle.Bold Or FontStyle.Italic)
        Dim f2 As New Font("Arial", 22, FontStyle.Bold Or FontStyle.Italic)
        Dim f3 As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        pbox_Icon.Size = New System.Drawing.Size(pboxIconSize, pboxIconSize)
        pbox_Icon.BackColor = BackColor
        pbox_Icon.Location = New Point(20, 20)
        pbox_Icon.BorderStyle = BorderStyle.None

        ' Fills the row right of the icon, leaving 20 px on each side; with a client width of 884
        ' this is 884 - 20 - 75 - 40 = 749.
        tbox_Caption.Width = w - pbox_Icon.Location.X - pboxIconSize - 20 - 20
        tbox_Caption.Font = f2
        tbox_Caption.BorderStyle = BorderStyle.None
        tbox_Caption.Text = wrkCaption
        tbox_Caption.BackColor = BackColor
        tbox_Caption.ReadOnly = True
        tbox_Caption.TabStop = False
        ' The caption starts 30 px right of the icon, with its top at the icon's vertical middle:
        ' X = 20 + 75 + 30 = 125, Y = 20 + CInt(37.5) = 58.
        tbox_Caption.Location = New Point(pbox_Icon.Location.X + pbox_Icon.Width + 30, pbox_Icon.Location.Y + CInt(pbox_Icon.Height / 2))

        rtbox_Message.Width = w - 20 - 20
        rtbox_Message.Font = f3
        rtbox_Message.BorderStyle = BorderStyle.None
        rtbox_Message.BackColor = BackColor
        rtbox_Message.ReadOnly = True
        rtbox_Message.TabStop = False
        rtbox_Message.Location = New Point(20, tbox_Caption.Location.Y + tbox_Caption.Height + 30)
        rtbox_Message.Text = LineBreaks(wrkMessage)
        ' The flag is raised only after the message text is assigned, so a ContentsResized raised
        ' by that assignment can still size the box, while later ones are ignored.
        SupressContentsResizedEvent = True
        Const maxMessageHeight As Integer = 400
        ' Caps a long message at 400 px so the response box and buttons below it stay on the form.
        If rtbox_Message.Height > maxMessageHeight Then rtbox_Message.Height = maxMessageHeight

        tbox_UserResponce.Font = f3
        ' 70% of the client width, and the 15% left offset below centres it.
        tbox_UserResponce.Width = 0.7 * Me.ClientSize.Width
        tbox_UserResponce.Location = New Point(0.15 * Me.ClientSize.Width, rtbox_Message.Location.Y + rtbox_Message.Height + 20)

        Dim ButtonWidth As Integer = 200
        Dim buttonHeight As Integer = 75

        btn_OK.Font = f1
        btn_Cancel.Font = f1

        btn_OK.Size = New System.Drawing.Size(ButtonWidth, buttonHeight)
        btn_Cancel.Size = New System.Drawing.Size(ButtonWidth, buttonHeight)

        ApplyButtonStyle(btn_OK)
        ApplyButtonStyle(btn_Cancel)

        btn_OK.Visible = False
        btn_Cancel.Visible = False

        Const marginGap As Integer = 50
        Dim buttonPositionY As Integer = 0
        Dim marginWidth As Integer = 0
        Dim MarginBottom As Integer = 0
        'Resize form if needed so that all text is visible

        buttonPositionY = tbox_UserResponce.Location.Y + tbox_UserResponce.Height + marginGap

        'Position Buttons

        marginWidth = (meWidth - ButtonWidth - ButtonWidth) / 3

        btn_OK.Visible = True
        btn_Cancel.Visible = True

        ' With a 900 px form and two 200 px buttons, (900 - 400) / 3 rounds to 167, so OK sits at
        ' X 167 and Cancel at 167 + 200 + 167 = 534.
        btn_OK.Location = New Point(marginWidth, buttonPositionY)
        btn_Cancel.Location = New Point(btn_OK.Location.X + btn_OK.Width + marginWidth, buttonPositionY)

        ' Form height is rebuilt from the buttons' Y plus their height, a 20 px margin, the
        ' caption bar and two frame borders.
        MarginBottom = btn_OK.Location.Y
        'Resize Form to account for caption bar and bottom margins

        Me.Height = SystemInformation.FrameBorderSize.Width + SystemInformation.CaptionHeight + MarginBottom + buttonHeight + 20 + SystemInformation.FrameBorderSize.Width
        Me.Location = New Point((F0.Width - meWidth) / 2, (F0.Height - meHeight) / 2)
    End Sub

    Private Sub frm_gpMsgBox_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Focus is set in Shown rather than Load because a control can only take focus once the
        ' form is visible.
        tbox_UserResponce.Focus()


    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = DialogResult.OK
        ' The caller reads the typed response from AccessibleName after the dialog closes.
        Me.AccessibleName = tbox_UserResponce.Text

        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        ' Cancel clears AccessibleName so no earlier response is returned.
        Me.AccessibleName = ""

        Me.Close()

    End Sub

    ''' <summary>
    ''' Keeps the message box between one line of text and the space left above the client bottom
    ''' minus 10 px, then adds the border allowance.
    ''' </summary>
    Private Sub rtbox_Message_ContentsResized(sender As Object, e As System.Windows.Forms.ContentsResizedEventArgs) Handles rtbox_Message.ContentsResized
        Const MinimumTextBoxHeight As Integer = 10
        If SupressContentsResizedEvent Then Exit Sub
        Dim TBox As RichTextBox = CType(sender, RichTextBox)
        Dim NewHeight As Integer = e.NewRectangle.Height
        Dim NewWidth As Integer = e.NewRectangle.Width

        'So that textbox is large enough to hold entire text
        NewHeight = Math.Max(NewHeight, TBox.Font.Height)

        'So that textbox does not fall off the bottom of screen
        NewHeight = Math.Min(NewHeight, Me.ClientSize.Height - MinimumTextBoxHeight - TBox.Top)

        'Add the space between between the RichTextBox client area and its borders 
        NewHeight += (TBox.Height - TBox.ClientSize.Height) + 1
        TBox.Height = NewHeight
    End Sub

    Private Sub pbox_Icon_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pbox_Icon.Paint
        Dim par_font As New Font("Arial", 60, FontStyle.Bold, GraphicsUnit.Pixel)

        ' Drawn 2 px smaller than the picture box so the circle's edge is not clipped.
        e.Graphics.FillEllipse(Brushes.Blue, 0, 0, pboxIconSize - 2, pboxIconSize - 2)
        e.Graphics.DrawString("?", par_font, Brushes.White, 9, 4)
        par_font.Dispose()

    End Sub


    Private Sub tbox_UserResponce_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbox_UserResponce.TextChanged
        ' Case-insensitive, so "YES" matches a confirmative response of "yes".
        If tbox_UserResponce.Text.ToLower = wrkConfirmativeResponce.ToLower Then
            btn_OK.Focus()
        End If
    End Sub
End Class
