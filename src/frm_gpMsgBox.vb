' A modal message box. The constructor only stores the message, caption, button set, icon type and
' default-button number in fields. The Load handler lays out the icon, caption, message and button
' row, then sizes and positions the form. The Shown handler focuses the default button. Each
' button's Click handler sets DialogResult and closes the form. The icon is drawn by hand in the
' Paint handler, and the message box height follows its text through ContentsResized until Load
' sets the suppression flag.
Imports System.Drawing.Drawing2D
Imports M14 = ElteLix.M14
Imports M4 = ElteLix.M4
Imports M1 = ElteLix.M1
Imports M11 = ElteLix.M11
Imports M12 = ElteLix.M12

Public Class frm_gpMsgBox

    Dim wrkMessage As String
    Dim wrkCaption As String
    Dim wrkButtons As M14.gpMsgBoxButtons
    Dim wrkMsgType As M14.gpMsgBoxIcon
    Dim wrkDefaultButton As Integer
    ''' <summary>
    ''' While this is False the ContentsResized handler resizes rtbox_Message; Load sets it True
    ''' right after the message text is assigned, so only that first fit is applied.
    ''' </summary>
    Dim SupressContentsResizedEvent As Boolean = False
    ''' <summary>
    ''' Sets both the picture box size and the painted shape sizes, but the glyph font and offsets
    ''' in the Paint handler are fixed, so changing it does not scale the glyphs.
    ''' </summary>
    Dim pboxIconSize As Integer = 75
    ''' <summary>
    ''' Load uses this both as the form width and when centring the buttons and the form.
    ''' </summary>
    Dim meWidth As Integer = 1000
    ''' <summary>
    ''' This is only the starting height; Load recomputes Me.Height from the button row, yet still
    ''' uses this value when centring the form vertically.
    ''' </summary>
    Dim meHeight As Integer = 500

    Public Sub New(ByVal newMessage As String, ByVal newCaption As String,
          ByVal newButtons As M14.gpMsgBoxButtons, ByVal newMsgType As M14.gpMsgBoxIcon,
          ByVal newDefaultButton As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        wrkMessage = newMessage
        wrkCaption = newCaption
        wrkButtons = newButtons
        wrkMsgType = newMsgType
        wrkDefaultButton = newDefaultButton

    End Sub

    Private Sub frm_gpMsgBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Width and height are assigned after this call, so they override any size it applies.
        ConfigurePopupWindow(Me, 0, 0)
        Me.Width = meWidth
        Me.Height = meHeight
        Me.BackColor = Color.LightSteelBlue
        Me.ControlBox = False
        Me.Text = "SyveVel Message"
        If tpAutoTest Then
            Me.Text = wrkCaption
        End If

        ' The client width is narrower than meWidth by the window borders; the caption and message
        ' widths use it, while the button X positions use meWidth.
        Dim formWidth As Integer = Me.ClientSize.Width

        Dim captionFont20 As Font = New Font("Arial", 18, (FontStyle.Bold Or FontStyle.Italic))
        Dim captionFont22 As Font = New Font("Arial", 22, (FontStyle.Bold Or FontStyle.Italic))
        Dim messageFont12 As Font = New Font("Arial", 12, (FontStyle.Bold Or FontStyle.Italic))

        '===========================================
        ' Configure icon
        '===========================================
        pbox_Icon.Size = New Size(pboxIconSize, pboxIconSize)
        pbox_Icon.BackColor = Me.BackColor
        pbox_Icon.Location = New Point(20, 20)
        pbox_Icon.BorderStyle = BorderStyle.None

        '===========================================
        ' Configure caption
        '===========================================
        tbox_Caption.Width = formWidth - pbox_Icon.Location.X - pboxIconSize - 20 - 20
        ' The caption width leaves the 20 px icon margin, the 75 px icon and 20 px on each side,
        ' so the text clears the icon.
        tbox_Caption.Font = captionFont22
        tbox_Caption.BorderStyle = BorderStyle.None
        tbox_Caption.Text = wrkCaption
        tbox_Caption.BackColor = Me.BackColor
        tbox_Caption.ReadOnly = True
        tbox_Caption.TabStop = False
        ' The caption starts 30 px right of the icon and at the icon's vertical middle, for
        ' example X = 20 + 75 + 30 = 125 and Y = 20 + CInt(37.5) = 58.
        tbox_Caption.Location = New Point(pbox_Icon.Location.X + pbox_Icon.Width + 30,
                                          pbox_Icon.Location.Y + CInt(pbox_Icon.Height / 2))

        '===========================================
        ' Configure message
        '===========================================
        rtbox_Message.Width = formWidth - 20 - 20
        rtbox_Message.Font = messageFont12
        rtbox_Message.BorderStyle = BorderStyle.None
        rtbox_Message.BackColor = Me.BackColor
        rtbox_Message.ReadOnly = True
        rtbox_Message.TabStop = False
        rtbox_Message.Location = New Point(20, tbox_Caption.Location.Y + tbox_Caption.Height + 30)
        ' Assigning Text while the flag is still False lets the ContentsResized handler fit the
        ' height to the text before the flag is set.
        rtbox_Message.Text = LineBreaks(wrkMessage)
        SupressContentsResizedEvent = True
        ' The 400 px cap is applied after that fit, so a long message is cut to 400 px of height.
        Dim rtb_MaxHeight As Integer = 400
        If rtbox_Message.Height > rtb_MaxHeight Then
            rtbox_Message.Height = rtb_MaxHeight
        End If

        '===========================================
        ' Configure buttons
        '===========================================
        Dim buttonWidth As Integer = 200
        Dim buttonHeight As Integer = 75
        btn_OK.Font = captionFont20
        btn_Cancel.Font = captionFont20
        btn_Yes.Font = captionFont20
        btn_No.Font = captionFont20
        btn_OK.Size = New Size(buttonWidth, buttonHeight)
        btn_Cancel.Size = New Size(buttonWidth, buttonHeight)
        btn_Yes.Size = New Size(buttonWidth, buttonHeight)
        btn_No.Size = New Size(buttonWidth, buttonHeight)

        ApplyButtonStyle(btn_OK)
        ApplyButtonStyle(btn_Cancel)
        ApplyButtonStyle(btn_Yes)
        ApplyButtonStyle(btn_No)

        btn_OK.Visible = False
        btn_Cancel.Visible = False
        btn_Yes.Visible = False
        btn_No.Visible = False

        Dim buttonGap As Integer = 50
        Dim numOfButtons As Integer = 0
        Dim buttonStartX As Integer = 0
        Dim buttonStartY As Integer = 0

        ' The button row sits 50 px below the bottom of the message box.
        Dim buttonRowY As Integer = rtbox_Message.Location.Y + rtbox_Message.Height + buttonGap

        Select Case wrkButtons

            Case gpMsgBoxButtons.OK
                ' numOfButtons is the number of equal gaps around the buttons, not the button
                ' count: (1000 - 200) / 2 = 400 centres a single button.
                numOfButtons = 2
                buttonStartX = (meWidth - buttonWidth) / numOfButtons
                btn_OK.Visible = True
                btn_OK.Location = New Point(buttonStartX, buttonRowY)
                buttonStartY = btn_OK.Location.Y

            Case gpMsgBoxButtons.OKCancel
                numOfButtons = 3
                ' With two buttons, (1000 - 400) / 3 = 200, so the first button sits at 200 and
                ' the second at 200 + 200 + 200 = 600, leaving three 200 px gaps.
                buttonStartX = (meWidth - buttonWidth - buttonWidth) / numOfButtons
                btn_OK.Visible = True
                btn_Cancel.Visible = True
                btn_OK.Location = New Point(buttonStartX, buttonRowY)
                btn_Cancel.Location = New Point(btn_OK.Location.X + btn_OK.Width + buttonStartX, buttonRowY)
                buttonStartY = btn_OK.Location.Y

            Case gpMsgBoxButtons.YesNo
                numOfButtons = 3
                buttonStartX = (meWidth - buttonWidth - buttonWidth) / numOfButtons
                btn_Yes.Visible = True
                btn_No.Visible = True
                btn_Yes.Location = New Point(buttonStartX, buttonRowY)
                btn_No.Location = New Point(btn_Yes.Location.X + btn_Yes.Width + buttonStartX, buttonRowY)
                buttonStartY = btn_Yes.Location.Y

            Case Else
                ' For any other value no button is visible and buttonStartY stays 0, so the form
                ' height covers only the borders, caption bar and 95 px.
                InternalError(20200220175301)
        End Select

        '===========================================
        ' Set the height of the form
        '===========================================
        Dim borderSize As Integer = SystemInformation.FrameBorderSize.Width
        Dim captionHeight As Integer = SystemInformation.CaptionHeight
        ' The height is built from the frame borders, the title bar, the button row's client Y,
        ' the button height and a 20 px bottom margin.
        Me.Height = (borderSize + captionHeight +
                     buttonStartY + buttonHeight + 20 + borderSize)

        ' Centring divides the leftover space of F0 using meWidth and meHeight, not the recomputed
        ' Me.Height.
        Me.Location = New Point((F0.Width - meWidth) / 2, (F0.Height - meHeight) / 2)

    End Sub

    Private Sub frm_gpMsgBox_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' For OK the default-button number is ignored; for the two-button sets, any value other
        ' than 1 or 2 focuses nothing here.
        Select Case wrkButtons

            Case gpMsgBoxButtons.OK
                btn_OK.Focus()

            Case gpMsgBoxButtons.OKCancel
                If wrkDefaultButton = 1 Then
                    btn_OK.Focus()
                End If
                If wrkDefaultButton = 2 Then
                    btn_Cancel.Focus()
                End If


            Case gpMsgBoxButtons.YesNo
                If wrkDefaultButton = 1 Then
                    btn_Yes.Focus()
                End If
                If wrkDefaultButton = 2 Then
                    btn_No.Focus()
                End If

            Case Else
                InternalError(20200220175300)

        End Select

    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        ' Setting DialogResult before Close hands that value back to the caller of ShowDialog.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btn_Yes_Click(sender As Object, e As EventArgs) Handles btn_Yes.Click

        Me.DialogResult = DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub btn_No_Click(sender As Object, e As EventArgs) Handles btn_No.Click

        Me.DialogResult = DialogResult.No
        Me.Close()

    End Sub

    Private Sub rtbox_Message_ContentsResized(sender As Object, e As ContentsResizedEventArgs) Handles rtbox_Message.ContentsResized

        ' Once Load has set the flag, later content changes leave the height alone.
        If SupressContentsResizedEvent = True Then
            Exit Sub
        End If

        Dim rtbox As RichTextBox = DirectCast(sender, RichTextBox)
        ' NewRectangle gives the size the text needs. For example, 300 px of text with Top 98 and
        ' a 461 px client height gives Min(300, 353) = 300; with no border the height difference
        ' is 0, so the box becomes 301.
        Dim newHeight As Integer = e.NewRectangle.Height
        Dim newWidth As Integer = e.NewRectangle.Width

        ' Set to the largest of the minimum height or the height of the window
        newHeight = Math.Max(newHeight, rtbox.Font.Height)

        ' Set to the smaller of the maximum height or the height of the window
        newHeight = Math.Min(newHeight, (ClientSize.Height - 10 - rtbox.Top))

        ' Add in the border of the window and one empty line
        newHeight += rtbox.Height - rtbox.ClientSize.Height + 1

        ' Resize the dimensions of the rich text box
        rtbox.Height = newHeight

    End Sub

    Private Sub pbox_Icon_Paint(sender As Object, e As PaintEventArgs) Handles pbox_Icon.Paint

        ' Each case makes a 60 px font, fills a shape in the picture box and draws a glyph at a
        ' fixed offset, then disposes the font because a new one is made on every paint.
        Select Case wrkMsgType

            Case gpMsgBoxIcon.Information
                Dim iconFont As Font = New Font("Arial", 60, FontStyle.Bold, GraphicsUnit.Pixel)
                ' The circle spans 73 px (pboxIconSize - 2), so its edge is not clipped by the 75
                ' px box.
                e.Graphics.FillEllipse(Brushes.Blue, 0, 0, pboxIconSize - 2, pboxIconSize - 2)
                e.Graphics.DrawString("i", iconFont, Brushes.White, 19, 4)
                iconFont.Dispose()

            Case gpMsgBoxIcon.Question
                Dim iconFont As Font = New Font("Arial", 60, FontStyle.Bold, GraphicsUnit.Pixel)
                e.Graphics.FillEllipse(Brushes.Blue, 0, 0, pboxIconSize - 2, pboxIconSize - 2)
                e.Graphics.DrawString("?", iconFont, Brushes.White, 9, 4)
                iconFont.Dispose()

            Case gpMsgBoxIcon.Warning
                Dim iconFont As Font = New Font("Arial", 60, FontStyle.Bold, GraphicsUnit.Pixel)

                Dim point1 As New Point(0, pboxIconSize)
                Dim point2 As New Point(pboxIconSize, pboxIconSize)
                ' pboxIconSize / 2 is 37.5, which converts to 38, the triangle's apex X; unlike
                ' the circles, the triangle spans the full 75 px square.
                Dim point3 As New Point(pboxIconSize / 2, 0)
                Dim curvePoints() As Point = {point1, point2, point3}

                e.Graphics.FillPolygon(Brushes.Orange, curvePoints)

                e.Graphics.DrawString("!", iconFont, Brushes.Black, 19, 11)
                iconFont.Dispose()

            Case gpMsgBoxIcon.Error
                Dim iconFont As Font = New Font("Arial", 60, FontStyle.Bold, GraphicsUnit.Pixel)
                e.Graphics.FillEllipse(Brushes.Red, 0, 0, pboxIconSize - 2, pboxIconSize - 2)
                e.Graphics.DrawString("X", iconFont, Brushes.White, 9, 4)
                iconFont.Dispose()

            ' Stop draws exactly the same red circle and X as Error.
            Case gpMsgBoxIcon.Stop
                Dim iconFont As Font = New Font("Arial", 60, FontStyle.Bold, GraphicsUnit.Pixel)
                e.Graphics.FillEllipse(Brushes.Red, 0, 0, pboxIconSize - 2, pboxIconSize - 2)
                e.Graphics.DrawString("X", iconFont, Brushes.White, 9, 4)
                iconFont.Dispose()

            Case Else
                ' Unknown icon types draw nothing, so only the picture box background, which
                ' matches the form colour, shows.
                Exit Sub

        End Select

    End Sub

End Class
