''' <summary>
''' Lets the user choose which logo images appear in the upper-left and upper-right corners of PDF
''' document headers, either for the program-wide default (AccessibleName "Default") or for the
''' current competition only ("ThisCompOnly"). Load lays out a mock paper header and a button
''' column; Shown then reads the stored logos for the chosen mode and loads them into the corner
''' picture boxes, scaled to a fixed height. Clicking a corner picture box or an add button opens
''' frm_LogoAdmin2 and passes the chosen path to AssignLogo, while the remove buttons clear a
''' corner. The InUse flags and full-file-name fields are shared by every handler,
''' UseCorrectBottomText must run after they change, and Save shortens the names with
''' LogoShortNameToSave before writing them to GlobVar or Comp.
''' </summary>
Public Class frm_LogoAdmin1

    ''' <summary>
    ''' True while the corner shows a logo; when both flags are true the centered "Race List" label
    ''' replaces the two corner labels.
    ''' </summary>
    Dim UpperLeftLogoInUse As Boolean
    Dim UpperRightLogoInUse As Boolean
    ''' <summary>
    ''' Full path of the logo shown in each corner, or Nothing when the corner is empty.
    ''' UseCorrectBottomText compares these paths with the default ones, and Save shortens them
    ''' before storing.
    ''' </summary>
    Dim UpperLeftLogoFullFileName As String = Nothing
    Dim UpperRightLogoFullFileName As String = Nothing

    Dim StandardFont As New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
    Dim FontButtonsDefault As New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
    ''' <summary>
    ''' Shared by the corner buttons and by both read-only info text boxes.
    ''' </summary>
    Dim FontButtonsSmall As New Font("Microsoft Sans Serif", 10, FontStyle.Bold Or FontStyle.Italic)
    ''' <summary>
    ''' Used by the four buttons in the right-hand column.
    ''' </summary>
    Dim BigButtonFont As New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)

    Dim MainGroupBoxBackGroundColor As Color = Color.Khaki

    Dim GroupBoxOrgPictureBoxSize As Size
    ''' <summary>
    ''' Set to 70x70 in ConfigurePaperExample. Its height is the display height every logo is scaled
    ''' to, so ConfigurePaperExample must run before Shown or AssignLogo.
    ''' </summary>
    Dim PdfHeaderOrgPictureBoxSize As Size

    ''' <summary>
    ''' Each corner's add button shows the first caption while the corner is empty and the second
    ''' once it holds a logo.
    ''' </summary>
    Dim btnTextAdd1 As String = "Add a Logo in this Corner"
    Dim btnTextAdd2 As String = "Use Another Logo in this Corner"

    ''' <summary>
    ''' The order matters. ConfigureMainGroupBoxes places pnl_Buttons from the paper panel's width,
    ''' ConfigurePaperExample fixes pnl_PaperExample.Height, and ConfigureButtons sizes pnl_Buttons
    ''' from that height.
    ''' </summary>
    Private Sub frm_LogoAdmin1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        ConfigurePopupWindow(Me, 95, 95)
        ConfigureMainGroupBoxes()
        ConfigurePaperExample()
        ConfigureButtons()
        ' The width is the paper panel's right edge, a 20 px gap, the button column and a 30 px
        ' margin. For example, with the paper panel at x=20, 800 wide, and a 250-wide button
        ' column: 20+800+20+250+30 = 1120.
        Me.Width = pnl_PaperExample.Location.X + pnl_PaperExample.Width + 20 + pnl_Buttons.Width + 30
        Me.Height = pnl_PaperExample.Location.Y + pnl_PaperExample.Height + 60
    End Sub

    Private Sub frm_LogoAdmin1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Every later branch depends on one of the two modes, so any other AccessibleName shuts
        ' the application down.
        If Me.AccessibleName <> "Default" And Me.AccessibleName <> "ThisCompOnly" Then
            MsgBox("Internal error")
            Application.Exit()
        End If

        ' This is the fixed display height (70) shared by both corners.
        Dim H As Integer = PdfHeaderOrgPictureBoxSize.Height
        Dim Ratio As Double
        Dim NewWidth As Integer

        Dim LeftLogoPath As String = Nothing
        Dim RightLogoPath As String = Nothing

        If Me.AccessibleName = "Default" Then
            LeftLogoPath = LogoFullPathNameToDisplay(GlobVar.DefaultLeftLogo)
            RightLogoPath = LogoFullPathNameToDisplay(GlobVar.DefaultRightLogo)
            ' Same rule as in ConfigureButtons: only a competition already saved once is offered.
            If String.IsNullOrEmpty(sp_CompID) Or sp_CompNotYetSaved1stTime = True Then
                chbox_AlsoUseThisComp.Visible = False
            Else
                chbox_AlsoUseThisComp.Visible = True
            End If
        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            LeftLogoPath = LogoFullPathNameToDisplay(Comp.UpperLeftLogo)
            RightLogoPath = LogoFullPathNameToDisplay(Comp.UpperRightLogo)
            chbox_AlsoUseThisComp.Visible = False
        End If

        lbl_DocTypeLeft.Visible = False
        lbl_DocTypeRight.Visible = False
        lbl_DocTypeCenter.Visible = False

        ' A missing file is treated like an empty name: the corner shows the placeholder label,
        ' and the stored name is not kept.
        If Not String.IsNullOrEmpty(LeftLogoPath) AndAlso IO.File.Exists(LeftLogoPath) Then
            UpperLeftLogoInUse = True
            Dim OurBitMap As Bitmap = New Bitmap(IO.Path.GetFullPath(LeftLogoPath))
            ' Scaling keeps the aspect ratio. A 280x140 bitmap gives Ratio 140/70 = 2 and NewWidth
            ' 280/2 = 140, so the box becomes 140x70, and assigning the Double to an Integer
            ' rounds it.
            Ratio = OurBitMap.Height / H
            NewWidth = OurBitMap.Width / Ratio
            pbox_LogoLeft.Size = New Size(NewWidth, H)
            btn_AddLeftLogo.Text = btnTextAdd2
            ' The suffix makes the otherwise identical left and right captions distinct when
            ' tpAutoTest is set.
            If tpAutoTest = True Then
                btn_AddLeftLogo.Text = btnTextAdd2 & " (Left)"
            End If
            btn_RemoveLeftLogo.Visible = True
            UpperLeftLogoFullFileName = LeftLogoPath
            pbox_LogoLeft.Image = Image.FromFile(IO.Path.GetFullPath(LeftLogoPath))
            lbl_DocTypeLeft.Visible = False
        Else
            UpperLeftLogoInUse = False
            btn_AddLeftLogo.Text = btnTextAdd1
            If tpAutoTest = True Then
                btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
            End If
            btn_RemoveLeftLogo.Visible = False
            UpperLeftLogoFullFileName = Nothing
            pbox_LogoLeft.Image = Nothing
            ' When there is no logo, the document-type label takes the corner's place on the mock
            ' paper.
            lbl_DocTypeLeft.Visible = True
            lbl_DocTypeLeft.BringToFront()
        End If

        If Not String.IsNullOrEmpty(RightLogoPath) AndAlso IO.File.Exists(RightLogoPath) Then
            UpperRightLogoInUse = True
            Dim OurBitMap As Bitmap = New Bitmap(IO.Path.GetFullPath(RightLogoPath))
            Ratio = OurBitMap.Height / H
            NewWidth = OurBitMap.Width / Ratio
            pbox_LogoRight.Size = New Size(NewWidth, H)
            btn_AddRightLogo.Text = btnTextAdd2
            If tpAutoTest = True Then
                btn_AddRightLogo.Text = btnTextAdd2 & " (Right)"
            End If
            btn_RemoveRightLogo.Visible = True
            ' After its width changes, the right box is re-anchored so its right edge stays 20 px
            ' from the paper's edge. For example, paper 760 wide and box 140 wide gives x = 600.
            pbox_LogoRight.Location = New Point(pnl_PaperTop.Width - 20 - pbox_LogoRight.Width, 20)
            UpperRightLogoFullFileName = RightLogoPath
            pbox_LogoRight.Image = Image.FromFile(IO.Path.GetFullPath(RightLogoPath))
            lbl_DocTypeRight.Visible = False
        Else
            UpperRightLogoInUse = False
            btn_AddRightLogo.Text = btnTextAdd1
            If tpAutoTest = True Then
                btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
            End If
            btn_RemoveRightLogo.Visible = False
            UpperRightLogoFullFileName = Nothing
            pbox_LogoRight.Image = Nothing
            lbl_DocTypeRight.Visible = True
            lbl_DocTypeRight.BringToFront()
        End If

        ' The centered label is shown only when both corners are occupied; otherwise the label
        ' appears in each empty corner.
        If UpperLeftLogoInUse = True And UpperRightLogoInUse = True Then
            lbl_DocTypeCenter.Visible = True
        Else
            lbl_DocTypeCenter.Visible = False
        End If

        ' This must come after all four state fields have been set for both corners.
        UseCorrectBottomText()
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' The heading is placed first because the paper panel's Y is computed from the heading's
    ''' height.
    ''' </summary>
    Sub ConfigureMainGroupBoxes()
        lbl_Heading.Text = "Configure Logos for PDF documents"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(30, 25)

        pnl_PaperExample.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 30)
        pnl_PaperExample.BackColor = MainGroupBoxBackGroundColor

        ' The button column sits at y=0 to the right of the paper panel, so the paper panel's
        ' width must already be final.
        pnl_Buttons.Location = New Point(pnl_PaperExample.Location.X + pnl_PaperExample.Width + 20, 0)
        pnl_Buttons.BackColor = Me.BackColor
        pnl_Buttons.BorderStyle = BorderStyle.None

    End Sub

    ''' <summary>
    ''' Controls are stacked vertically: remove buttons at y=20, add buttons 10 px below them, the
    ''' white paper top 10 px below those, and the mode text 20 px below the paper. Each position is
    ''' derived from the control above it.
    ''' </summary>
    Sub ConfigurePaperExample()
        Dim PaperFont As New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim PaperString As String = "Race List"

        Dim ButtonSize As Size = New Size(175, 50)

        PdfHeaderOrgPictureBoxSize = New Size(70, 70)

        btn_RemoveLeftLogo.Font = FontButtonsSmall
        btn_RemoveLeftLogo.Text = "Remove the Logo in this Corner"
        If tpAutoTest = True Then
            btn_RemoveLeftLogo.Text = btn_RemoveLeftLogo.Text & " (Left)"
        End If
        btn_RemoveLeftLogo.Size = ButtonSize
        btn_RemoveLeftLogo.Location = New Point(20, 20)

        btn_UseDefaultLogos.Font = FontButtonsSmall
        btn_UseDefaultLogos.Text = "Use Default Logos"
        btn_UseDefaultLogos.Size = New Size(175, 35)
        btn_UseDefaultLogos.TextAlign = ContentAlignment.MiddleCenter
        ' This centers the button horizontally. With an 800-wide panel it is 400 - 87.5 = 312.5,
        ' rounded to an integer.
        btn_UseDefaultLogos.Location = New Point(pnl_PaperExample.Width / 2 - btn_UseDefaultLogos.Width / 2, 20)
        btn_UseDefaultLogos.BringToFront()

        btn_RemoveRightLogo.Font = FontButtonsSmall
        btn_RemoveRightLogo.Text = "Remove the Logo in this Corner"
        If tpAutoTest = True Then
            btn_RemoveRightLogo.Text = btn_RemoveRightLogo.Text & " (Right)"
        End If
        btn_RemoveRightLogo.Size = ButtonSize
        btn_RemoveRightLogo.Location = New Point(pnl_PaperExample.Width - btn_RemoveRightLogo.Width - 20, 20)

        btn_AddLeftLogo.Font = FontButtonsSmall
        btn_AddLeftLogo.Text = btnTextAdd1
        If tpAutoTest = True Then
            btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
        End If
        btn_AddLeftLogo.Size = ButtonSize
        btn_AddLeftLogo.Location = New Point(20, btn_RemoveLeftLogo.Location.Y + btn_RemoveLeftLogo.Height + 10)

        btn_AddRightLogo.Font = FontButtonsSmall
        btn_AddRightLogo.Text = btnTextAdd1
        If tpAutoTest = True Then
            btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
        End If
        btn_AddRightLogo.Size = ButtonSize
        ' The right add button is aligned under the right remove button, using the same X and the
        ' same 175 width.
        btn_AddRightLogo.Location = New Point(pnl_PaperExample.Width - btn_RemoveRightLogo.Width - 20, btn_RemoveRightLogo.Location.Y + btn_RemoveRightLogo.Height + 10)

        tbox_Info.ReadOnly = True
        tbox_Info.TabStop = False
        tbox_Info.Location = New Point(300, btn_AddLeftLogo.Location.Y)
        tbox_Info.Text = "Below you can see an example of how the upper part of your printed PDF documents will look like."
        tbox_Info.TextAlign = HorizontalAlignment.Center
        tbox_Info.Font = FontButtonsSmall
        tbox_Info.BackColor = pnl_PaperExample.BackColor
        tbox_Info.BorderStyle = BorderStyle.None

        pnl_PaperTop.BackColor = Color.White
        pnl_PaperTop.Location = New Point(20, btn_AddLeftLogo.Location.Y + btn_AddLeftLogo.Height + 10)
        ' The paper top spans the example panel, leaving a 20 px margin on each side.
        pnl_PaperTop.Width = pnl_PaperExample.Width - 20 - 20
        pnl_PaperTop.BringToFront()

        lbl_DocTypeLeft.TextAlign = ContentAlignment.TopLeft
        lbl_DocTypeLeft.Text = PaperString
        lbl_DocTypeLeft.Font = PaperFont
        lbl_DocTypeLeft.Location = New Point(20, 60)

        lbl_DocTypeCenter.TextAlign = ContentAlignment.TopCenter
        lbl_DocTypeCenter.Text = PaperString
        lbl_DocTypeCenter.Font = PaperFont
        ' Centering uses the label's width as it stands at this point, so a later change of text
        ' or font would shift it off center.
        lbl_DocTypeCenter.Location = New Point(pnl_PaperTop.Width / 2 - lbl_DocTypeCenter.Width / 2, 60)

        lbl_DocTypeRight.TextAlign = ContentAlignment.TopRight
        lbl_DocTypeRight.Text = PaperString
        lbl_DocTypeRight.Font = PaperFont
        lbl_DocTypeRight.Location = New Point(pnl_PaperTop.Width - lbl_DocTypeRight.Width - 20, 60)

        lbl_CompName.TextAlign = ContentAlignment.TopCenter
        lbl_CompName.Text = "Spring Pairs"
        lbl_CompName.Font = New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompName.Location = New Point(pnl_PaperTop.Width / 2 - lbl_CompName.Width / 2, 115)

        lbl_CompLocationDate.TextAlign = ContentAlignment.TopCenter
        lbl_CompLocationDate.Text = "Somewhere, 1 - 2 May, 2019"
        lbl_CompLocationDate.Font = New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompLocationDate.Location = New Point(pnl_PaperTop.Width / 2 - lbl_CompLocationDate.Width / 2, 163 + 2)

        pbox_LogoLeft.Location = New Point(20, 20)
        pbox_LogoLeft.Size = PdfHeaderOrgPictureBoxSize
        pbox_LogoLeft.SizeMode = PictureBoxSizeMode.StretchImage

        pbox_LogoRight.Location = New Point(pnl_PaperTop.Width - 20 - pbox_LogoRight.Width, 20)
        pbox_LogoRight.Size = PdfHeaderOrgPictureBoxSize
        pbox_LogoRight.SizeMode = PictureBoxSizeMode.StretchImage

        ' The paper top ends 20 px below the date label, and tbox_LogoConfigType is positioned
        ' from this height.
        pnl_PaperTop.Height = lbl_CompLocationDate.Location.Y + lbl_CompLocationDate.Height + 20

        tbox_LogoConfigType.ReadOnly = True
        tbox_LogoConfigType.TabStop = False
        tbox_LogoConfigType.Location = New Point(20, pnl_PaperTop.Location.Y + pnl_PaperTop.Height + 20)
        tbox_LogoConfigType.Width = pnl_PaperTop.Width
        tbox_LogoConfigType.Font = FontButtonsSmall
        tbox_LogoConfigType.BackColor = pnl_PaperExample.BackColor
        tbox_LogoConfigType.BorderStyle = BorderStyle.None

        ' The final height here is read by ConfigureButtons and by Load, so this method must run
        ' before both.
        pnl_PaperExample.Height = tbox_LogoConfigType.Location.Y + tbox_LogoConfigType.Height + 20

    End Sub

    ''' <summary>
    ''' Save sits at the top of the column. Help's bottom is aligned with the paper top's bottom,
    ''' and Import is stacked above Help.
    ''' </summary>
    Sub ConfigureButtons()

        Dim ButtonSize As Size = New Size(210, 70)

        btn_SaveClose.Font = BigButtonFont
        btn_SaveClose.Size = ButtonSize
        btn_SaveClose.Location = New Point(20, 20)

        btn_CancelClose.Font = BigButtonFont
        btn_CancelClose.Size = ButtonSize

        If Me.AccessibleName = "Default" Then
            ' The checkbox is inserted between Save and Cancel only for a competition that has an
            ' ID and has been saved at least once; otherwise Cancel moves up under Save.
            If Not (String.IsNullOrEmpty(sp_CompID)) And sp_CompNotYetSaved1stTime = False Then
                chbox_AlsoUseThisComp.Visible = True
                chbox_AlsoUseThisComp.Location = New Point(20, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
                btn_CancelClose.Location = New Point(20, chbox_AlsoUseThisComp.Location.Y + chbox_AlsoUseThisComp.Height + 20)
            Else
                chbox_AlsoUseThisComp.Visible = False
                btn_CancelClose.Location = New Point(20, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
            End If
        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            chbox_AlsoUseThisComp.Visible = False
            btn_CancelClose.Location = New Point(20, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
        End If

        btn_Help.Font = BigButtonFont
        btn_Help.Size = ButtonSize
        btn_Help.Location = New Point(btn_Help.Location.X, AlignControlY(pnl_PaperTop, btn_Help, pnl_Buttons) + pnl_PaperTop.Height - btn_Help.Height)

        btn_ImportNewLogo.Font = BigButtonFont
        btn_ImportNewLogo.Size = ButtonSize
        ' Import is placed 20 px above Help, so Help's location must be set first.
        btn_ImportNewLogo.Location = New Point(btn_Help.Location.X, btn_Help.Location.Y - 20 - btn_ImportNewLogo.Height)

        ' A 210-wide button plus 20 px on each side gives a 250-wide column.
        pnl_Buttons.Width = 20 + btn_SaveClose.Width + 20
        ' Because the column starts at y=0, this height makes its bottom line up with the paper
        ' panel's bottom.
        pnl_Buttons.Height = pnl_PaperExample.Location.Y + pnl_PaperExample.Height

    End Sub

    Private Sub pbox_LogoLeft_Click(sender As Object, e As EventArgs) Handles pbox_LogoLeft.Click
        ' The clicked picture box itself identifies the corner.
        AskUser(sender)
    End Sub

    Private Sub pbox_LogoRight_Click(sender As Object, e As EventArgs) Handles pbox_LogoRight.Click
        AskUser(sender)
    End Sub

    Private Sub btn_AddLeftLogo_Click(sender As Object, e As EventArgs) Handles btn_AddLeftLogo.Click
        ' sender is replaced by the corner's picture box because AskUser and AssignLogo choose the
        ' corner from the box they receive.
        sender = pbox_LogoLeft
        AskUser(sender)
    End Sub

    Private Sub btn_AddRightLogo_Click(sender As Object, e As EventArgs) Handles btn_AddRightLogo.Click
        sender = pbox_LogoRight
        AskUser(sender)
    End Sub

    ''' <summary>
    ''' frm_LogoAdmin2 returns the chosen logo path in its AccessibleName. If the dialog is
    ''' cancelled, the corner and the state fields stay unchanged.
    ''' </summary>
    Private Sub AskUser(pbox As PictureBox)
        Dim FrmLogo2 As New frm_LogoAdmin2
        If FrmLogo2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AssignLogo(pbox, FrmLogo2.AccessibleName)
            UseCorrectBottomText()
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        FrmLogo2.Dispose()
    End Sub

    ''' <summary>
    ''' Both corners are reset to the default logos, and a corner whose default path is empty is
    ''' cleared through AssignLogo's else branch.
    ''' </summary>
    Private Sub btn_UseDefaultLogos_Click(sender As Object, e As EventArgs) Handles btn_UseDefaultLogos.Click
        AssignLogo(pbox_LogoLeft, LogoFullPathNameToDisplay(GlobVar.DefaultLeftLogo))
        AssignLogo(pbox_LogoRight, LogoFullPathNameToDisplay(GlobVar.DefaultRightLogo))
        UseCorrectBottomText()
    End Sub

    ''' <summary>
    ''' A non-empty path must name a readable image file; it is scaled to height 70 exactly as in
    ''' Shown. An empty or Nothing path clears the corner. The corner is identified by the picture
    ''' box's Name, so renaming either box would break this method.
    ''' </summary>
    Private Sub AssignLogo(pbox As PictureBox, logoToAssign As String)
        If Not String.IsNullOrEmpty(logoToAssign) Then
            Dim OurBitMap As Bitmap = New Bitmap(IO.Path.GetFullPath(logoToAssign))
            Dim H As Integer = PdfHeaderOrgPictureBoxSize.Height
            Dim Ratio As Double = OurBitMap.Height / H
            Dim NewWidth As Integer = OurBitMap.Width / Ratio

            pbox.Size = New Size(NewWidth, H)

            ' Only the right box needs moving, because its left edge depends on its new width.
            If pbox.Name = "pbox_LogoRight" Then
                pbox.Location = New Point(pnl_PaperTop.Width - 20 - pbox.Width, 20)
            End If

            If pbox.Name = "pbox_LogoLeft" Then
                UpperLeftLogoInUse = True
                btn_RemoveLeftLogo.Visible = True
                btn_AddLeftLogo.Text = btnTextAdd2
                If tpAutoTest = True Then
                    btn_AddLeftLogo.Text = btnTextAdd2 & " (Left)"
                End If
                lbl_DocTypeLeft.Visible = False
                UpperLeftLogoFullFileName = logoToAssign
            End If

            If pbox.Name = "pbox_LogoRight" Then
                UpperRightLogoInUse = True
                btn_AddRightLogo.Text = btnTextAdd2
                If tpAutoTest = True Then
                    btn_AddRightLogo.Text = btnTextAdd2 & " (Right)"
                End If
                btn_RemoveRightLogo.Visible = True
                lbl_DocTypeRight.Visible = False
                UpperRightLogoFullFileName = logoToAssign
            End If

            pbox.Image = Image.FromFile(IO.Path.GetFullPath(logoToAssign))
        Else
            If pbox.Name = "pbox_LogoLeft" Then
                UpperLeftLogoInUse = False
                btn_RemoveLeftLogo.Visible = False
                btn_AddLeftLogo.Text = btnTextAdd1
                If tpAutoTest = True Then
                    btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
                End If
                UpperLeftLogoFullFileName = Nothing
            End If

            If pbox.Name = "pbox_LogoRight" Then
                UpperRightLogoInUse = False
                btn_RemoveRightLogo.Visible = False
                btn_AddRightLogo.Text = btnTextAdd1
                If tpAutoTest = True Then
                    btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
                End If
                UpperRightLogoFullFileName = Nothing
            End If

            pbox.Image = Nothing
        End If

        ' This only turns the center label on; the Remove handlers are where it is hidden.
        If UpperLeftLogoInUse = True And UpperRightLogoInUse = True Then
            lbl_DocTypeCenter.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' In Default mode the text always describes the default configuration and offers no reset. In
    ''' ThisCompOnly mode, the current corners are compared with the default paths, and the "Use
    ''' Default Logos" button appears only when they differ.
    ''' </summary>
    Private Sub UseCorrectBottomText()
        'NOTE UseCorrectBottomText() must be called after UpperLeft/RightLogoInUse and UpperLeft/RightLogoFullFileName have been updated, including also the situations when an NOTE assignment is being cancelled

        If Me.AccessibleName = "Default" Then
            tbox_LogoConfigType.Text = "This is the Deafult Logo Configuration, automatically assigned to all new Competitions"
            btn_UseDefaultLogos.Visible = False

        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            ' VB string comparison treats Nothing and "" as equal, so an empty default and an
            ' empty corner count as matching.
            If LogoFullPathNameToDisplay(GlobVar.DefaultLeftLogo) <> UpperLeftLogoFullFileName Or LogoFullPathNameToDisplay(GlobVar.DefaultRightLogo) <> UpperRightLogoFullFileName Then
                tbox_LogoConfigType.Text = "This Logo Configuration is for this Competition only and differs from the Default Logo Configuration"
                btn_UseDefaultLogos.Visible = True
            Else
                tbox_LogoConfigType.Text = "This Competition is using the Default Logo Configuration"
                btn_UseDefaultLogos.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clearing the left corner mirrors AssignLogo's clear branch, shows the placeholder again, and
    ''' hides the center label, since at most one logo remains.
    ''' </summary>
    Private Sub btn_RemoveLeftLogo_Click(sender As Object, e As EventArgs) Handles btn_RemoveLeftLogo.Click
        UpperLeftLogoInUse = False
        pbox_LogoLeft.Image = Nothing
        UpperLeftLogoFullFileName = Nothing
        btn_AddLeftLogo.Text = btnTextAdd1
        If tpAutoTest = True Then
            btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
        End If
        btn_RemoveLeftLogo.Visible = False
        lbl_DocTypeLeft.Visible = True
        lbl_DocTypeLeft.BringToFront()
        lbl_DocTypeCenter.Visible = False
        UseCorrectBottomText()
    End Sub

    ''' <summary>
    ''' This is the right-corner counterpart of the left remove handler.
    ''' </summary>
    Private Sub btn_RemoveRightLogo_Click(sender As Object, e As EventArgs) Handles btn_RemoveRightLogo.Click
        UpperRightLogoInUse = False
        pbox_LogoRight.Image = Nothing
        UpperRightLogoFullFileName = Nothing
        btn_AddRightLogo.Text = btnTextAdd1
        If tpAutoTest = True Then
            btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
        End If
        btn_RemoveRightLogo.Visible = False
        lbl_DocTypeRight.Visible = True
        lbl_DocTypeRight.BringToFront()
        lbl_DocTypeCenter.Visible = False
        UseCorrectBottomText()
    End Sub

    ''' <summary>
    ''' The import dialog is modal, and the corners of this form are not reloaded afterwards.
    ''' </summary>
    Private Sub btn_ImportNewLogo_Click(sender As Object, e As EventArgs) Handles btn_ImportNewLogo.Click
        Dim frmLogo3 As New frm_LogoAdmin3
        frmLogo3.ShowDialog()
        frmLogo3.Dispose()
    End Sub

    ''' <summary>
    ''' In each mode, the stored short names are compared with the current ones. If neither corner
    ''' changed, a message is shown and the form stays open; otherwise the new names are written and
    ''' the form closes.
    ''' </summary>
    Private Sub btn_SaveClose_Click(sender As Object, e As EventArgs) Handles btn_SaveClose.Click

        If Me.AccessibleName = "Default" Then
            ' The comparison uses the short form, so a logo from an official folder matches the
            ' stored name.
            If GlobVar.DefaultLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName) And GlobVar.DefaultRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName) Then
                Dim msgTitle As String
                Dim msgTextFirstPart As String
                Dim msgTextSecondPart As String
                Dim msgButtons As gpMsgBoxButtons
                Dim msgIcon As gpMsgBoxIcon
                Dim msgDefaultButton As Integer
                Dim msgReply As DialogResult

                msgTitle = "No changes found"
                msgTextFirstPart = "You have not changed any of the Logos." + vbNewLine + vbNewLine
                msgTextSecondPart = "Please Update at least one of the Logos before Saving, or press Cancel."
                msgButtons = gpMsgBoxButtons.OK
                msgIcon = gpMsgBoxIcon.Information
                msgDefaultButton = 1
                msgReply = gpMsgBox(msgTextFirstPart & msgTextSecondPart, msgTitle, msgButtons, msgIcon, msgDefaultButton)
                Exit Sub
            End If

            GlobVar.DefaultLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName)
            GlobVar.DefaultRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName)
            ' The new defaults are persisted before the optional copy to the competition.
            GlobVar.SaveAllGlobalValues()

            ' The checkbox can only be visible for a competition that has been saved once, so
            ' sp_CompFileName refers to a saved competition here.
            If chbox_AlsoUseThisComp.Checked = True Then
                Comp.UpperLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName)
                Comp.UpperRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName)
                WriteCompFile(sp_CompFileName)
            End If

        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            If Comp.UpperLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName) And Comp.UpperRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName) Then
                Dim msgTitle As String
                Dim msgTextFirstPart As String
                Dim msgTextSecondPart As String
                Dim msgButtons As gpMsgBoxButtons
                Dim msgIcon As gpMsgBoxIcon
                Dim msgDefaultButton As Integer
                Dim msgReply As DialogResult

                msgTitle = "No changes found"
                msgTextFirstPart = "You have not changed any of the Logos." + vbNewLine + vbNewLine
                msgTextSecondPart = "Please Update at least one of the Logos before Saving, or press Cancel."
                msgButtons = gpMsgBoxButtons.OK
                msgIcon = gpMsgBoxIcon.Information
                msgDefaultButton = 1
                msgReply = gpMsgBox(msgTextFirstPart & msgTextSecondPart, msgTitle, msgButtons, msgIcon, msgDefaultButton)
                Exit Sub
            End If

            Comp.UpperLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName)
            Comp.UpperRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName)
            WriteCompFile(sp_CompFileName)

        End If

        ' This line is reached only after saving, because the no-change paths exit earlier.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Logos inside folders named ImgaOfficialLogos or SecondaryOfficialLogos are reduced to
    ''' folder\file, and any other path is kept whole. For example, C:\X\ImgaOfficialLogos\a.png
    ''' becomes ImgaOfficialLogos\a.png, while D:\Pics\b.png stays unchanged.
    ''' </summary>
    Private Function LogoShortNameToSave(fullPathFileName As String) As String

        ' In VB, comparing a String to Nothing is also true for "", so an empty name returns early
        ' as well.
        If fullPathFileName = Nothing Then
            Return fullPathFileName
        End If

        Dim FileName As String = IO.Path.GetFileName(fullPathFileName)
        Dim DirectoryName As String = IO.Path.GetDirectoryName(fullPathFileName)
        ' Splitting on both separators makes the last element the immediate parent folder. For
        ' C:\a.png the directory is C:\, the last element is empty, and the full path is kept.
        Dim DirelySplitDirName() As String = DirectoryName.Split("\"c, "/"c)
        Dim DirectoryOneStep As String = DirelySplitDirName(DirelySplitDirName.GetUpperBound(0))

        ' Only these two folder names are shortened, and the result always uses a backslash.
        If DirectoryOneStep = "ImgaOfficialLogos" Or DirectoryOneStep = "SecondaryOfficialLogos" Then
            Return DirectoryOneStep & "\" & FileName
        Else
            Return fullPathFileName
        End If

    End Function

    Private Sub btn_CancelClose_Click(sender As Object, e As EventArgs) Handles btn_CancelClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' An empty string or Nothing gives 0. Other text goes through VB's implicit String-to-Integer
    ''' conversion, which rounds decimals and throws InvalidCastException for non-numeric text.
    ''' </summary>
    Public Function GPC_StrToInt(ByVal TextString As String) As Integer
        'converts a string into an integer

        If TextString = "" Then
            Return 0
        Else
            Return TextString
        End If
    End Function

    ''' <summary>
    ''' This shows a single informational message explaining that a competition's own logo
    ''' configuration overrides the default.
    ''' </summary>
    Private Sub btn_Help_Click(sender As Object, e As EventArgs) Handles btn_Help.Click
        Dim CrLf4 As String = vbNewLine & vbNewLine

        Dim msgTitle As String = "How to configure Logos"
        Dim msgText As String = "A Logo Config can be for a specific comp and initially default for all comps." + CrLf4
        msgText = msgText + "If a comp has been assigned a specific Logo Config then that will overide the Default config."

        Dim msgButtons As gpMsgBoxButtons = gpMsgBoxButtons.OK
        Dim msgIcon As gpMsgBoxIcon = gpMsgBoxIcon.Information
        Dim msgDefaultButton As Integer = 1

        Dim msgReply As DialogResult = gpMsgBox(msgText, msgTitle, msgButtons, msgIcon, msgDefaultButton)

    End Sub

End Class
