' Draws the team blocks of a sign page with PdfSharp and, in test mode, records the form's
' settings. PrintT1part lays out an optional trainer line above a grid of five rows of rider
' names, pony names and rider phones. PrintT2part stacks the team name, one rider and the trainer.
' Both read GlobVar.PaperType for their spacing and take StartY by reference, returning it moved
' past what they drew so further content can be placed below. DumpScreenToFile appends checkbox
' states to a text file only when tpAutoTest is set, and the click handlers show layout values in
' that mode.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp

Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X and Y are both vertical positions here: X is the trainer line's top and Y walks down the
    ''' grid rows.
    ''' </summary>
    Private Sub PrintT1part(ByVal gfx As XGraphics, ByVal PageWidth As Integer, ByVal uid As String, ByRef StartY As Integer)

        Dim X As Integer
        Dim Y As Integer
        Dim AV As Integer
        Dim J As Integer

        Dim XTrnr As Integer
        Dim XRid As Integer
        Dim XRidPhn As Integer
        Dim XPny As Integer
        Dim XText As Integer

        Dim sp1 As Integer
        Dim sp2 As Integer
        Dim sp3 As Integer
        Dim sp4 As Integer
        Dim sp5 As Integer

        ' Columns are fractions of the width inside the margins. For example, with PageWidth 600
        ' and spPaperMargin 50 the inner width is 500, giving XRid 50, XTrnr 100, XPny 250,
        ' XRidPhn 400 and XText 450. The trainer phone uses XRidPhn.
        XTrnr = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.1)
        XRidPhn = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.7)

        XRid = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0)
        XPny = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.4)
        XText = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.8)

        sp1 = 20
        sp2 = 16

        ' For A4, sp3 is 24, sp4 is 19 (19.2 rounded) and sp5 is 20. For Letter they are 26, 21
        ' (20.8 rounded) and 25. Any other paper type leaves all three at their default of zero.
        Select Case GlobVar.PaperType
            Case "A4"
                sp3 = CInt(sp1 * 1.2)
                sp4 = CInt(sp2 * 1.2)
                sp5 = 20
            Case "Letter"
                sp3 = CInt(sp1 * 1.3)
                sp4 = CInt(sp2 * 1.3)
                sp5 = 25
            Case Else
        End Select

        Dim fontT1 As New XFont(spPaperFontName, sp1, XFontStyle.BoldItalic)
        Dim fontNames As New XFont(spPaperFontName, sp2, XFontStyle.BoldItalic)

        ' Both positions start one sp5 gap below StartY. StartY is first moved by 3*sp5, and that
        ' value stands only when neither the trainer nor the grid sections are checked.
        X = StartY + sp5
        Y = StartY + sp5
        StartY = StartY + 3 * sp5

        If chbox_T1_TrainerName.Checked Then
            gfx.DrawString(Comp.TrainerName(uid) & " (trainer)", fontT1, XBrushes.Black, XTrnr, X, XStringFormats.TopLeft)
            If chbox_T1_TrainerPhone.Checked Then gfx.DrawString(ValPrtTxt(Comp.TrainerPhone(uid)), fontT1, XBrushes.Black, XRidPhn, X, XStringFormats.TopLeft)
            ' On A4 with StartY 100, the trainer line sits at 120, the grid starts at 120+24+20 =
            ' 164, and StartY becomes 184.
            Y = X + sp3 + sp5
            StartY = Y + sp5
        End If

        ' AV keeps the grid's top row, so the rider, phone and pony columns all start level.
        ' Without a trainer line it is StartY+sp5.
        AV = Y
        If chbox_T1_RiderNames.Checked Then
            Y = AV
            ' Exactly five rows are always drawn, whatever the entry count, so the grid height is
            ' fixed at 5*sp4.
            For J = 1 To 5
                gfx.DrawString(ValPrtTxt(Comp.RiderName(uid, J)), fontNames, XBrushes.Black, XRid, Y, XStringFormats.TopLeft)
                Y = Y + sp4
            Next
            If chbox_T1_RiderPhones.Checked Then
                Y = AV
                For J = 1 To 5
                    gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, J)), fontNames, XBrushes.Black, XText, Y, XStringFormats.TopLeft)
                    Y = Y + sp4
                Next
            End If
            ' StartY is reassigned rather than added to, so checking both riders and ponies gives
            ' the same bottom, AV+5*sp4. The extra sp5 replaces the spacing the trainer line would
            ' have given.
            StartY = Y
            If chbox_T1_TrainerName.Checked = False Then
                StartY = StartY + sp5
            End If
        End If

        If chbox_T1_PonyNames.Checked Then
            Y = AV
            For J = 1 To 5
                gfx.DrawString(ValPrtTxt(Comp.PonyName(uid, J)), fontNames, XBrushes.Black, XPny, Y, XStringFormats.TopLeft)
                Y = Y + sp4
            Next
            ' The pony loop also runs five rows from AV, so its Y equals the rider loop's and
            ' overwrites StartY with the same bottom.
            StartY = Y
            If chbox_T1_TrainerName.Checked = False Then
                StartY = StartY + sp5
            End If
        End If

        ' The final gap closes the block. On A4 with StartY 100 and everything checked, the grid
        ' ends at 164+95 = 259 and StartY returns as 279.
        StartY = StartY + sp5

    End Sub

    ''' <summary>
    ''' Y is not a coordinate here but the rider index passed to Comp.RiderName and Comp.RiderPhone.
    ''' X1, X2 and X3 are the vertical positions of the team, rider and trainer lines.
    ''' </summary>
    Private Sub PrintT2part(ByVal gfx As XGraphics, ByVal Y As Integer, ByVal uid As String, ByVal PageWidth As Integer, ByRef StartY As Integer)

        Dim sp1 As Integer
        Dim sp2 As Integer
        Dim sp3 As Integer
        Dim sp4 As Integer
        Dim sp5 As Integer
        Dim sp6 As Integer
        Dim sp7 As Integer

        Dim XCtr As Integer
        Dim XRid As Integer
        Dim XTrnr As Integer
        Dim XRidPhn As Integer
        Dim XTrnrPhn As Integer

        ' The team name is centred on XCtr with TopCenter. The rider and trainer lines share the
        ' 0.1 column, and both phones share the 0.7 column.
        XCtr = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.5)
        XRid = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.1)
        XTrnr = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.1)
        XRidPhn = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.7)
        XTrnrPhn = spPaperMargin + CInt((PageWidth - 2 * spPaperMargin) * 0.7)

        sp1 = 30
        sp2 = 20
        sp3 = 16

        ' For A4 this gives sp4 36, sp5 24, sp6 19 and sp7 20. For Letter it gives 39, 26, 21 and
        ' 25. Other paper types leave them at zero.
        Select Case GlobVar.PaperType
            Case "A4"
                sp4 = CInt(sp1 * 1.2)
                sp5 = CInt(sp2 * 1.2)
                sp6 = CInt(sp3 * 1.2)
                sp7 = 20
            Case "Letter"
                sp4 = CInt(sp1 * 1.3)
                sp5 = CInt(sp2 * 1.3)
                sp6 = CInt(sp3 * 1.3)
                sp7 = 25
            Case Else
        End Select

        Dim fontT2 As New XFont(spPaperFontName, sp1, XFontStyle.BoldItalic)
        Dim fontRid As New XFont(spPaperFontName, sp2, XFontStyle.BoldItalic)
        Dim fontTrnr As New XFont(spPaperFontName, sp3, XFontStyle.BoldItalic)

        Dim X1, X2, X3 As Integer

        ' All three lines start one sp7 below StartY. Each checked section pushes the lines after
        ' it down.
        X1 = StartY + sp7
        X2 = StartY + sp7
        X3 = StartY + sp7

        If chbox_T2_TeamName.Checked Then
            gfx.DrawString(ValPrtTxt(Comp.UnitName(uid)), fontT2, XBrushes.Black, XCtr, X1, XStringFormats.TopCenter)
            ' On A4 with StartY 100, the team name sits at 120, the rider at 176, and the trainer
            ' at 176+24+20 = 220. StartY returns as 220+19+20 = 259.
            StartY = X1 + sp4 + sp7
            X2 = StartY
            X3 = StartY
        Else
            ' Skipping the team name leaves X2 and X3 at their start, so the rider line takes the
            ' top slot. The 2*sp7 added here survives only if the later sections are skipped too.
            ' For example, with all three off on A4, StartY moves by 120.
            StartY = StartY + 2 * sp7
        End If

        If chbox_T2_RiderName.Checked Then
            gfx.DrawString(Comp.RiderName(uid, Y) & " (rider)", fontRid, XBrushes.Black, XRid, X2, XStringFormats.TopLeft)
            If chbox_T2_RiderPhone.Checked Then gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, Y)), fontRid, XBrushes.Black, XRidPhn, X2, XStringFormats.TopLeft)
            StartY = X2 + sp5 + sp7
            X3 = StartY
        Else
            ' X3 stays where it was, so the trainer line moves up into the rider's slot. The later
            ' branch then recomputes StartY from X3.
            StartY = StartY + 2 * sp7
        End If

        If chbox_T2_TrainerName.Checked Then
            gfx.DrawString(Comp.TrainerName(uid) & " (trainer)", fontTrnr, XBrushes.Black, XTrnr, X3, XStringFormats.TopLeft)
            If chbox_T2_TrainerPhone.Checked Then gfx.DrawString(ValPrtTxt(Comp.TrainerPhone(uid)), fontTrnr, XBrushes.Black, XTrnrPhn, X3, XStringFormats.TopLeft)
            StartY = X3 + sp6 + sp7
        Else
            StartY = StartY + 2 * sp7
        End If

    End Sub

    ''' <summary>
    ''' Runs on every form close, whatever the close reason, and hands off to SetThisFormToNothing.
    ''' </summary>
    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call SetThisFormToNothing(11)
    End Sub

    ''' <summary>
    ''' Appends one snapshot block per call, naming the control passed in as the reason. The value
    ''' "Displayed" is reported as the form being opened instead.
    ''' </summary>
    Sub DumpScreenToFile(ByVal controlThatWasUpdated As String)

        Dim Fname As String
        Dim SText1, SText2, cText As String
        Dim SL As System.IO.StreamWriter

        'This procedure dumps the current form selections & settings to a file
        'for test purposes.

        'Check if user requested that the dump be performed.
        If tpAutoTest = False Then Exit Sub

        'Set up file name & testing parameters
        Fname = spFullPrintFolderName & "Signs - Configuration & Text.txt"
        SText1 = "This file containes the current status of the Signs Form."
        SText2 = "All dumps are done whenever an update was performed & saved."

        'If file does not exist, open file and display header
        If Not System.IO.File.Exists(Fname) Then
            ' CreateDirectory does nothing when the folder exists. It is needed because AppendText
            ' creates a missing file but not a missing folder. The two-line header is written only
            ' when the file is new.
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            SL = System.IO.File.AppendText(Fname)
            SL.WriteLine(SText1)
            SL.WriteLine(SText2)
            SL.WriteLine()
            SL.WriteLine()
            SL.Close()
        End If

        'Start writing output to file
        SL = System.IO.File.AppendText(Fname)
        SL.WriteLine("**************************************************************************************************************************************************************************************")

        'Display whether or not the form was displayed
        cText = "Reason for this Dump: " & controlThatWasUpdated & " was updated."
        If controlThatWasUpdated = "Displayed" Then cText = "Form was opened."
        SL.WriteLine(cText)
        SL.WriteLine()

        ' Only the checkbox group for the current Comp.Type and the selected layout button is
        ' written. "Ind" writes the I2 group without checking a button, and any other type writes
        ' no checkbox lines.
        If Comp.Type = "Team" AndAlso rbtn_T1.Checked Then
            SL.WriteLine("chbox_T1_Heading = " & chbox_T1_Heading.Checked)
            SL.WriteLine("rbtn_T1_StdHeading = " & rbtn_T1_StdHeading.Checked)
            SL.WriteLine("rbtn_T1_CustHeading = " & rbtn_T1_CustHeading.Checked)
            SL.WriteLine("chbox_T1_AddText1 = " & chbox_T1_AddText1.Checked)
            SL.WriteLine("chbox_T1_AddText2 = " & chbox_T1_AddText2.Checked)
            SL.WriteLine("chbox_T1_Header = " & chbox_T1_Header.Checked)
            SL.WriteLine("chbox_T1_Footer = " & chbox_T1_Footer.Checked)
            SL.WriteLine("chbox_T1_PonyNames = " & chbox_T1_PonyNames.Checked)
            SL.WriteLine("chbox_T1_TrainerName = " & chbox_T1_TrainerName.Checked)
            SL.WriteLine("chbox_T1_RiderNames = " & chbox_T1_RiderNames.Checked)
            SL.WriteLine("chbox_T1_TrainerPhone = " & chbox_T1_TrainerPhone.Checked)
            SL.WriteLine("chbox_T1_RiderPhones = " & chbox_T1_RiderPhones.Checked)
        End If

        If Comp.Type = "Team" AndAlso rbtn_T2.Checked Then
            SL.WriteLine("chbox_T2_Heading = " & chbox_T2_Heading.Checked)
            SL.WriteLine("rbtn_T2_StdHeading = " & rbtn_T2_StdHeading.Checked)
            SL.WriteLine("rbtn_T2_CustHeading = " & rbtn_T2_CustHeading.Checked)
            SL.WriteLine("chbox_T2_AddText1 = " & chbox_T2_AddText1.Checked)
            SL.WriteLine("chbox_T2_AddText2 = " & chbox_T2_AddText2.Checked)
            SL.WriteLine("chbox_T2_Header = " & chbox_T2_Header.Checked)
            SL.WriteLine("chbox_T2_Footer = " & chbox_T2_Footer.Checked)
            SL.WriteLine("chbox_T2_TeamName = " & chbox_T2_TeamName.Checked)
            SL.WriteLine("chbox_T2_TrainerName = " & chbox_T2_TrainerName.Checked)
            SL.WriteLine("chbox_T2_RiderName = " & chbox_T2_RiderName.Checked)
            SL.WriteLine("chbox_T2_TrainerPhone = " & chbox_T2_TrainerPhone.Checked)
            SL.WriteLine("chbox_T2_RiderPhone = " & chbox_T2_RiderPhone.Checked)
        End If

        If Comp.Type = "Pair" AndAlso rbtn_P1.Checked Then
            SL.WriteLine("chbox_P1_Heading = " & chbox_P1_Heading.Checked)
            SL.WriteLine("rbtn_P1_StdHeading = " & rbtn_P1_StdHeading.Checked)
            SL.WriteLine("rbtn_P1_CustHeading = " & rbtn_P1_CustHeading.Checked)
            SL.WriteLine("chbox_P1_AddText1 = " & chbox_P1_AddText1.Checked)
            SL.WriteLine("chbox_P1_AddText2 = " & chbox_P1_AddText2.Checked)
            SL.WriteLine("chbox_P1_Header = " & chbox_P1_Header.Checked)
            SL.WriteLine("chbox_P1_Footer = " & chbox_P1_Footer.Checked)
            SL.WriteLine("chbox_P1_PonyNames = " & chbox_P1_PonyNames.Checked)
            SL.WriteLine("chbox_P1_RiderNames = " & chbox_P1_RiderNames.Checked)
            SL.WriteLine("chbox_P1_RiderPhones = " & chbox_P1_RiderPhones.Checked)
        End If

        If Comp.Type = "Pair" AndAlso rbtn_P2.Checked Then
            SL.WriteLine("chbox_P2_Heading = " & chbox_P2_Heading.Checked)
            SL.WriteLine("rbtn_P2_StdHeading = " & rbtn_P2_StdHeading.Checked)
            SL.WriteLine("rbtn_P2_CustHeading = " & rbtn_P2_CustHeading.Checked)
            SL.WriteLine("chbox_P2_AddText1 = " & chbox_P2_AddText1.Checked)
            SL.WriteLine("chbox_P2_AddText2 = " & chbox_P2_AddText2.Checked)
            SL.WriteLine("chbox_P2_Header = " & chbox_P2_Header.Checked)
            SL.WriteLine("chbox_P2_Footer = " & chbox_P2_Footer.Checked)
            SL.WriteLine("chbox_P2_PairName = " & chbox_P2_PairName.Checked)
            SL.WriteLine("chbox_P2_RiderName = " & chbox_P2_RiderName.Checked)
            SL.WriteLine("chbox_P2_RiderPhone = " & chbox_P2_RiderPhone.Checked)
        End If

        If Comp.Type = "Ind" Then
            SL.WriteLine("chbox_I2_Heading = " & chbox_I2_Heading.Checked)
            SL.WriteLine("rbtn_I2_StdHeading = " & rbtn_I2_StdHeading.Checked)
            SL.WriteLine("rbtn_I2_CustHeading = " & rbtn_I2_CustHeading.Checked)
            SL.WriteLine("chbox_I2_AddText1 = " & chbox_I2_AddText1.Checked)
            SL.WriteLine("chbox_I2_AddText2 = " & chbox_I2_AddText2.Checked)
            SL.WriteLine("chbox_I2_Header = " & chbox_I2_Header.Checked)
            SL.WriteLine("chbox_I2_Footer = " & chbox_I2_Footer.Checked)
            SL.WriteLine("chbox_I2_RiderName = " & chbox_I2_RiderName.Checked)
            SL.WriteLine("chbox_I2_RiderPhone = " & chbox_I2_RiderPhone.Checked)
        End If

        ' Enabled, not content, decides which custom texts are recorded. The blank separator
        ' appears only if at least one of them is recorded.
        If tbox_HeadingText.Enabled Or tbox_AddText1.Enabled Or tbox_AddText2.Enabled Then SL.WriteLine()

        ' Multi-line text is written as-is, so one entry can span several lines of the file.
        If tbox_HeadingText.Enabled Then
            SL.WriteLine("Customized Heading:")
            SL.WriteLine(tbox_HeadingText.Text)
        End If

        If tbox_AddText1.Enabled Then
            SL.WriteLine("Additional Text #1:")
            SL.WriteLine(tbox_AddText1.Text)
        End If

        If tbox_AddText2.Enabled Then
            SL.WriteLine("Additional Text #2:")
            SL.WriteLine(tbox_AddText2.Text)
        End If

        'Close file
        SL.WriteLine()
        ' Closing the writer flushes the block to disk before the next call reopens the file.
        SL.Close()

    End Sub

    Private Sub gbox_I2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles gbox_I2.Validated

    End Sub

    Private Sub lbl_CompName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompName.Click

        ' In test mode, clicking the competition name shows the panel's current vertical offset.
        If tpAutoTest Then MsgBox("pnl_FormData.Location.Y = " & pnl_FormData.Location.Y)

    End Sub

    Private Sub lbl_CompPlaceDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompPlaceDate.Click

        ' In test mode, shows the entry of spFormPanelsResetCounter for this form's FormNum.
        If tpAutoTest Then MsgBox(spFormPanelsResetCounter(FormNum))

    End Sub

End Class
