''' <summary>
''' Lets the user view and edit the three-part equipment layout text of every race in one race
''' category and competition type. The constructor reads the races into RaceAdm, Load lays out the
''' controls, and choosing a race in the combo box (directly or with the arrow buttons) fills the
''' three rich text boxes. The boxes' TextChanged handlers write each edit back into RaceAdm and set
''' UpdatesHaveBeenDone, which Save &amp; Close requires before calling SaveAllRaces. The flags
''' ThisFormIsLoading and TextBoxesAreLoading stop that write-back during startup and while code
''' fills the boxes.
''' </summary>
Public Class frm_Equipment

    ''' <summary>
    ''' The category and competition-type codes from the constructor; they build the heading text
    ''' and are passed to both ReadAllRaces and SaveAllRaces, so the save targets the same race set
    ''' that was read.
    ''' </summary>
    Dim RaceCategory As String = Nothing
    Dim CompType As String = Nothing

    ''' <summary>
    ''' Set by any user edit in a layout box; Save &amp; Close refuses to save while it is still
    ''' False.
    ''' </summary>
    Dim UpdatesHaveBeenDone As Boolean = False
    ''' <summary>
    ''' Stays True until Shown fires, so TextChanged events raised during layout and loading are
    ''' ignored.
    ''' </summary>
    Dim ThisFormIsLoading As Boolean = True
    ''' <summary>
    ''' True while code rather than the user is changing the layout boxes' text.
    ''' </summary>
    Dim TextBoxesAreLoading As Boolean = False
    Dim SupressContentsResizedEvent As Boolean = True

    Public Sub New(ByVal tmpRaceCategory As String, ByVal tmpCompType As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        RaceCategory = tmpRaceCategory
        CompType = tmpCompType
        ' Races are read here, before Load, because ConfigureControls fills the combo box from
        ' RaceAdm.AllRaceIDs.
        RaceAdm.ReadAllRaces(RaceCategory, CompType)
    End Sub

    Private Sub frm_Equipment_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        M4.ConfigurePopupWindow(Me, 95, 95)
        ' All positions are computed from ClientSize and ClientRectangle as they are at this
        ' moment, and nothing in this class reruns the layout after a resize.
        ConfigureControls()
        ApplyLanguage()
    End Sub

    Private Sub frm_Equipment_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ThisFormIsLoading = False
        ' Moves focus to the heading label so that no input control starts with the caret.
        lbl_Heading.Focus()
    End Sub

    Private Sub ApplyLanguage()
        Me.Text = "Equipment Maintenance and Configuration"
    End Sub

    ''' <summary>
    ''' Stacks the heading and then the info text, with Save and Cancel in a column at the right.
    ''' Below that, the left column (X_RightStart wide) holds the arrow buttons and the race combo
    ''' box, and the right column holds three equal group boxes that fill the remaining height.
    ''' </summary>
    Private Sub ConfigureControls()

        Dim MinOuterMargin As Integer = 20
        Dim X_LeftStart As Integer = 0
        Dim X_RightStart As Integer = 0
        Dim Y_CurrentTop As Integer = 0

        Dim RightEndingY As Integer = 0
        Dim LeftEndingY As Integer = 0
        Dim YFollowing As Integer = 0

        Dim CategoryX As String
        ' An unknown code leaves CategoryX as Nothing and only shows a message when tpAutoTest is
        ' set; the heading then concatenates Nothing as an empty string.
        Select Case RaceCategory
            Case "Int"
                CategoryX = "International"
            Case "Dom"
                CategoryX = "Domestic"
            Case "Cust"
                CategoryX = "Custom"
            Case "Pony"
                CategoryX = "Pony Club"
            Case Else
                If tpAutoTest = True Then MsgBox("invalid Type1")
        End Select

        Dim TypeX As String
        Select Case CompType
            Case "Ind"
                TypeX = "Individual"
            Case "Pair"
                TypeX = "Pair"
            Case "Team"
                TypeX = "Team"
            Case Else
                If tpAutoTest = True Then MsgBox("invalid Type2")
        End Select

        Dim YBelowControl As Integer = 0
        Dim TextboxHeight As Integer = 0
        Dim TextBoxHeight1 As Integer = 0
        Dim TextBoxHeight2 As Integer = 0
        Dim TextBoxHeight3 As Integer = 0

        Dim FontSizeLabel As Font
        Dim ButtonSizeCommandButton As New Size(200, 50)
        Dim FontSizeBox As Font
        Dim FontSizeInTextbox As Font
        Dim ColorInTextbox As Color
        Dim TextboxBorderStyle As BorderStyle
        Dim TextboxHeightHeaderLabel As Integer

        X_LeftStart = MinOuterMargin
        X_RightStart = 300
        Y_CurrentTop = MinOuterMargin
        YFollowing = 0
        Y_CurrentTop = MinOuterMargin

        lbl_Heading.Font = New Font("Microsoft Sans Serif", 26, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Text = "Configure Equipment Layout for " & CategoryX & " " & TypeX & " Races"
        lbl_Heading.Location = New Point(MinOuterMargin, Y_CurrentTop)

        ' YFollowing always holds the next free Y position as the layout moves down.
        YFollowing = Y_CurrentTop + lbl_Heading.Height + MinOuterMargin

        Dim Text1 As String = "On this screen you can Delete, Add or Update the Equipment Layout of the Races." & vbCrLf
        Dim Text2 As String = "Please note that the races have to be added using the Race Management screen before the Equipment Layout can be managed." & vbCrLf & vbCrLf
        Dim Text3 As String = "Press 'Save & Close' if you have made changes to the Races and intend to keep them." & vbCrLf
        Dim Text4 As String = "Otherwise press Cancel & Close."

        With rtbox_Info
            .Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
            .BackColor = Me.BackColor
            .BorderStyle = BorderStyle.None
            .TabStop = False
            .ReadOnly = True
            ' Leaves room for the button column, e.g. client width 1000: 1000 - 20 - 20 - 200 - 20
            ' = 740.
            .Width = Me.ClientSize.Width - X_LeftStart - X_LeftStart - ButtonSizeCommandButton.Width - X_LeftStart
            .Location = New Point(X_LeftStart, YFollowing)
            .Text = Text1 & Text2 & Text3 & Text4
        End With

        FontSizeLabel = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        btn_SaveClose.Text = "Save && Close"
        btn_CancelClose.Text = "Cancel && Close"

        btn_SaveClose.Font = FontSizeLabel
        btn_CancelClose.Font = FontSizeLabel

        btn_SaveClose.Size = ButtonSizeCommandButton
        btn_CancelClose.Size = ButtonSizeCommandButton

        ApplyButtonStyle(btn_SaveClose)
        ApplyButtonStyle(btn_CancelClose)

        ' Both buttons sit against the right margin; Cancel is placed one button height plus a
        ' margin (70 px) below Save.
        btn_SaveClose.Location = New Point(Me.ClientRectangle.Width - ButtonSizeCommandButton.Width - MinOuterMargin, YFollowing)
        btn_CancelClose.Location = New Point(Me.ClientRectangle.Width - ButtonSizeCommandButton.Width - MinOuterMargin, YFollowing + ButtonSizeCommandButton.Height + MinOuterMargin)

        lbl_RaceName.Visible = False

        ' RightEndingY is the bottom of the info box plus a margin and LeftEndingY is the bottom
        ' of Cancel; the larger one wins. E.g. YFollowing 100 gives Cancel's bottom 100 + 70 + 50
        ' = 220.
        RightEndingY = YFollowing + rtbox_Info.Height + MinOuterMargin
        LeftEndingY = btn_CancelClose.Location.Y + ButtonSizeCommandButton.Height

        If RightEndingY > LeftEndingY Then
            YFollowing = RightEndingY
        Else
            YFollowing = LeftEndingY
        End If

        ' Two square buttons with three margins across the 300 px left column: (300 - 60) / 2 =
        ' 120. The division yields a Double that is converted on assignment.
        Dim ButtonDimensions As Integer = (X_RightStart - (3 * MinOuterMargin)) / 2

        btn_Down.Size = New Size(ButtonDimensions, ButtonDimensions)
        btn_Up.Size = New Size(ButtonDimensions, ButtonDimensions)

        btn_Down.Location = New Point(MinOuterMargin, YFollowing)
        btn_Up.Location = New Point(MinOuterMargin + btn_Down.Width + MinOuterMargin, YFollowing)

        ApplyButtonStyle(btn_Up)
        ApplyButtonStyle(btn_Down)

        YBelowControl = YFollowing + btn_Down.Height + 50

        cbox_AllRaces.Width = X_RightStart - MinOuterMargin - MinOuterMargin
        cbox_AllRaces.Location = New Point(MinOuterMargin, YBelowControl)
        cbox_AllRaces.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        cbox_AllRaces.DropDownStyle = ComboBoxStyle.DropDownList

        ' Items are added in AllRaceIDs order, and later handlers turn SelectedIndex back into a
        ' race ID with RaceIDFromIndex, so both orders must match.
        For Each RaceID As String In RaceAdm.AllRaceIDs
            cbox_AllRaces.Items.Add(RaceAdm.Name(RaceID))
        Next

        TextboxHeightHeaderLabel = 40
        'Calculating the vertical remaining space in order to fill as many textboxes into the remaining area

        LeftEndingY = Me.ClientRectangle.Height - YFollowing - TextboxHeightHeaderLabel - TextboxHeightHeaderLabel - MinOuterMargin

        TextBoxHeight1 = (LeftEndingY / 3) - 1

        TextBoxHeight2 = TextBoxHeight1
        TextBoxHeight3 = TextBoxHeight1

        gbox_Layout1.Height = TextBoxHeight1
        gbox_Layout2.Height = TextBoxHeight2
        gbox_Layout3.Height = TextBoxHeight3

        FontSizeBox = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)

        gbox_Layout1.Location = New Point(X_RightStart, YFollowing)
        ' Each group box starts 40 px below the one above it, matching the two header gaps
        ' subtracted when the heights were computed.
        gbox_Layout2.Location = New Point(X_RightStart, gbox_Layout1.Location.Y + gbox_Layout1.Height + TextboxHeightHeaderLabel)
        gbox_Layout3.Location = New Point(X_RightStart, gbox_Layout2.Location.Y + gbox_Layout2.Height + TextboxHeightHeaderLabel)


        gbox_Layout1.Font = FontSizeBox
        gbox_Layout2.Font = FontSizeBox
        gbox_Layout3.Font = FontSizeBox

        FontSizeInTextbox = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        ColorInTextbox = Color.White
        TextboxBorderStyle = BorderStyle.None

        TextboxHeight = 30

        With rtbox_Layout1
            ' The text box starts 30 px down inside its group box to clear the caption, and stays
            ' disabled until a race is selected.
            .Location = New Point(0, TextboxHeight)
            .Width = gbox_Layout1.Width
            .Height = gbox_Layout1.Height - TextboxHeight
            .BorderStyle = TextboxBorderStyle
            .BackColor = ColorInTextbox
            .Font = FontSizeInTextbox
            .Enabled = False
        End With

        With rtbox_Layout2
            .Location = New Point(0, TextboxHeight)
            .Width = gbox_Layout2.Width
            .Height = gbox_Layout2.Height - TextboxHeight
            .BorderStyle = TextboxBorderStyle
            .BackColor = ColorInTextbox
            .Font = FontSizeInTextbox
            .Enabled = False
        End With

        With rtbox_Layout3
            .Location = New Point(0, TextboxHeight)
            .Width = gbox_Layout3.Width
            .Height = gbox_Layout3.Height - TextboxHeight
            .BorderStyle = TextboxBorderStyle
            .BackColor = ColorInTextbox
            .Font = FontSizeInTextbox
            .Enabled = False
        End With

    End Sub

    Private Sub btn_SaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SaveClose.Click

        ' With no edits, an information box is shown and the form stays open.
        If UpdatesHaveBeenDone = False Then
            Dim MsgTitle As String = "No Updates"
            Dim MsgText1 As String = "You have not made any updates to the Equipment Layout." & vbCr & vbCr
            Dim MsgText2 As String = "Please use the button 'Cancel & Close'."
            gpMsgBox(MsgText1 & MsgText2, MsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        ' finally the actual save command
        RaceAdm.SaveAllRaces(RaceCategory, CompType)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_CancelClose.Click
        ' Closes without calling SaveAllRaces, although edits have already been written into
        ' RaceAdm by the TextChanged handlers.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cbox_AllRaces_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbox_AllRaces.SelectedIndexChanged
        ' Fills all three boxes for the chosen race. The previous value of TextBoxesAreLoading is
        ' saved and restored rather than set to False, so a call triggered from the arrow buttons
        ' leaves that flag as those buttons set it.
        Dim RaceID As String = RaceAdm.RaceIDFromIndex(cbox_AllRaces.SelectedIndex, 0)
        lbl_RaceName.Text = RaceAdm.Name(RaceID)
        Dim WasLoading As Boolean = TextBoxesAreLoading
        TextBoxesAreLoading = True
        rtbox_Layout1.Text = RetrieveCRLFs2(RaceAdm.EquipmentLayoutPart1(RaceID))
        rtbox_Layout2.Text = RetrieveCRLFs2(RaceAdm.EquipmentLayoutPart2(RaceID))
        rtbox_Layout3.Text = RetrieveCRLFs2(RaceAdm.EquipmentLayoutPart3(RaceID))
        TextBoxesAreLoading = WasLoading

        rtbox_Layout1.Enabled = True
        rtbox_Layout2.Enabled = True
        rtbox_Layout3.Enabled = True
        lbl_Heading.Focus()
    End Sub

    ''' <summary>
    ''' Writes every change straight into the selected race's part 1 after passing it through
    ''' HideCRLFs2; loading uses RetrieveCRLFs2. Save &amp; Close is the only place this form calls
    ''' SaveAllRaces.
    ''' </summary>
    Private Sub rtbox_Layout1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbox_Layout1.TextChanged
        If ThisFormIsLoading = True Then Exit Sub
        If TextBoxesAreLoading = True Then Exit Sub
        RaceAdm.EquipmentLayoutPart1(RaceAdm.RaceIDFromIndex(cbox_AllRaces.SelectedIndex, 0)) = HideCRLFs2(rtbox_Layout1.Text)
        UpdatesHaveBeenDone = True
    End Sub

    Private Sub rtbox_Layout2_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbox_Layout2.TextChanged
        If ThisFormIsLoading = True Then Exit Sub
        If TextBoxesAreLoading = True Then Exit Sub
        RaceAdm.EquipmentLayoutPart2(RaceAdm.RaceIDFromIndex(cbox_AllRaces.SelectedIndex, 0)) = HideCRLFs2(rtbox_Layout2.Text)
        UpdatesHaveBeenDone = True
    End Sub

    Private Sub rtbox_Layout3_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbox_Layout3.TextChanged
        If ThisFormIsLoading = True Then Exit Sub
        If TextBoxesAreLoading = True Then Exit Sub
        RaceAdm.EquipmentLayoutPart3(RaceAdm.RaceIDFromIndex(cbox_AllRaces.SelectedIndex, 0)) = HideCRLFs2(rtbox_Layout3.Text)
        UpdatesHaveBeenDone = True
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged, which loads the texts. Down moves forward
    ''' and wraps from the last race to the first, e.g. with 5 races index 4 becomes 0. With no
    ''' selection it picks index 0, or -1 when the list is empty.
    ''' </summary>
    Private Sub btn_Down_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Down.Click
        TextBoxesAreLoading = True
        If cbox_AllRaces.SelectedIndex < 0 Then
            cbox_AllRaces.SelectedIndex = Math.Min(0, cbox_AllRaces.Items.Count - 1)
        ElseIf cbox_AllRaces.SelectedIndex = RaceAdm.NumRaces - 1 Then
            cbox_AllRaces.SelectedIndex = 0
        Else
            cbox_AllRaces.SelectedIndex += 1
        End If
        TextBoxesAreLoading = False
    End Sub

    ''' <summary>
    ''' Up moves backward; both no selection and the first race jump to the last index, NumRaces -
    ''' 1.
    ''' </summary>
    Private Sub btn_Up_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Up.Click
        TextBoxesAreLoading = True
        If cbox_AllRaces.SelectedIndex < 0 Then
            cbox_AllRaces.SelectedIndex = RaceAdm.NumRaces - 1
        ElseIf cbox_AllRaces.SelectedIndex = 0 Then
            cbox_AllRaces.SelectedIndex = RaceAdm.NumRaces - 1
        Else
            cbox_AllRaces.SelectedIndex -= 1
        End If
        TextBoxesAreLoading = False
    End Sub

    Private Sub btn_Down_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles btn_Down.Paint
        Dim blackBrush As Brush = New SolidBrush(Color.Black)
        Dim ButtonX As Button = btn_Down

        ' Draws a downward triangle with its apex at the bottom centre (90% height) and its base
        ' at 10% height. For a 120 px button the points are (60,108), (12,12) and (108,12).
        Dim PointTop As New Point(0.5 * ButtonX.Width, 0.9 * ButtonX.Height)
        Dim PointLeft As New Point(0.1 * ButtonX.Width, 0.1 * ButtonX.Height)
        Dim PointRight As New Point(0.9 * ButtonX.Width, 0.1 * ButtonX.Height)

        Dim myPoints() As Point = New Point() {PointTop, PointLeft, PointRight}
        e.Graphics.FillPolygon(blackBrush, myPoints)
        blackBrush.Dispose()
    End Sub

    Private Sub btn_Up_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles btn_Up.Paint
        Dim blackBrush As Brush = New SolidBrush(Color.Black)
        Dim ButtonX As Button = btn_Up

        ' The same triangle as the Down button, flipped vertically, so the apex sits at 10% height
        ' and the base at 90%.
        Dim PointTop As New Point(0.5 * ButtonX.Width, 0.1 * ButtonX.Height)
        Dim PointLeft As New Point(0.1 * ButtonX.Width, 0.9 * ButtonX.Height)
        Dim PointRight As New Point(0.9 * ButtonX.Width, 0.9 * ButtonX.Height)

        Dim myPoints() As Point = New Point() {PointTop, PointLeft, PointRight}
        e.Graphics.FillPolygon(blackBrush, myPoints)
        blackBrush.Dispose()
    End Sub

    Private Sub rtbox_Info_ContentsResized(ByVal sender As Object, ByVal e As ContentsResizedEventArgs) Handles rtbox_Info.ContentsResized
        'This is a work around for the problem that rtxbox_info otherwise shrinks to a minimum size without showing the content.
        Dim rtb As RichTextBox = DirectCast(sender, RichTextBox)
        Dim contentHeight As Integer = e.NewRectangle.Height
        Dim contentWidth As Integer = e.NewRectangle.Width
        ' The box is at least one font line tall and is capped so that its bottom stays 10 px
        ' above the client area's bottom. E.g. content 120, Top 100, client height 900 gives
        ' Min(120, 790) = 120.
        contentHeight = Math.Max(contentHeight, rtb.Font.Height)

        contentHeight = Math.Min(contentHeight, Me.ClientSize.Height - 10 - rtb.Top)
        ' NOTE: Not optimized for multiline textboxes
        contentHeight += rtb.Height - rtb.ClientSize.Height + 1
        rtb.Height = contentHeight

    End Sub


    Private Sub ConfigureControlsOLD()
        'obsolete...


    End Sub

    Private Sub frm_Equipment_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
