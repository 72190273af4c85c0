''' <summary>
''' Shows a fixed-size popup that asks whether a chosen national flag goes to both riders, the 1st
''' rider or the 2nd rider. Load sets the width first, because ConfigureControls sizes and spaces
''' everything from the client width. It then fits the form height to the OK button that
''' ConfigureControls has just placed. While the info text is set, the ContentsResized handler grows
''' the text box, and the radio buttons and OK button are placed below it. Shown preselects "Both",
''' and OK passes the choice back through the form's AccessibleName as "B", "1" or "2" before
''' closing.
''' </summary>
Public Class frm_03TPIb
    Private Sub frm_03TPIb_Load(sender As Object, e As EventArgs) Handles Me.Load


        ConfigurePopupWindow1(Me, 0, 0)
        Me.Width = 900

        ' Do not allow ther close of the window via the window bar
        Me.ControlBox = False

        ' Make other settings
        Call ConfigureControls()

        ' Set the hight of this form.
        Dim wrkBorderHight As Integer = SystemInformation.FrameBorderSize.Width
        Dim wrkCaptionHight As Integer = SystemInformation.CaptionHeight
        ' Height is border + caption + bottom of the OK button + a 20 px margin + border, so
        ' ConfigureControls must have positioned OK already; e.g. border 4, caption 23, OK at Y
        ' 300 with height 75 gives 4+23+300+75+20+4 = 426.
        Me.Height = wrkBorderHight + wrkCaptionHight + Me.btn_OK.Location.Y + Me.btn_OK.Height + 20 + wrkBorderHight


        ConfigurePopupWindow2(Me)
    End Sub

    Private Sub frm_03TPIb_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Done on Shown rather than Load, so the dialog opens with the default that the info text
        ' describes, and OK alone accepts it.
        Me.rbtn_Both.Checked = True
        Me.btn_OK.Focus()
    End Sub

    Public Sub ConfigureControls()
        Dim wrkButtonFont As New System.Drawing.Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        Dim wrkHTF As New System.Drawing.Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
        Dim wrkQEF As New System.Drawing.Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)

        '    'Heading
        lbl_Heading.Font = spPopupWindowHeaderFont
        lbl_Heading.Location = New System.Drawing.Point(20, 20)
        lbl_Heading.Text = "Which Rider will have this Flag"

        '    ' Info
        rtbox_Info.ReadOnly = True
        rtbox_Info.TabStop = False
        rtbox_Info.BorderStyle = BorderStyle.None
        rtbox_Info.BackColor = Me.BackColor

        ' Headline text
        rtbox_Info.Font = wrkQEF
        ' The width is set before the text, so the ContentsResized handler measures the wrapped
        ' text at its final width.
        rtbox_Info.Width = Me.ClientSize.Width - 20 - 20

        ' Fügt an das Ende des Textes eine neue Zeile an
        rtbox_Info.Text = "The National flag you have chosen can be assigned to both riders or to only one of them." & vbCrLf
        rtbox_Info.Text &= "Default is to assign the flag to both riders." & vbCrLf
        rtbox_Info.Text &= "Use the default or specify the 1st. or the 2nd. rider. Then press OK."

        ' The reize of the Textbox takes place due to the ctrl_ContentsResized event
        rtbox_Info.Location = New System.Drawing.Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        '    ' Button
        ApplyButtonStyle(btn_OK)
        btn_OK.Size = New System.Drawing.Size(200, 75)
        btn_OK.Text = "OK"
        btn_OK.Font = wrkButtonFont

        ' radio Buttons
        rbtn_Both.Font = wrkHTF
        rbtn_1stRider.Font = wrkHTF
        rbtn_2ndRider.Font = wrkHTF

        ' Four controls sit in a row with one gap before each of them and one after the last,
        ' which makes five equal gaps; e.g. client width 884, three radio buttons of 100 and OK of
        ' 200 give (884-500)/5 = 76.8, stored as 77.
        Dim wrkRadioButtonSpacing As Integer = (Me.ClientSize.Width - rbtn_Both.Width - rbtn_1stRider.Width - rbtn_2ndRider.Width - btn_OK.Width) / 5 ' 5 times the tinkness

        Dim wrkCheckBoxSpacing As Integer = 50 ' Distance from the bottom of the question
        Dim wrkCheckBoxHeight As Integer = 30 ' Check Box Height

        ' The radio buttons sit 30 px lower than the OK button's top, which is 50 px below the
        ' already resized info box.
        rbtn_Both.Location = New System.Drawing.Point(wrkRadioButtonSpacing, rtbox_Info.Location.Y + rtbox_Info.Height + wrkCheckBoxSpacing + wrkCheckBoxHeight)
        rbtn_1stRider.Location = New System.Drawing.Point(rbtn_Both.Location.X + rbtn_Both.Width + wrkRadioButtonSpacing, rtbox_Info.Location.Y + rtbox_Info.Height + wrkCheckBoxSpacing + wrkCheckBoxHeight)
        rbtn_2ndRider.Location = New System.Drawing.Point(rbtn_1stRider.Location.X + rbtn_1stRider.Width + wrkRadioButtonSpacing, rtbox_Info.Location.Y + rtbox_Info.Height + wrkCheckBoxSpacing + wrkCheckBoxHeight)

        btn_OK.Location = New System.Drawing.Point(rbtn_2ndRider.Location.X + rbtn_2ndRider.Width + wrkRadioButtonSpacing, rtbox_Info.Location.Y + rtbox_Info.Height + wrkCheckBoxSpacing)
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        If rbtn_Both.Checked = True Then
            ' AccessibleName carries the result back to the caller; if no option were checked, it
            ' would keep its previous value.
            Me.AccessibleName = "B"
        ElseIf rbtn_1stRider.Checked = True Then
            Me.AccessibleName = "1"
        ElseIf rbtn_2ndRider.Checked = True Then
            Me.AccessibleName = "2"
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Fits the box height to its text, at least one font line high and no lower than 10 px above
    ''' the form's client bottom, plus the border difference and 1 px; e.g. content 60, font 20,
    ''' client height 400, Top 70 gives min(max(60,20), 320) = 60, then 60 + 0 + 1 = 61 for a
    ''' borderless box.
    ''' </summary>
    Private Sub rtbox_Message_ContentsResized(ByVal sender As Object, ByVal e As ContentsResizedEventArgs) Handles rtbox_Info.ContentsResized
        Dim rtb As RichTextBox = sender
        Dim W As Integer = e.NewRectangle.Width
        Dim H As Integer = e.NewRectangle.Height

        H = Math.Max(H, rtb.Font.Height)
        H = Math.Min(H, Me.ClientSize.Height - 10 - rtb.Top)
        H = H + (rtb.Height - rtb.ClientSize.Height + 1)

        rtb.Height = H
    End Sub
End Class
