' Builds a landscape PDF of stable signs with PdfSharp, with one or more pages for each unit in
' Comp.AllUnitIDs. PrintSigns reads the competition type and the form's radio buttons to choose
' one sign mode and a page count per unit. For each page it draws national flags and the unit or
' pony name. It then hands the rest of the page to a per-mode helper, passing StartY ByRef so that
' helper returns the next free vertical position for the additional text boxes. Each page's
' XGraphics is kept in an array so that a second pass can add the header, custom heading and
' footer once the total page count is known. The document is then saved and closed.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing.Layout

Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------------------------
    '   Print the Signs
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub PrintSigns(ByVal TestPrint As Boolean)

        ' Every page gets this orientation from DefinePaper2, and PdfTitle serves both as the
        ' header title and as the name handed to SavePdfDocument.
        Const PageOrientation As String = "Landscape"
        Const PdfTitle As String = "Paddock Stable Signs"

        ' These are declared outside the page loop, so values computed on one page stay in place
        ' for later pages until they are set again.
        Dim AddText1PosX As Integer
        Dim AddText2PosX As Integer
        Dim AddText1Width As Integer
        Dim AddText2Width As Integer

        ' These flags, like PrintHea, PrintFoo and the heading flags below, are only ever set to
        ' True inside the page loop and never cleared, so the second pass sees whatever the last
        ' page set.
        Dim PrintAddTxt1 As Boolean = False
        Dim PrintAddTxt2 As Boolean = False

        ' i counts pages within one unit (1 to RepeatFactor) and is also passed on as the
        ' pony/rider index, so page i of a unit shows partner or pony number i.
        Dim i As Integer
        ' PageNumberStartX is the running page counter. It starts at 0 and is incremented before
        ' each page is added, so the first page is 1 and slot 0 of gfxPDF1 stays empty.
        Dim PageNumberStartX As Integer
        Dim PageNumberStartY As Integer

        Dim TPName As String
        Dim TPNameLine0 As String

        ' Pages printed per unit. It stays 0 if no mode matches below, and then the inner loop
        ' never runs.
        Dim RepeatFactor As Integer

        Dim pdf1 As PdfSharp.Pdf.PdfDocument = New PdfDocument
        Dim FontSizeText As Integer = 30
        Dim FontSizeTitle As Integer = 50
        ' Integer result: 50 * 1.2 = 60 points, used as the gap between the name line and the body
        ' of the sign.
        Dim LineHeight As Integer = FontSizeTitle * 1.2

        Dim FontTest As XFont = New XFont(spPaperFontName, FontSizeText, XFontStyle.BoldItalic)
        Dim pgPDF1 As PdfSharp.Pdf.PdfPage
        ' One XGraphics per page, grown with ReDim Preserve. These objects must stay alive until
        ' the header/footer pass after the main loop has drawn on every page.
        Dim gfxPDF1() As PdfSharp.Drawing.XGraphics
        Dim FontTitle As PdfSharp.Drawing.XFont = New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeTitle, XFontStyle.BoldItalic)

        Dim UnitID As String

        ' At most one of these mode flags becomes True in the Select below, and every later block
        ' branches on them.
        Dim flagT1 As Boolean = False                                       'print Tn part
        Dim flagT2 As Boolean = False
        Dim flagP1 As Boolean = False
        Dim flagP2 As Boolean = False
        Dim flagI2 As Boolean = False
        Dim PrintHea As Boolean = False                                       'print header
        Dim PrintFoo As Boolean = False                                       'print footer
        Dim PrintStdHead As Boolean = False
        Dim PrintCusHead As Boolean = False
        Dim PageNum As Integer = 0

        Dim PageWidth As Integer
        Dim PageHeight As Integer
        Dim PageHeightusable As Integer

        Dim MiddlePos As Integer
        Dim SignStartY As Integer

        ' A 1-point black pen used for the frame drawn around each flag.
        Dim BorderPen As XPen = New XPen(XColor.FromArgb(0, 0, 0))
        BorderPen.Width = 1

        '---------------------------------------------------------------------------------------------------------
        '   Check every bloody case for correct set-up
        '---------------------------------------------------------------------------------------------------------

        Select Case Comp.Type
            ' Team mode: T1 gives one page per team, T2 gives five pages per team (one per pony
            ' index). The PageNum set here is overwritten later by the real page count.
            Case "Team"

                If rbtn_T1.Checked Then
                    flagT1 = True
                    RepeatFactor = 1
                    PageNum = Comp.TotNumTPIs
                End If

                If rbtn_T2.Checked Then
                    flagT2 = True
                    RepeatFactor = 5
                    PageNum = Comp.TotNumTPIs * 5
                End If

            ' Pair mode: P1 gives one page per pair, P2 gives one page for each of the two
            ' partners.
            Case "Pair"

                If rbtn_P1.Checked Then
                    flagP1 = True
                    RepeatFactor = 1
                    PageNum = Comp.TotNumTPIs
                End If

                If rbtn_P2.Checked Then
                    flagP2 = True
                    RepeatFactor = 2
                    PageNum = Comp.TotNumTPIs * 2
                End If

            ' Individual mode has no radio choice and always gives one page per unit.
            Case "Ind"
                flagI2 = True
                RepeatFactor = 1
                PageNum = Comp.TotNumTPIs

            ' Here no flag is set and RepeatFactor stays 0, so no pages are added, and neither
            ' loop below draws anything.
            Case Else
                MsgBox("Invalid CompType in 09Label!")

        End Select

        '---------------------------------------------------------------------------------------------------------
        '   Up-date the "document" varaibles (headings, border and additional text01/02)
        '           prepare for next iteration
        '---------------------------------------------------------------------------------------------------------
        For Each UnitID In Comp.AllUnitIDs

            ' Pages are added in unit order, then by repeat index. For example, 3 teams in T2 mode
            ' give pages 1 to 15, with pages 1 to 5 for the first team.
            For i = 1 To RepeatFactor
                PageNumberStartX = PageNumberStartX + 1
                pgPDF1 = pdf1.AddPage()
                ' Preserve keeps the graphics of earlier pages, and the upper bound always equals
                ' the current page number.
                ReDim Preserve gfxPDF1(PageNumberStartX)
                gfxPDF1(PageNumberStartX) = XGraphics.FromPdfPage(pgPDF1)

                ' The layout below reads PageWidth and PageHeightusable right after this call, so
                ' it relies on DefinePaper2 setting them for this page.
                Call DefinePaper2(pgPDF1, PageOrientation, PageWidth, PageHeight, MiddlePos, PageHeightusable)

                Dim LevelLine1 As Integer
                LevelLine1 = PageWidth - spPaperMargin - spPaperMargin

                Dim levelline2 As Integer
                levelline2 = PageHeightusable - 200

                Dim levelline3 As Integer
                levelline3 = PageHeightusable - 170

                Dim levelline4 As Integer
                levelline4 = PageHeightusable - 140

                ' Only the block for the selected mode runs. It copies that mode's header, footer,
                ' heading and additional-text check boxes into the shared print flags.
                If flagT1 = True Then
                    If chbox_T1_Header.Checked = True Then
                        PrintHea = True
                    End If
                    If chbox_T1_Footer.Checked = True Then
                        PrintFoo = True
                    End If
                    ' The standard and custom heading flags depend on the same check box plus a
                    ' radio button, so normally only one of them becomes True.
                    If chbox_T1_Heading.Checked = True And rbtn_T1_StdHeading.Checked = True Then
                        PrintStdHead = True
                    End If
                    If chbox_T1_Heading.Checked = True And rbtn_T1_CustHeading.Checked = True Then
                        PrintCusHead = True
                    End If
                    If chbox_T1_RiderNames.Checked = True Or
                            chbox_T1_PonyNames.Checked = True Then

                    End If
                    If chbox_T1_AddText1.Checked = True Then
                        PrintAddTxt1 = True
                    End If
                    If chbox_T1_AddText2.Checked = True Then
                        PrintAddTxt2 = True
                    End If
                End If

                If flagT2 = True Then
                    If chbox_T2_Header.Checked = True Then
                        PrintHea = True
                    End If
                    If chbox_T2_Footer.Checked = True Then
                        PrintFoo = True
                    End If
                    If chbox_T2_Heading.Checked = True And rbtn_T2_StdHeading.Checked = True Then
                        PrintStdHead = True
                    End If
                    If chbox_T2_Heading.Checked = True And rbtn_T2_CustHeading.Checked = True Then
                        PrintCusHead = True
                    End If

                    If chbox_T2_AddText1.Checked = True Then
                        PrintAddTxt1 = True
                    End If
                    If chbox_T2_AddText2.Checked = True Then
                        PrintAddTxt2 = True
                    End If
                End If

                If flagP1 = True Then
                    If chbox_P1_Header.Checked = True Then
                        PrintHea = True
                    End If
                    If chbox_P1_Footer.Checked = True Then
                        PrintFoo = True
                    End If
                    If chbox_P1_Heading.Checked = True And rbtn_P1_StdHeading.Checked = True Then
                        PrintStdHead = True
                    End If
                    If chbox_P1_Heading.Checked = True And rbtn_P1_CustHeading.Checked = True Then
                        PrintCusHead = True
                    End If
                    If chbox_P1_RiderNames.Checked = True Or
                            chbox_P1_PonyNames.Checked = True Then

                    End If
                    If chbox_P1_AddText1.Checked = True Then
                        PrintAddTxt1 = True
                    End If
                    If chbox_P1_AddText2.Checked = True Then
                        PrintAddTxt2 = True
                    End If
                End If

                If flagP2 = True Then
                    If chbox_P2_Header.Checked = True Then
                        PrintHea = True
                    End If
                    If chbox_P2_Footer.Checked = True Then
                        PrintFoo = True
                    End If
                    If chbox_P2_Heading.Checked = True And rbtn_P2_StdHeading.Checked = True Then
                        PrintStdHead = True
                    End If
                    If chbox_P2_Heading.Checked = True And rbtn_P2_CustHeading.Checked = True Then
                        PrintCusHead = True
                    End If
                    If chbox_P2_AddText1.Checked = True Then
                        PrintAddTxt1 = True
                    End If
                    If chbox_P2_AddText2.Checked = True Then
                        PrintAddTxt2 = True
                    End If
                End If

                If flagI2 = True Then
                    If chbox_I2_Header.Checked = True Then
                        PrintHea = True
                    End If
                    If chbox_I2_Footer.Checked = True Then
                        PrintFoo = True
                    End If
                    If chbox_I2_Heading.Checked = True And rbtn_I2_StdHeading.Checked = True Then
                        PrintStdHead = True
                    End If
                    If chbox_I2_Heading.Checked = True And rbtn_I2_CustHeading.Checked = True Then
                        PrintCusHead = True
                    End If
                    If chbox_I2_AddText1.Checked = True Then
                        PrintAddTxt1 = True
                    End If
                    If chbox_I2_AddText2.Checked = True Then
                        PrintAddTxt2 = True
                    End If
                End If

                ' Text box 1 is always 200 wide at the left margin. If both boxes are on, box 2
                ' starts 30 to its right and fills the rest of the width; alone, box 2 takes the
                ' full printable width. For example, with PageWidth 842 and margin 40, box 2
                ' starts at 270 and is 532 wide.
                If PrintAddTxt1 = True Then
                    AddText1PosX = spPaperMargin
                    AddText1Width = 200
                End If
                If PrintAddTxt2 = True Then
                    If PrintAddTxt1 = True Then
                        AddText2PosX = spPaperMargin + AddText1Width + 30
                        AddText2Width = PageWidth - AddText2PosX - spPaperMargin
                    Else
                        AddText2PosX = spPaperMargin
                        AddText2Width = PageWidth - 2 * spPaperMargin
                    End If
                End If
                '----------------------------------------------------------------------------------------------
                '   Start tha actual printing

                SignStartY = spPaperMargin + spPaperFontSizeDocType * spPaperDocTypeSpaceFactor + spPaperFontSizeCompName * spPaperCompNameSpaceFactor + spPaperFontSizeCompPlaceDate * spPaperCompPlaceDateSpaceFactor
                ' The name line sits 30 points below the header area.
                PageNumberStartY = SignStartY + 30

                'Init some variables !!
                Dim CompOneLineOK = False
                ' These are filled in by SplitTextLine through its arguments and then read to draw
                ' one or two name lines.
                Dim OneLineName As String = Nothing
                Dim CompOneLineFont As XFont = Nothing
                Dim CompTwoLines1 As String = Nothing
                Dim CompTwoLines2 As String = Nothing

                '------------------------------------------------------------------------------------------------------
                '   Stick in the national flags if user wants them
                If Comp.UseNationalFlags Then

                    Dim FlagStartX As Integer = spPaperMargin
                    Dim FlagStartY As Integer = SignStartY
                    Dim FlagSizeMultiplier As Double = 0.8
                    ' Integer conversion: 120 * 0.8 = 96 high, and 204 * 0.8 = 163.2 becomes 163
                    ' wide. The name then starts 20 points to the right of the flag.
                    Dim FlagHeight As Integer = 120 * FlagSizeMultiplier
                    Dim FlagWidth As Integer = 204 * FlagSizeMultiplier
                    Dim NameStartX As Integer = FlagStartX + FlagWidth + 20
                    Dim NameMaxWidth As Integer = PageWidth - NameStartX - spPaperMargin
                    Dim NationalFlag As XImage = Nothing        'The pic1 means the only flag for Pairs, T2 and Ind
                    Dim NationalFlagPic2 As XImage = Nothing    'The pic2 means the second flag for Pairs (partner partner)

                    ' Team and individual modes load one flag from nationality 1. P1 loads both
                    ' partners' flags, and P2 loads the flag of partner i, matching the page.
                    If flagI2 Or flagT1 Or flagT2 Then
                        Try
                            ' The file name is the nationality with spaces turned into underscores
                            ' plus ".png" in the flags folder, so "New Zealand" looks for
                            ' New_Zealand.png. If loading fails, the exception is swallowed and
                            ' the image stays Nothing.
                            NationalFlag = XImage.FromFile(spNationalFlagsFolder & Replace(Comp.Nationality(UnitID, 1), " ", "_") & ".png")
                        Catch ex As Exception

                        End Try

                    ElseIf flagP1 Then
                        Try
                            NationalFlag = XImage.FromFile(spNationalFlagsFolder & Replace(Comp.Nationality(UnitID, 1), " ", "_") & ".png")
                        Catch exPic1 As Exception
                        End Try
                        Try
                            NationalFlagPic2 = XImage.FromFile(spNationalFlagsFolder & Replace(Comp.Nationality(UnitID, 2), " ", "_") & ".png")
                        Catch exPic2 As Exception
                        End Try

                    ElseIf flagP2 Then
                        Try
                            NationalFlag = XImage.FromFile(spNationalFlagsFolder & Replace(Comp.Nationality(UnitID, i), " ", "_") & ".png")
                        Catch Excp2 As Exception

                        End Try

                    End If

                    ' If the flag could not be loaded, drawing Nothing fails and is swallowed, so
                    ' the page shows only the empty frame drawn next.
                    Try
                        gfxPDF1(PageNumberStartX).DrawImage(NationalFlag, FlagStartX, FlagStartY, FlagWidth, FlagHeight)

                    Catch ExpGraph As Exception

                    End Try
                    Dim pointf5 As XRect = New XRect(FlagStartX - 1, FlagStartY - 1, FlagWidth + 2, FlagHeight + 2)
                    gfxPDF1(PageNumberStartX).DrawRectangle(BorderPen, pointf5)

                    ' A second flag is drawn only when the two partners' nationalities differ. It
                    ' sits 10 points right of the first flag, and the name start and maximum width
                    ' shift right to make room.
                    If flagP1 = True Then
                        If Comp.Nationality(UnitID, 1) = Comp.Nationality(UnitID, 2) Then
                            'exit if
                        Else
                            FlagStartX = FlagStartX + FlagWidth + 10
                            Try
                                gfxPDF1(PageNumberStartX).DrawImage(NationalFlagPic2, FlagStartX, FlagStartY, FlagWidth, FlagHeight)
                            Catch ExpGfx2 As Exception

                            End Try
                            Dim pointf6 As XRect = New XRect(FlagStartX - 1, FlagStartY - 1, FlagWidth + 2, FlagHeight + 2)
                            gfxPDF1(PageNumberStartX).DrawRectangle(BorderPen, pointf6)
                            NameStartX = FlagStartX + FlagWidth + 20
                            NameMaxWidth = PageWidth - NameStartX - spPaperMargin
                        End If
                    End If
                    ' The images are disposed right after drawing, and again for every page, since
                    ' each page loads its flags again.
                    If NationalFlag IsNot Nothing Then NationalFlag.Dispose()
                    If NationalFlagPic2 IsNot Nothing Then NationalFlagPic2.Dispose()

                    '-------------------------------------------------------------------------------------------------------------------------
                    '   define one-line or two-line version of the
                    '       name of the competitor. 
                    '   Two line version is necessary if name cannot (add: and cannot be made smaller) fit in one line.
                    '   Text width is > name width, and font is smaller
                    'First get the name, such as comp.name, tp.name
                    If flagI2 = True Then
                        OneLineName = ValPrtTxt(Comp.PonyName(UnitID, 1))
                        If OneLineName = "" Then OneLineName = "<pony name is missing>"
                    ElseIf flagP1 = True Then
                        OneLineName = ValPrtTxt(Comp.UnitName(UnitID))
                        If OneLineName = "" Then OneLineName = "<pair name is missing>"
                    ElseIf flagP2 = True Then
                        OneLineName = ValPrtTxt(Comp.PonyName(UnitID, i))
                        If OneLineName = "" Then OneLineName = "<pony name is missing>"
                    ElseIf flagT1 = True Then
                        OneLineName = ValPrtTxt(Comp.UnitName(UnitID))
                        If OneLineName = "" Then OneLineName = "<team name is missing>"
                    ElseIf flagT2 = True Then
                        OneLineName = ValPrtTxt(Comp.PonyName(UnitID, i))
                        If OneLineName = "" Then OneLineName = "<pony name is missing>"
                    ElseIf tpAutoTest = True Then
                        MsgBox("Internal Error in PrintSigns!")
                    End If

                    '-----------------------------------------
                    'Now do repeat and test/debug code, and additional assignments when names are too long

                    If tpAutoTest = True Then 'add the page no. for debug
                        ' TPNameLine0 is never reset, so in auto-test the suffix grows from page
                        ' to page: page 1 gets ".1", page 2 ".1.2", page 3 ".1.2.3".
                        TPNameLine0 = TPNameLine0 & "." & PageNumberStartX
                        OneLineName = OneLineName & TPNameLine0
                    End If

                    '-----------------------------------------
                    '     Call the subroutine that computes if the string fits one line or two lines (and one 2-liner font)
                    CompOneLineOK = SplitTextLine(True, OneLineName, NameMaxWidth, FontTitle, CompOneLineFont, CompTwoLines1, CompTwoLines2, 36)

                    ' Single-line case: only CompTwoLines1 is drawn, at the name line's Y.
                    If CompOneLineOK = False Then
                        gfxPDF1(PageNumberStartX).DrawString(CompTwoLines1, CompOneLineFont, XBrushes.Black, NameStartX, PageNumberStartY, XStringFormats.TopLeft)

                    ElseIf CompOneLineOK = True Then ' two lines fit when 2-line font is used
                        ' Two-line case: the lines are drawn 20 points above and 20 points below
                        ' the name line, keeping the pair centred on where one line would sit.
                        gfxPDF1(PageNumberStartX).DrawString(CompTwoLines1, CompOneLineFont, XBrushes.Black, NameStartX, PageNumberStartY - 20, XStringFormats.TopLeft)
                        gfxPDF1(PageNumberStartX).DrawString(CompTwoLines2, CompOneLineFont, XBrushes.Black, NameStartX, PageNumberStartY + 20, XStringFormats.TopLeft)

                    End If
                    ' The body starts one LineHeight (60) below the name line, whether the name
                    ' took one or two lines.
                    SignStartY = PageNumberStartY + LineHeight

                ElseIf Not Comp.UseNationalFlags Then 'not using national flags
                    If flagI2 = True Then
                        TPName = ValPrtTxt(Comp.PonyName(UnitID, 1))
                        If TPName = "" Then TPName = "<pony name is missing>"
                        gfxPDF1(PageNumberStartX).DrawString(TPName, FontTitle, XBrushes.Black, PageWidth / 2, PageNumberStartY, XStringFormats.TopCenter)

                        SignStartY = PageNumberStartY + LineHeight
                    End If

                    If flagP1 = True Then
                        TPName = ValPrtTxt(Comp.UnitName(UnitID))
                        If TPName = "" Then TPName = "<pair name is missing>"
                        gfxPDF1(PageNumberStartX).DrawString(TPName, FontTitle, XBrushes.Black, PageWidth / 2, PageNumberStartY, XStringFormats.TopCenter)

                        SignStartY = PageNumberStartY + LineHeight
                    End If

                    If flagP2 = True Then
                        TPName = ValPrtTxt(Comp.PonyName(UnitID, i))
                        If TPName = "" Then TPName = "<pony name is missing>"
                        gfxPDF1(PageNumberStartX).DrawString(TPName, FontTitle, XBrushes.Black, PageWidth / 2, PageNumberStartY, XStringFormats.TopCenter)

                        SignStartY = PageNumberStartY + LineHeight
                    End If

                    If flagT1 = True Then

                        ' Unlike the other modes, T1 draws the unit name directly, with no
                        ' placeholder when it is empty.
                        gfxPDF1(PageNumberStartX).DrawString(ValPrtTxt(Comp.UnitName(UnitID)), FontTitle, XBrushes.Black, PageWidth / 2, PageNumberStartY, XStringFormats.TopCenter)

                        SignStartY = PageNumberStartY + LineHeight
                    End If

                    If flagT2 = True Then
                        TPName = ValPrtTxt(Comp.PonyName(UnitID, i))
                        If TPName = "" Then TPName = "<pony name is missing>"
                        gfxPDF1(PageNumberStartX).DrawString(TPName, FontTitle, XBrushes.Black, PageWidth / 2, PageNumberStartY, XStringFormats.TopCenter)

                        SignStartY = PageNumberStartY + LineHeight
                    End If

                End If

                ' Each helper draws the mode-specific body starting at SignStartY and moves
                ' SignStartY (ByRef) to just below what it drew.
                If flagT1 = True Then PrintT1part(gfxPDF1(PageNumberStartX), PageWidth, UnitID, SignStartY)

                If flagT2 = True Then PrintT2part(gfxPDF1(PageNumberStartX), i, UnitID, PageWidth, SignStartY)

                If flagP1 = True Then PrintP1part(gfxPDF1(PageNumberStartX), PageWidth, UnitID, SignStartY)

                If flagP2 = True Then PrintP2part(gfxPDF1(PageNumberStartX), i, UnitID, PageWidth, SignStartY)

                If flagI2 = True Then PrintI2part(gfxPDF1(PageNumberStartX), i, UnitID, PageWidth, SignStartY)

                If PrintAddTxt1 = True Or PrintAddTxt2 = True Then  ' additional txt1 and/or 2
                    ' Both text boxes start where the helper left SignStartY and reach down to 10
                    ' points above the usable page height.
                    Dim AddTextAreaStartY1 As Integer = SignStartY    ' label 1 (always printed if previous line is printed)
                    Dim AddTextAreaStartY2 As Integer = SignStartY    ' label 2

                    Dim AddTextAreaHeight1 As Integer = PageHeightusable - AddTextAreaStartY1 - 10
                    Dim AddTextAreaHeight2 As Integer = PageHeightusable - AddTextAreaStartY2 - 10

                    If PrintAddTxt1 = True Then
                        Dim pointf8 As XRect = New XRect(AddText1PosX, AddTextAreaStartY1, AddText1Width, AddTextAreaHeight1)
                        Dim myTextFormatter8 As New XTextFormatter(gfxPDF1(PageNumberStartX))
                        Dim myFontTextAreaTitle8 As XFont = New XFont(spPaperFontName, 12, XFontStyle.BoldItalic)
                        ' The transparent pen makes the frame invisible. XTextFormatter wraps the
                        ' text inside the rectangle with left alignment.
                        Dim myPenTextAreaTitle As XPen = New XPen(XColors.Transparent)

                        gfxPDF1(PageNumberStartX).DrawRectangle(myPenTextAreaTitle, pointf8)
                        myTextFormatter8.Alignment = XParagraphAlignment.Left

                        myTextFormatter8.DrawString(ValPrtTxt(tbox_AddText1.Text), myFontTextAreaTitle8, XBrushes.Black,
                                                        pointf8, XStringFormats.TopLeft)
                    End If
                    If PrintAddTxt2 = True Then
                        Dim pointf9 As XRect = New XRect(AddText2PosX, AddTextAreaStartY2, AddText2Width, AddTextAreaHeight2)
                        Dim myTextFormatter9 As New XTextFormatter(gfxPDF1(PageNumberStartX))
                        Dim myFontTextAreaTitle9 As XFont = New XFont(spPaperFontName, 12, XFontStyle.BoldItalic)
                        Dim myPenTextAreaTitle As XPen = New XPen(XColors.Transparent)

                        gfxPDF1(PageNumberStartX).DrawRectangle(myPenTextAreaTitle, pointf9)
                        myTextFormatter9.Alignment = XParagraphAlignment.Left

                        myTextFormatter9.DrawString(ValPrtTxt(tbox_AddText2.Text), myFontTextAreaTitle9, XBrushes.Black,
                                                    pointf9, XStringFormats.TopLeft)
                    End If
                End If

                ' A test print leaves both loops after the first page is drawn, so the preview PDF
                ' holds one page.
                If TestPrint = True Then GoTo newReturn
            Next
        Next

newReturn:
        ' In auto-test this checks the rule that standard and custom headings should not both be
        ' active.
        If tpAutoTest = True And PrintStdHead = True And PrintCusHead = True Then
            MsgBox("ERROR: Both Headlines in use!!!!")
        End If

        ' PageNum is reset to the number of pages actually created, so the footer pass works with
        ' the real total.
        PageNum = PageNumberStartX

        ' Second pass over all pages, with PageNumberStartX reused as the page index. It must come
        ' after the main loop because the footer needs the final page total.
        For PageNumberStartX = 1 To PageNum
            ' Called on every page. Whether a header or standard heading appears is left to
            ' WritePaperHeader5 through the two flags.
            WritePaperHeader5(gfxPDF1(PageNumberStartX), PdfTitle, PrintHea, PrintStdHead)

            If PrintCusHead = True Then
                Dim headingtext As XFont
                Dim LocalHeadLineTxt As Integer

                ' Places the custom heading 40 points below the paper margin, centred on the
                ' PageWidth left over from the last page laid out, in the competition-name font
                ' size.
                LocalHeadLineTxt = spPaperMargin - 20 + 60
                headingtext = New XFont(spPaperFontName, spPaperFontSizeCompName, XFontStyle.BoldItalic)
                gfxPDF1(PageNumberStartX).DrawString(ValPrtTxt(tbox_HeadingText.Text), headingtext, XBrushes.Black,
                                                     PageWidth / 2, LocalHeadLineTxt, XStringFormats.TopCenter)
            End If

            ' The footer receives both this page's number and the total, PageNum.
            If PrintFoo = True Then WritePaperFooter2(gfxPDF1(PageNumberStartX), PageNumberStartX, PageNum, PageWidth, PageHeight)

        Next

        ' The document is saved first and only then closed and disposed, since it cannot be used
        ' after disposal.
        SavePdfDocument(pdf1, PdfTitle, False)
        pdf1.Close()
        pdf1.Dispose()
    End Sub
    '===================================================================================================================
    '   Sub for printing all aspects of an Ind2 prognostication sign
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub PrintI2part(gfx As PdfSharp.Drawing.XGraphics, ByVal Y As Integer, ByVal uid As String, ByVal PageWidth As Integer, ByRef StartY As Integer)
        ' The rider name column sits at 10% and the phone column at 70% of the printable width.
        ' For example, with PageWidth 842 and margin 40 the printable width is 762, giving columns
        ' at 116 and 573.
        Dim RegleftMargin As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.1
        Dim RegRidNamePhonesX As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.7
        Dim TpFontSize As Integer
        Dim FontSizeLabel As Integer = 20
        Dim tpleftMargin As Integer

        ' On A4 the line height is 24 and the spacing unit is 20, on Letter 26 and 25. Any other
        ' paper type leaves both at 0.
        Select Case GlobVar.PaperType

            Case "A4"
                TpFontSize = FontSizeLabel * 1.2
                tpleftMargin = 20

            Case "Letter"
                TpFontSize = FontSizeLabel * 1.3
                tpleftMargin = 25

        End Select

        Dim myfont As XFont = New XFont(spPaperFontName, FontSizeLabel, XFontStyle.BoldItalic)

        ' The rider line sits two spacing units below the incoming StartY, which is 40 points on
        ' A4.
        Dim curY As Integer = StartY + (2 * tpleftMargin)

        If chbox_I2_RiderName.Checked = True Then

            gfx.DrawString(Comp.RiderName(uid, 1) & " (rider)", myfont, XBrushes.Black, RegleftMargin, curY, XStringFormats.TopLeft)
            'font for riders data                          +  user data: fullname
            If chbox_I2_RiderPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, 1)), myfont, XBrushes.Black, RegRidNamePhonesX, curY, XStringFormats.TopLeft)
            End If

            ' On A4 with StartY 300, the rider line is at 340 and StartY returns as 340 + 24 + 60
            ' = 424.
            StartY = curY + TpFontSize + (3 * tpleftMargin)

        Else
            ' Without the rider line, StartY still moves down four spacing units (A4: 300 becomes
            ' 380) so the text boxes keep a similar position.
            StartY = StartY + (4 * tpleftMargin)
        End If
    End Sub
    '===================================================================================================================
    '   Sub for printing all aspects of an P1 prognostication sign
    '-------------------------------------------------------------------------------------------------------------------

    Private Sub PrintP1part(gfx As PdfSharp.Drawing.XGraphics, ByVal PageWidth As Integer, ByVal uid As String, ByRef StartY As Integer)
        ' Three columns across the printable width: rider names at 0% (the left margin), pony
        ' names at 40% and phones at 80%.
        Dim RegleftMargin As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0      'for rider/pony indicator
        Dim RegPonyNameX As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.4     'for pony names
        Dim RegRidNamePhonesX As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.8   'for rider names maybe, definitely for phones

        Dim TpFontSize As Integer
        Dim TpHeaderSpace As Integer

        Dim FontSizeLabel As Integer = 20
        Dim i As Integer
        Dim AnfangsY As Integer

        ' On A4 the row height is 30 and the spacing is 40, on Letter 34 and 60. Any other paper
        ' type leaves both at 0.
        Select Case GlobVar.PaperType

            Case "A4"
                TpFontSize = FontSizeLabel * 1.5
                TpHeaderSpace = 40

            Case "Letter"
                TpFontSize = FontSizeLabel * 1.7
                TpHeaderSpace = 60
        End Select

        Dim myfont As XFont = New XFont(spPaperFontName, FontSizeLabel, XFontStyle.BoldItalic)
        ' All columns start one spacing unit below StartY. StartY first moves down three units as
        ' a fallback for when neither names option is checked, which gives four units in total
        ' after the final add.
        AnfangsY = StartY + TpHeaderSpace

        StartY = StartY + (3 * TpHeaderSpace)
        Dim curY2 As Integer = AnfangsY
        '-------------------------------------------------------------------------------------------
        If chbox_P1_RiderNames.Checked = True Then
            curY2 = AnfangsY


            For i = 1 To 2
                gfx.DrawString(ValPrtTxt(Comp.RiderName(uid, i)), myfont, XBrushes.Black, RegleftMargin, curY2, XStringFormats.TopLeft)
                '  font for riders data                         +  user data: fullname
                curY2 = curY2 + TpFontSize

            Next i
            ' ---------- phone in 2nd line !!!!!-----------------
            If chbox_P1_RiderPhones.Checked Then
                curY2 = AnfangsY
                For i = 1 To 2
                    gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, i)), myfont, XBrushes.Black, RegRidNamePhonesX, curY2, XStringFormats.TopLeft)
                    curY2 = curY2 + TpFontSize

                Next i
            End If

            StartY = curY2
        End If

        ' Pony names use the same two rows in the middle column, so StartY ends up at the same
        ' place as after the rider rows. On A4 with StartY 300, the rows are at 340 and 370, and
        ' StartY returns as 400 + 40 = 440.
        If chbox_P1_PonyNames.Checked Then
            curY2 = AnfangsY


            For i = 1 To 2
                gfx.DrawString(ValPrtTxt(Comp.PonyName(uid, i)), myfont, XBrushes.Black, RegPonyNameX, curY2, XStringFormats.TopLeft)
                '  font for riders data                         +  user data: fullname
                curY2 = curY2 + TpFontSize

            Next i
            StartY = curY2
        End If
        StartY = StartY + TpHeaderSpace
    End Sub
    '================================================================================================================
    '   Sub for printing all aspects of an P2 prognostication sign
    '----------------------------------------------------------------------------------------------------------------

    Private Sub PrintP2part(gfx As PdfSharp.Drawing.XGraphics, ByVal Y As Integer, ByVal uid As String, ByVal PageWidth As Integer, ByRef StartY As Integer)
        ' The pair name is centred at 50% of the printable width, the rider at 10% and the phone
        ' at 70%.
        Dim RegMiddle As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.5      'for pony name
        Dim RegleftMargin As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.1  'for rider names maybe, definitely for phones
        Dim RegRightMargin As Integer = spPaperMargin + (PageWidth - 2 * spPaperMargin) * 0.7
        Dim TpFontSize As Integer
        Dim TpTPfontsize As Integer
        Dim FontSizeLabel As Integer = 20
        Dim FontSizeLabelTP As Integer = 30
        Dim tpleftMargin As Integer

        ' The row heights are 36 for the pair name and 24 for the rider line on A4, and 39 and 26
        ' on Letter. The spacing unit is 20 or 25; any other paper type leaves all of them at 0.
        Select Case GlobVar.PaperType

            Case "A4"
                TpFontSize = FontSizeLabel * 1.2

                TpTPfontsize = FontSizeLabelTP * 1.2
                tpleftMargin = 20

            Case "Letter"
                TpFontSize = FontSizeLabel * 1.3

                TpTPfontsize = FontSizeLabelTP * 1.3
                tpleftMargin = 25

        End Select

        Dim myfont As XFont = New XFont(spPaperFontName, FontSizeLabelTP, XFontStyle.BoldItalic)
        Dim Myfont2 As XFont = New XFont(spPaperFontName, FontSizeLabel, XFontStyle.BoldItalic)

        ' The pair name and rider lines both start one spacing unit below StartY. The rider line
        ' moves down only when the pair name is drawn.
        Dim AnfangsY As Integer = StartY + tpleftMargin
        Dim AnfangsY2 = StartY + tpleftMargin

        If chbox_P2_PairName.Checked = True Then
            gfx.DrawString(ValPrtTxt(Comp.UnitName(uid)), myfont, XBrushes.Black, RegMiddle, AnfangsY, XStringFormats.TopCenter)
            ' On A4 with StartY 300, the pair name goes at 320, and the rider line and StartY move
            ' to 320 + 36 + 40 = 396.
            StartY = AnfangsY + TpTPfontsize + (2 * tpleftMargin)
            AnfangsY2 = StartY

        Else
            StartY = StartY + (3 * tpleftMargin)
        End If

        If chbox_P2_RiderName.Checked = True Then

            ' Y is the page index from PrintSigns, so each of the two P2 pages shows its own
            ' partner's rider and phone.
            gfx.DrawString(Comp.RiderName(uid, Y) & " (rider)", Myfont2, XBrushes.Black, RegleftMargin, AnfangsY2, XStringFormats.TopLeft)
            '                        font for riders data                         user data: fullname
            If chbox_P2_RiderPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, Y)), Myfont2, XBrushes.Black, RegRightMargin, AnfangsY2, XStringFormats.TopLeft)
            End If

            ' Computed from the rider line's position, so on A4 a rider at 396 returns StartY 460.
            ' With the pair name off, the rider sits at 320 and StartY returns 384.
            StartY = AnfangsY2 + TpFontSize + (2 * tpleftMargin)

        Else
            StartY = StartY + (3 * tpleftMargin)
        End If
    End Sub

End Class
