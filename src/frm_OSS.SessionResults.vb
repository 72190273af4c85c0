' Renders session, semifinal and final result tables into one PDF, either for one result picked by
' number or for every created result in turn. For each result the routine walks its ranked units
' row by row and adds pages as needed. It keeps one XGraphics per result and page in a
' two-dimensional array, so earlier pages can still be drawn on after later ones exist. Column
' positions, fonts and ranking change with whether the result is a session, semifinal or final,
' whether carried-forward or grand-total columns exist, and whether a unit is printed on one line
' or one rider per line. Headers and page-numbered footers are stamped in a second pass after all
' rows are placed, because the total page count is known only then; the document then goes to
' SavePdfDocument.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports GemBox.Spreadsheet

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintInfo is "All" or a result number from "1" to "6". useSeparateLines prints each of a
    ''' unit's two riders on its own row. useNationalFlags adds flag images before the names and
    ''' moves the name column right. UserMsg, together with a single-result request, selects the
    ''' non-announcer copy at the end.
    ''' </summary>
    Private Sub PrintSessionResults4(ByVal UserMsg As Boolean, ByVal PrintInfo As String, ByVal useSeparateLines As Boolean, ByVal useNationalFlags As Boolean)

        '=========================================================
        'Printing of the Session, SemiFinal and Final Results into a PDF document
        '=========================================================

        'Declaration of subroutine variables
        Dim BegRes, EndRes As Integer
        ' CurRes is the unit's position in the result's order. CurLine counts rows within the
        ' current heat and goes back to 0 at every heat boundary, so CurLine = 1 marks the first
        ' row of a heat.
        Dim CurRes, CurLine As Integer
        Dim CurFin, CurFinLine As Integer 'Current Final that is printed, Current Line within that Final
        ' Filled by result number, so its entries line up with the first index of PagesPrinted and
        ' npArray.
        Dim ResTitles(6) As String 'One Result Title for each Result that can be printed
        Dim PrintTitle As String = Nothing
        Dim PrtTitle As String

        'Determine the Numerical values of the BegRes and the EndRes, according to the input in the PrintInfo parameter
        Select Case PrintInfo
            Case Is = "All" 'All is a special option for the Summary Results print (all Results at once)
                BegRes = 1
                EndRes = Comp.SesPreResCreated
                PrtTitle = "All"
            ' A single digit becomes a one-result range, e.g. "3" gives BegRes = EndRes = 3.
            ' PrtTitle is read again later to choose the document title and the announcer-copy
            ' flag.
            Case "1", "2", "3", "4", "5", "6"
                BegRes = CInt(PrintInfo)
                EndRes = BegRes
                PrtTitle = "One"
            Case Else
                MsgBox("Invalid input in SS - PrintSessionResults - 1")
        End Select

        'Print variables
        Dim PagesPrinted(6) As Integer
        'Font sizes and line spacing
        Dim FontSizeHead As Integer = 20
        Dim HeadSpacing As Integer = 20
        ' Heading rows advance by 40 points: the 20-point font plus 20 points of spacing.
        Dim HeadLineHeight As Integer = FontSizeHead + HeadSpacing
        Dim FontSizeLetterS As Integer = 36
        Dim FontSizeLetterM As Integer = 48
        Dim FontSizeLetterL As Integer = 72
        Dim FontSizeName As Integer = 14
        Dim FontSizeNameLarge As Integer = 20
        Dim FontSizeDerived As Integer = 18
        Dim LineSpacing As Integer = 5
        ' The row pitch is 19 points. Every vertical step below derives from it, e.g. the
        ' quarter-line gap CInt(19 * 0.25) = 5.
        Dim LineHeight As Integer = FontSizeName + LineSpacing
        Dim HeaderSize As Integer = 15

        ' MaxPages is the largest page count of any single result and sizes npArray's second
        ' dimension. totalPages is the sum over all printed results, used in the footers.
        Dim totalPages, MaxPages As Integer
        Dim iPage As Integer
        Dim CurY, CurWidth, LastX As Integer
        Dim PprWidth, PprHeight, PaperTopMarginWidth, PaperBottomMarginWidth As Integer
        Dim indent, NatX, NumX, FinMargin As Integer
        Dim RightJustMarginRank, RightJustMargin1stRank, RightJustMarginTime As Integer
        Dim NameMaxWidth As Integer
        Dim rowYSpacing As Integer
        Dim BottomPrevRes As Integer
        Dim ResWidth, GTResWidth, ResHeight As Double
        Dim SecondFlag As Boolean
        Dim ptFinlDerInfoWidth As Integer
        Dim rotationAngle As Integer
        Dim fontOfFinlInfoString As XFont
        Dim picNationality As XImage
        Dim CurSesPreRes As Integer
        Dim newPage As Boolean

        'New variables for pdfsharp
        Dim txtFrmt As XTextFormatter
        Dim pdfPage As PdfPage
        Dim pdfFinlInfoFont1 As XFont
        Dim pdfFinlInfoFont2 As XFont
        Dim pdfFinlInfoFont3 As XFont
        Dim pdfInfoFont As XFont
        ' Indexed as (result number, page within that result). Keeping every page's graphics
        ' object lets the header and footer pass revisit all pages after the rows are drawn.
        Dim npArray(,) As XGraphics
        Dim tmpPage As PdfPage
        Dim txtLayout As XRect
        Dim DefaultPen As XPen
        Dim FlagPen As XPen
        Dim LinePen As XPen
        Dim AnnouncerCopy As Boolean
        Dim pdfFinlInfoFont As XFont() 'Declare the Font Array

        Dim pdfDoc As New PdfDocument
        Dim SesHeaderLine As New XPen(XColor.FromArgb(0, 0, 0)) 'Black
        SesHeaderLine.Width = 2
        pdfFinlInfoFont1 = New XFont(spPaperFontName, FontSizeHead, XFontStyle.BoldItalic)
        Dim pdfLetterFontS As New XFont(spPaperFontName, FontSizeLetterS, XFontStyle.BoldItalic)
        Dim pdfLetterFontM As New XFont(spPaperFontName, FontSizeLetterM, XFontStyle.BoldItalic)
        Dim pdfLetterFontL As New XFont(spPaperFontName, FontSizeLetterL, XFontStyle.BoldItalic)
        pdfFinlInfoFont2 = New XFont(spPaperFontName, FontSizeName, XFontStyle.BoldItalic)
        pdfFinlInfoFont3 = New XFont(spPaperFontName, FontSizeNameLarge, XFontStyle.BoldItalic)
        pdfInfoFont = New XFont(spPaperFontName, FontSizeDerived, XFontStyle.BoldItalic)
        ReDim npArray(6, 1)
        ' The scratch page belongs to a separate document and is used below only to obtain paper
        ' dimensions before the first real page is added.
        tmpPage = New PdfDocument().AddPage()
        Dim tmpGraphics As XGraphics = XGraphics.FromPdfPage(tmpPage)
        ' A transparent, zero-width pen, so the layout boxes drawn with it leave no visible mark.
        DefaultPen = New XPen(XColors.Transparent)
        DefaultPen.Width = 0
        Dim pdfDocTypeFont As New XFont(spPaperFontName, spPaperFontSizeDocType, XFontStyle.BoldItalic)
        FlagPen = New XPen(XColor.FromArgb(0, 0, 0))
        SesHeaderLine.Width = 1
        LinePen = New XPen(XColor.FromArgb(0, 0, 0))
        LinePen.Width = 1

        'Define the Direction of the Heat
        Dim FinlDirection As String
        ' Comp.Type picks the heading of the name column; any other type value leaves
        ' FinlDirection as Nothing.
        Select Case Comp.Type
            Case "Team"
                FinlDirection = "Team"
            Case "Pair"
                FinlDirection = "Pair"
            Case "Ind"
                FinlDirection = "Rider"
        End Select

        'Define the Font Size for the Final Letters
        ReDim pdfFinlInfoFont(12)
        ' Indexed by the number of lines in a heat: 1 to 3 lines give 48 points, 4 to 8 give 16
        ' points per line (4 gives 64, 8 gives 128), and 9 to 12 give 128. The letter grows with
        ' the heat's height, and the width measurement below uses the same rule by clamping the
        ' line count to 3..8 and multiplying by 16.
        For i = 1 To 12
            If i <= 3 Then
                pdfFinlInfoFont(i) = New XFont(spPaperFontName, 48, XFontStyle.BoldItalic)
            ElseIf i > 3 And i <= 8 Then
                pdfFinlInfoFont(i) = New XFont(spPaperFontName, i * 16, XFontStyle.BoldItalic)
            ElseIf i > 8 Then
                pdfFinlInfoFont(i) = New XFont(spPaperFontName, 128, XFontStyle.BoldItalic)
            End If
        Next

        For CurSesPreRes = BegRes To EndRes
            ' CurFin and CurFinLine track the heat and the line within it for ranking in finals.
            ' The reset makes each final result start at heat 1.
            If Comp.isFinal(CurSesPreRes) Then ' Start each Final at 1
                CurFin = 1 'Start with the First Final Round
                CurFinLine = 0
            End If

            ' DefinePaper2 gets the scratch page and the paper variables that the column margins
            ' below are computed from, so widths are known before a real page exists.
            DefinePaper2(tmpPage, "Portrait", PprWidth, PprHeight, PaperTopMarginWidth, PaperBottomMarginWidth)

            ' With flags on and spPaperMargin of, say, 60, indent is 40, NatX is 90 and NumX is
            ' 120. With flags off, NumX is 90.
            indent = spPaperMargin - 20
            Dim NameLength As Integer = 40
            Const spaceBetwRiders2 As Integer = 10
            'Nationality
            Dim NatWidth, NatHeight As Integer
            If (Not useNationalFlags) Then
                NumX = indent + NameLength + spaceBetwRiders2
            ElseIf (useNationalFlags) Then
                NatX = indent + NameLength + spaceBetwRiders2
                NatWidth = 20
                NatHeight = 12
                NumX = NatX + NatWidth + spaceBetwRiders2
            End If
            'Right Justified Elements
            If Comp.hasCF(CurSesPreRes) Or Comp.hasGT(CurSesPreRes) Then
                ' With carried-forward or grand-total values, three value columns are measured in
                ' from the right margin: total at 220, carried forward at 150 and grand total at
                ' 50. Without them only the total column is placed, 100 in.
                RightJustMarginRank = PprWidth - spPaperMargin - 220
                RightJustMargin1stRank = PprWidth - spPaperMargin - 150
                RightJustMarginTime = PprWidth - spPaperMargin - 50
            Else
                RightJustMarginRank = PprWidth - spPaperMargin - 100
            End If

            'changes for doublefinals
            Dim OTxt1stRank As String = ""
            Dim OTxtTotal As String = "Total"
            Dim CFTxt1stRank As String = "Carried"
            Dim CFTxtTotal As String = "Forward"
            Dim GTTxt1stRank As String = "Grand"
            Dim GTTxtTotal As String = "Total"
            ' In the last session of a double final the carried-forward column (first final) moves
            ' to 190 in, left of the total column at 120. That column is headed "1st. Final", and
            ' the total column is headed "Final", with "2nd." above it only when a grand total is
            ' present.
            If Comp.hasDoubleFinal() Then
                If Comp.isLastOverallSession(CurSesPreRes) Then
                    OTxt1stRank = "2nd."
                    OTxtTotal = "Final"
                    CFTxt1stRank = "1st."
                    CFTxtTotal = "Final"
                    RightJustMarginRank = PprWidth - spPaperMargin - 120
                    RightJustMargin1stRank = PprWidth - spPaperMargin - 190
                End If
            End If

            ' iPage counts the pages of the current result only and is the second index into
            ' npArray.
            iPage = 0

            'Define the Result Title
            If Comp.isSession(CurSesPreRes) Then
                ' The title is stored per result number and is written into each page's header in
                ' the final pass.
                ResTitles(CurSesPreRes) = "Results Session " & CStr(CurSesPreRes)
            ElseIf Comp.isSemiFinal(CurSesPreRes) Then
                ResTitles(CurSesPreRes) = "Results SemiFinals"
            ElseIf Comp.isFinal(CurSesPreRes) Then
                If Not Comp.hasDoubleFinal() Then
                    ResTitles(CurSesPreRes) = "Results Finals"
                ElseIf Comp.isFirstDblFinal(CurSesPreRes) Then
                    ResTitles(CurSesPreRes) = "Results 1st. Finals"
                Else
                    ResTitles(CurSesPreRes) = "Results all Finals"
                End If
            End If

            ' In "One" mode the result's title also becomes the document title passed to
            ' SavePdfDocument. In "All" mode the document is named "Summary Results", while each
            ' page keeps its own result's header.
            Select Case PrtTitle
                Case "All"
                    PrintTitle = "Summary Results"
                Case "One"
                    ResTitles(1) = ResTitles(CurSesPreRes)
                    PrintTitle = ResTitles(CurSesPreRes)
                Case Else
                    MsgBox("Invalid input in SS - PrintSessionResults - 2")
            End Select

            'first line printing.
            CurRes = 0
            CurLine = 0
            ' CurHeat drives the heat-boundary spacing and page-break checks below. CurQualified
            ' holds the rank to print and starts at 1.
            Dim CurHeat As Integer = 1
            newPage = True
            Dim CurQualified As Integer = 1

            ' One pass per unit of this result, NumTPI units in all.
            For CurRes = 1 To Comp.NumTPI(CurSesPreRes)
                CurLine = CurLine + 1

                ' newPage is true for the first row and whenever the spacing logic at the end of
                ' the previous row decided that the next block will not fit.
                If newPage Then 'Go to the Creation of a new Page
                    pdfPage = pdfDoc.AddPage()
                    DefinePaper2(pdfPage, "Portrait", PprWidth, PprHeight, PaperTopMarginWidth, PaperBottomMarginWidth)
                    CurWidth = PaperBottomMarginWidth - PaperTopMarginWidth
                    iPage += 1

                    If MaxPages < iPage Then MaxPages = iPage

                    ' The per-result page count later sets how many pages get headers and adds to
                    ' totalPages.
                    PagesPrinted(CurSesPreRes) += 1

                    ' Resize the array of graphics objects that represent the pages
                    ReDim Preserve npArray(6, MaxPages)
                    ' set the pages
                    npArray(CurSesPreRes, iPage) = XGraphics.FromPdfPage(pdfPage)
                    ' The formatter is bound to this page's graphics object. It must be recreated
                    ' for every new page, or the right-aligned boxes would be drawn on the
                    ' previous page.
                    txtFrmt = New XTextFormatter(npArray(CurSesPreRes, iPage))

                    ' print the Main Result Line
                    CurY = PaperTopMarginWidth + HeaderSize
                    ' rowYSpacing is the top margin plus 21 on every page, which is where the red
                    ' preliminary note is drawn later.
                    rowYSpacing = CurY + 6

                    ' Two heading rows 25 points apart. The top row carries the first word of
                    ' two-word headings, only for the columns this result has.
                    If Comp.hasGT(CurSesPreRes) Then npArray(CurSesPreRes, iPage).DrawString(OTxt1stRank, pdfFinlInfoFont1, XBrushes.Blue, RightJustMarginRank, CurY, XStringFormats.TopLeft)
                    If Comp.hasCF(CurSesPreRes) Then npArray(CurSesPreRes, iPage).DrawString(CFTxt1stRank, pdfFinlInfoFont1, XBrushes.Blue, RightJustMargin1stRank, CurY, XStringFormats.TopLeft)
                    If Comp.hasGT(CurSesPreRes) Then npArray(CurSesPreRes, iPage).DrawString(GTTxt1stRank, pdfFinlInfoFont1, XBrushes.Blue, RightJustMarginTime, CurY, XStringFormats.TopLeft)

                    CurY = CurY + 25
                    npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(FinlDirection), pdfFinlInfoFont1, XBrushes.Blue, NumX, CurY, XStringFormats.TopLeft)
                    npArray(CurSesPreRes, iPage).DrawString(OTxtTotal, pdfFinlInfoFont1, XBrushes.Blue, RightJustMarginRank, CurY, XStringFormats.TopLeft)
                    If Comp.hasCF(CurSesPreRes) Then npArray(CurSesPreRes, iPage).DrawString(CFTxtTotal, pdfFinlInfoFont1, XBrushes.Blue, RightJustMargin1stRank, CurY, XStringFormats.TopLeft)
                    If Comp.hasGT(CurSesPreRes) Then npArray(CurSesPreRes, iPage).DrawString(GTTxtTotal, pdfFinlInfoFont1, XBrushes.Blue, RightJustMarginTime, CurY, XStringFormats.TopLeft)

                    ' Rows start 40 points below the second heading row.
                    CurY = CurY + HeadLineHeight

                    LastX = CInt(PprWidth / 2)
                    newPage = False
                End If

                'Final Letter at the beginning of each Final
                If Comp.isFinal(CurSesPreRes) AndAlso CurLine = 1 Then
                    ' The letter's right edge sits 20 points left of the total column. Its width
                    ' is measured at the drawn letter's size, so a 5-line heat is measured at 80
                    ' points.
                    FinMargin = RightJustMarginRank - 20 - PDFSharpTextWidth(FinalLetter(CurHeat), spPaperFontName, Math.Min(Math.Max(Comp.NumLines(CurSesPreRes, CurHeat), 3), 8) * 16, True, True)
                    ' In the last session of a double final the carried-forward column is the
                    ' leftmost value column, so the letter is placed against it instead.
                    If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(CurSesPreRes) Then
                        FinMargin = RightJustMargin1stRank - 20 - PDFSharpTextWidth(FinalLetter(CurHeat), spPaperFontName, Math.Min(Math.Max(Comp.NumLines(CurSesPreRes, CurHeat), 3), 8) * 16, True, True)
                    End If
                    ' The font is chosen by the heat's line count from the table above, so it
                    ' matches the size whose width was just measured.
                    npArray(CurSesPreRes, iPage).DrawString(FinalLetter(CurHeat), pdfFinlInfoFont(Comp.NumLines(CurSesPreRes, CurHeat)), XBrushes.Blue, FinMargin, CurY, XStringFormats.TopLeft)
                End If

                'Adding "Derived from the Semi-Finals" at the Page of the Final
                If Comp.isFinal(CurSesPreRes) AndAlso CurLine = 1 Then
                    Dim ptFinlDerInfoX1 As Integer = 0
                    Dim ptFinlDerInfoX2 As Integer = 0
                    ' Drawn only for the heat numbered B_FinalNum when lower finals exist, and
                    ' only once, on that heat's first row. Separate-line mode doubles the height
                    ' of the block the label spans.
                    If Comp.LowerFinals = True And CurHeat = Comp.B_FinalNum Then
                        If useSeparateLines = False Then
                            ptFinlDerInfoX1 = 40
                            ptFinlDerInfoX2 = 1
                        End If
                        If useSeparateLines = True Then
                            ptFinlDerInfoX1 = 40
                            ptFinlDerInfoX2 = 2
                        End If
                        ' The anchor sits at NumX + 40, one row above the bottom of the heat's
                        ' block: n rows of 19 points, doubled when each unit takes two rows, minus
                        ' one row.
                        Dim PointFinDer As New XPoint(NumX + ptFinlDerInfoX1, CurY + Comp.NumLines(CurSesPreRes, CurHeat) * LineHeight * ptFinlDerInfoX2 - LineHeight)
                        ' The vertical rise the label should cover is the block height less two
                        ' rows.
                        Dim textLineLength As Integer = Comp.NumLines(CurSesPreRes, CurHeat) * LineHeight * ptFinlDerInfoX2 - LineHeight - LineHeight
                        ptFinlDerInfoWidth = PDFSharpTextWidth("Derived from the Semi-Finals", "Arial", FontSizeDerived, True, True)

                        ' The angle is the arcsine of rise over label width, in degrees, with the
                        ' ratio capped at 1 so it never exceeds 90. Example: a 4-unit heat on
                        ' single lines rises 4 * 19 - 38 = 38; if the label measures 240 wide,
                        ' asin(0.158) is about 9.1, giving 9 degrees. The negative rotation tilts
                        ' the text upward across the heat's rows.
                        rotationAngle = CInt(Math.Asin(Math.Min(1.0, textLineLength / ptFinlDerInfoWidth)) / (Math.PI / 180))
                        npArray(CurSesPreRes, iPage).RotateAtTransform(0 - rotationAngle, PointFinDer)
                        npArray(CurSesPreRes, iPage).DrawString("Derived from the Semi-Finals", pdfInfoFont, XBrushes.Blue, PointFinDer)
                        ' Rotates back by the same integer angle about the same point, so the
                        ' transform cancels and later drawing on this page is upright.
                        npArray(CurSesPreRes, iPage).RotateAtTransform(rotationAngle, PointFinDer)
                    End If
                End If

                ' In separate-line mode the rank sits 5 points lower and uses the 20-point font,
                ' to match the taller two-row unit.
                If useSeparateLines = False Then 'One line
                    BottomPrevRes = CurY
                    fontOfFinlInfoString = pdfFinlInfoFont2
                ElseIf useSeparateLines = True Then '(One rider per line)
                    BottomPrevRes = CurY + 5
                    fontOfFinlInfoString = pdfFinlInfoFont3
                End If

                'Rank of the Result
                txtFrmt.Alignment = XParagraphAlignment.Right
                ' The rank is right-aligned in a 40-point box between indent and the flag or name
                ' column.
                txtLayout = New XRect(indent, BottomPrevRes, NameLength, 15)
                npArray(CurSesPreRes, iPage).DrawRectangle(DefaultPen, txtLayout)

                If Comp.isSession(CurSesPreRes) Or Comp.isSemiFinal(CurSesPreRes) Then
                    ' Sessions and semifinals use competition ranking: the rank jumps to the row
                    ' number only when the value falls below the previous row's, so ties share a
                    ' rank and the next distinct value skips. For example 30, 28, 28, 25 print 1),
                    ' 2), 2), 4). On the first row both branches leave 1.
                    If GPC_StrToDbl(Comp.OssGTorTotal(SesPreResUnitID(CurSesPreRes, CurRes), CurSesPreRes)) < GPC_StrToDbl(Comp.OssGTorTotal(SesPreResUnitID(CurSesPreRes, CurRes - 1), CurSesPreRes)) Then
                        CurQualified = CurRes
                    End If
                ElseIf Comp.isFinal(CurSesPreRes) Then
                    ' In finals the rank is the position within the heat. CurFinLine counts up to
                    ' the heat's NumLines, and the next row starts the following heat at 1, so
                    ' heats of 3 print 1, 2, 3, 1, 2, 3.
                    CurFinLine = CurFinLine + 1
                    If CurFinLine <= Comp.NumLines(CurSesPreRes, CurFin) Then
                        CurQualified = CurFinLine
                    Else
                        CurFin = CurFin + 1
                        CurFinLine = 1
                        CurQualified = 1
                    End If
                End If

                txtFrmt.DrawString(ValPrtTxt(CurQualified & ")"), fontOfFinlInfoString, XBrushes.Black, txtLayout, XStringFormats.TopLeft)

                If Not useSeparateLines Then
                    'Nationality Flags
                    If useNationalFlags Then
                        ' NumX is reset on each row because an earlier pair row with two flags
                        ' moved it one flag width further right.
                        NumX = NatX + NatWidth + spaceBetwRiders2
                        Try
                            ' The flag file is the nationality with spaces replaced by
                            ' underscores, plus ".png", in spNationalFlagsFolder. If loading or
                            ' drawing throws, the image and its frame are skipped and the row
                            ' continues.
                            picNationality = XImage.FromFile(spNationalFlagsFolder & Replace(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1), " ", "_") & ".png")
                            ' draw picture
                            npArray(CurSesPreRes, iPage).DrawImage(picNationality, NatX, CurY + 3, NatWidth, NatHeight)
                            picNationality.Dispose()
                            txtLayout = New XRect(NatX - 1, CurY + 3 - 1, NatWidth + 2, NatHeight + 2)
                            npArray(CurSesPreRes, iPage).DrawRectangle(FlagPen, txtLayout)
                        Catch ex As Exception
                        End Try
                        ' SecondFlag records whether a second image was actually drawn; the test
                        ' label below reads it.
                        SecondFlag = False
                        'A Pair of two nationalities gets a second flag
                        If Comp.Type = "Pair" AndAlso Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1) <> Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2) Then
                            ' A second flag moves the names one more flag width plus gap to the
                            ' right, e.g. NatX 90 gives NumX 150.
                            NumX = NatX + NatWidth + spaceBetwRiders2 + NatWidth + spaceBetwRiders2
                            Dim f2 As String = Replace(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2), " ", "_") & ".png"
                            Dim Nat2X As Integer = NatX + NatWidth + spaceBetwRiders2
                            Try
                                picNationality = XImage.FromFile(spNationalFlagsFolder & f2)
                                npArray(CurSesPreRes, iPage).DrawImage(picNationality, Nat2X, CurY + 3, NatWidth, NatHeight)
                                picNationality.Dispose()
                                txtLayout = New XRect(Nat2X - 1, CurY + 3 - 1, NatWidth + 2, NatHeight + 2)
                                npArray(CurSesPreRes, iPage).DrawRectangle(FlagPen, txtLayout)
                                SecondFlag = True
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    ' The name is shortened to fit between its start and the total column, or the
                    ' carried-forward column in the last double-final session, because those are
                    ' the leftmost value columns in each layout.
                    NameMaxWidth = RightJustMarginRank - NumX
                    If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(CurSesPreRes) Then
                        NameMaxWidth = RightJustMargin1stRank - NumX
                    End If
                    npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(ShortenedNamePDF(Comp.UnitName(SesPreResUnitID(CurSesPreRes, CurRes)), pdfFinlInfoFont2, NameMaxWidth)), pdfFinlInfoFont2, XBrushes.Black, NumX, CurY, XStringFormats.TopLeft)

                    ' In auto-test mode a gray label at NumX + 130 names the flags shown, using
                    ' the text before the first space of each nationality. For example "AB Name"
                    ' gives "AB Flag", and two different flags give "AB CD Flag".
                    If tpAutoTest Then
                        If useNationalFlags Then
                            Dim nationality As String = Nothing
                            If Not SecondFlag AndAlso Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1)) Then
                                nationality = Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1).Substring(0, InStr(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1), " ") - 1) & " Flag"
                            End If
                            If SecondFlag Then
                                If Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1)) And Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2)) Then
                                    nationality = Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1).Substring(0, InStr(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1), " ") - 1) & " " & Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2).Substring(0, InStr(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2), " ") - 1) & " Flag"
                                ElseIf Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1)) Then
                                    nationality = Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1).Substring(0, InStr(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1), " ") - 1) & " Flag"
                                ElseIf Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2)) Then
                                    nationality = Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2).Substring(0, InStr(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2), " ") - 1) & " Flag"
                                End If
                            End If
                            If Not String.IsNullOrEmpty(nationality) Then
                                npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(nationality), pdfFinlInfoFont2, XBrushes.DarkGray, NumX + 130, CurY, XStringFormats.TopLeft)
                            End If
                        End If
                    End If
                End If

                ' Each unit takes two rows; RowOrder picks rider 1 or 2 for both the name and the
                ' flag.
                If useSeparateLines Then
                    'Write one Rider per line
                    For RowOrder = 1 To 2
                        'Nationality Flags
                        If useNationalFlags Then
                            NumX = NatX + NatWidth + spaceBetwRiders2
                            Dim f As String

                            ' An empty nationality leaves f empty, so the load tries the folder
                            ' path alone. Any exception is swallowed and that row prints without a
                            ' flag.
                            If RowOrder = 1 Then
                                If Not String.IsNullOrEmpty(Replace(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1), " ", "_")) Then
                                    f = Replace(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 1), " ", "_") & ".png"
                                Else : f = ""
                                End If
                            End If
                            If RowOrder = 2 Then
                                If Not String.IsNullOrEmpty(Replace(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2), " ", "_")) Then
                                    f = Replace(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), 2), " ", "_") & ".png"
                                Else
                                    f = ""
                                End If
                            End If
                            Try
                                picNationality = XImage.FromFile(spNationalFlagsFolder & f)
                                npArray(CurSesPreRes, iPage).DrawImage(picNationality, NatX, CurY + 3, NatWidth, NatHeight)
                                picNationality.Dispose()
                                txtLayout = New XRect(NatX - 1, CurY + 3 - 1, NatWidth + 2, NatHeight + 2)
                                npArray(CurSesPreRes, iPage).DrawRectangle(FlagPen, txtLayout)
                            Catch ex As Exception
                            End Try
                        End If
                        NameMaxWidth = RightJustMarginRank - NumX
                        If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(CurSesPreRes) Then
                            NameMaxWidth = RightJustMargin1stRank - NumX
                        End If
                        npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(ShortenedNamePDF(Comp.RiderName(SesPreResUnitID(CurSesPreRes, CurRes), RowOrder), pdfFinlInfoFont2, NameMaxWidth)), pdfFinlInfoFont2, XBrushes.Black, NumX, CurY, XStringFormats.TopLeft)

                        If tpAutoTest Then
                            If useNationalFlags AndAlso Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), RowOrder)) Then
                                Dim RiderNationality As String = Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), RowOrder).Substring(0, InStr(Comp.Nationality(SesPreResUnitID(CurSesPreRes, CurRes), RowOrder), " ") - 1) & " Flag"
                                npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(RiderNationality), pdfFinlInfoFont2, XBrushes.DarkGray, NumX + 130, CurY, XStringFormats.TopLeft)
                            End If
                        End If
                        'Next vertical plot position for the second rider
                        If RowOrder = 1 Then
                            ' Moves down only between the two riders; the step after the values
                            ' moves below rider 2.
                            CurY = CurY + LineHeight
                        End If
                    Next RowOrder
                End If

                If Not useSeparateLines Then
                    BottomPrevRes = CurY
                    fontOfFinlInfoString = pdfFinlInfoFont2
                    ResWidth = 30
                    GTResWidth = 30
                    ResHeight = 15
                ElseIf useSeparateLines Then
                    ' Values sit 13 points above rider 2's row, 6 below rider 1's, so the
                    ' 22.5-point box spans both rows. For example, rider 1 at 300 and rider 2 at
                    ' 319 put the values at 306.
                    BottomPrevRes = CurY - 13
                    fontOfFinlInfoString = pdfFinlInfoFont3
                    ResWidth = 45
                    GTResWidth = 30
                    ResHeight = 22.5
                End If

                Dim total As Double = CDbl(Comp.OssTotal(SesPreResUnitID(CurSesPreRes, CurRes), CurSesPreRes))
                txtFrmt.Alignment = XParagraphAlignment.Right
                ' The integer part is right-aligned in a box ending at column + ResWidth, and the
                ' fraction is drawn left-aligned from that edge. This lines up the fractional
                ' parts across rows whatever the integer width.
                txtLayout = New XRect(RightJustMarginRank, BottomPrevRes, ResWidth, ResHeight)
                npArray(CurSesPreRes, iPage).DrawRectangle(DefaultPen, txtLayout)
                txtFrmt.DrawString(ValPrtTxt(IntegerPart(total)), fontOfFinlInfoString, XBrushes.Black, txtLayout, XStringFormats.TopLeft)
                If FractionPart(total) <> "" Then
                    npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(FractionPart(total)), fontOfFinlInfoString, XBrushes.Black, RightJustMarginRank + ResWidth, BottomPrevRes, XStringFormats.TopLeft)
                End If

                ' Carried-forward values use the same integer and fraction split at their own
                ' column.
                If Comp.hasCF(CurSesPreRes) Then
                    Dim CF As Double = CDbl(Comp.OssCF(SesPreResUnitID(CurSesPreRes, CurRes), CurSesPreRes))
                    txtFrmt.Alignment = XParagraphAlignment.Right
                    txtLayout = New XRect(RightJustMargin1stRank, BottomPrevRes, ResWidth, ResHeight)
                    npArray(CurSesPreRes, iPage).DrawRectangle(DefaultPen, txtLayout)
                    txtFrmt.DrawString(ValPrtTxt(IntegerPart(CF)), fontOfFinlInfoString, XBrushes.Black, txtLayout, XStringFormats.TopLeft)
                    If FractionPart(CF) <> "" Then
                        npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(FractionPart(CF)), fontOfFinlInfoString, XBrushes.Black, RightJustMargin1stRank + ResWidth, BottomPrevRes, XStringFormats.TopLeft)
                    End If
                End If
                ' The grand total uses the rightmost column with a 30-point box in both modes.
                If Comp.hasGT(CurSesPreRes) Then
                    Dim GT As Double = CDbl(Comp.OssGT(SesPreResUnitID(CurSesPreRes, CurRes), CurSesPreRes))
                    txtFrmt.Alignment = XParagraphAlignment.Right
                    txtLayout = New XRect(RightJustMarginTime, BottomPrevRes, GTResWidth, ResHeight)
                    npArray(CurSesPreRes, iPage).DrawRectangle(DefaultPen, txtLayout)
                    txtFrmt.DrawString(ValPrtTxt(IntegerPart(GT)), fontOfFinlInfoString, XBrushes.Black, txtLayout, XStringFormats.TopLeft)
                    If FractionPart(GT) <> "" Then
                        npArray(CurSesPreRes, iPage).DrawString(ValPrtTxt(FractionPart(GT)), fontOfFinlInfoString, XBrushes.Black, RightJustMarginTime + GTResWidth, BottomPrevRes, XStringFormats.TopLeft)
                    End If
                End If

                '***********************************************************************************************

                'First Position for moving to the next row
                CurY = CurY + LineHeight

                ' Single-line spacing takes heat sizes from LastFinal, whatever result is being
                ' printed. At the end of each heat a blank row is added, and the next heat moves
                ' to a new page if its rows would cross the bottom margin; e.g. CurY 700 with a
                ' 4-row next heat tests 776. Rows past LastFinal's unit count are checked one at a
                ' time, with a blank row after the row equal to that count.
                If Not useSeparateLines Then
                    If CurRes < Comp.NumTPI(Comp.LastFinal()) Then
                        If CurLine = Comp.NumLines(Comp.LastFinal(), CurHeat) Then
                            CurY = CurY + LineHeight
                            If CurHeat < Comp.NumHeats(Comp.LastFinal()) Then
                                'new page if next heat has not enough place
                                If CurY + Comp.NumLines(Comp.LastFinal(), CurHeat + 1) * LineHeight > PaperBottomMarginWidth Then
                                    newPage = True
                                End If
                            End If
                            CurLine = 0
                            CurHeat = CurHeat + 1
                        End If
                    Else
                        If CurRes = Comp.NumTPI(Comp.LastFinal()) Then CurY = CurY + LineHeight
                        If CurY + LineHeight > PaperBottomMarginWidth Then
                            newPage = True
                        End If
                    End If
                End If

                If useSeparateLines Then
                    ' Sessions and semifinals in separate-line mode add a 5-point gap after each
                    ' unit. At a heat boundary (LastFinal's line count) a rule is drawn between
                    ' two 5-point gaps. A new page starts when two more rows, one unit, would not
                    ' fit.
                    If Comp.isSession(CurSesPreRes) Or Comp.isSemiFinal(CurSesPreRes) Then
                        If CurRes < Comp.NumTPI(CurSesPreRes) Then
                            If CurLine = Comp.NumLines(Comp.LastFinal(), CurHeat) Then
                                CurY = CurY + CInt(LineHeight * 0.25)
                                npArray(CurSesPreRes, iPage).DrawLine(LinePen, spPaperMargin, CurY, PprWidth - spPaperMargin, CurY)
                                CurY = CurY + CInt(LineHeight * 0.25)
                                CurLine = 0
                                CurHeat = CurHeat + 1
                            Else
                                CurY = CurY + CInt(LineHeight * 0.25)
                            End If

                            If CurY + LineHeight + LineHeight > PaperBottomMarginWidth Then
                                newPage = True
                            End If
                        End If

                    ElseIf Comp.isFinal(CurSesPreRes) Then
                        ' Finals reserve n * CInt(19 * 1.125) * 2 = n * 42 points for the next
                        ' heat, so 4 units need 168. The separating rule is drawn only when the
                        ' heat stays on this page; a new page starts with headings instead.
                        If CurRes < Comp.NumTPI(Comp.LastFinal()) Then
                            If CurLine = Comp.NumLines(Comp.LastFinal(), CurHeat) Then
                                If CurHeat < Comp.NumHeats(Comp.LastFinal()) Then
                                    'new page if next heat has not enough place
                                    If CurY + Comp.NumLines(Comp.LastFinal(), CurHeat + 1) * CInt(LineHeight * 1.125) * 2 > PaperBottomMarginWidth Then
                                        newPage = True
                                    End If
                                End If
                                If Not newPage Then
                                    CurY = CurY + CInt(LineHeight * 0.25)
                                    npArray(CurSesPreRes, iPage).DrawLine(LinePen, spPaperMargin, CurY, PprWidth - spPaperMargin, CurY)
                                    CurY = CurY + CInt(LineHeight * 0.25)
                                End If
                                CurLine = 0
                                CurHeat = CurHeat + 1
                            Else
                                CurY = CurY + CInt(LineHeight * 0.25)
                            End If
                        Else
                            If CurRes <> Comp.NumTPI(Comp.LastFinal()) Then
                                If tpAutoTest Then MsgBox("Internal Error in PrintSessionResults. X is to big!")
                            End If
                        End If
                    End If
                End If
            Next

            'Indicate Partial Results (not including TBs)
            If Comp.NumSemiFinals = 0 Then 'No SemiFinals (= One Prelim)
                ' The red preliminary note marks results printed while a tie-break is active. With
                ' no semifinals, result NumSessions checks tie-break 2. With semifinals,
                ' NumSessions checks tie-break 1 and NumSessions + 1 checks tie-break 2. The note
                ' goes on every page of that result at rowYSpacing.
                If CurSesPreRes = Comp.NumSessions Then
                    If TB_Exists(2) AndAlso TB_Status(2) = TBStatus.Active Then
                        For iPages = 1 To iPage
                            npArray(CurSesPreRes, iPages).DrawString("Preliminary - Tie-breaks are not included.", pdfFinlInfoFont2, XBrushes.Red, NumX, rowYSpacing, XStringFormats.TopLeft)
                        Next
                    End If
                End If
            Else 'At Least one SemiFinal
                If CurSesPreRes = Comp.NumSessions Then
                    If TB_Exists(1) AndAlso TB_Status(1) = TBStatus.Active Then
                        For iPages = 1 To iPage
                            npArray(CurSesPreRes, iPages).DrawString("Preliminary - Tie-breaks are not included.", pdfFinlInfoFont2, XBrushes.Red, NumX, rowYSpacing, XStringFormats.TopLeft)
                        Next
                    End If
                End If
                If CurSesPreRes = Comp.NumSessions + 1 Then
                    If TB_Exists(2) AndAlso TB_Status(2) = TBStatus.Active Then
                        For iPages = 1 To iPage
                            npArray(CurSesPreRes, iPages).DrawString("Preliminary - Tie-breaks are not included.", pdfFinlInfoFont2, XBrushes.Red, NumX, rowYSpacing, XStringFormats.TopLeft)
                        Next
                    End If
                End If
            End If
        Next

        'Now print the title in the correct Position
        For CurSesPreRes = BegRes To EndRes 'Consider all PreRes requested
            ' The total page count is summed first, so each footer can show the page number
            ' against the document total.
            totalPages = totalPages + PagesPrinted(CurSesPreRes)
        Next
        ' iPage now counts across the whole document for the footer numbers, while iPages indexes
        ' pages within each result in npArray.
        iPage = 0
        For CurSesPreRes = BegRes To EndRes 'Consider all PreRes requested
            For iPages = 1 To PagesPrinted(CurSesPreRes)
                iPage += 1
                If TB_Exists(2) AndAlso TB_Status(2) = TBStatus.Active Then
                End If
                ' Headers are written only now, after all rows, using the title stored for that
                ' result.
                WritePaperHeader5(npArray(CurSesPreRes, iPages), ResTitles(CurSesPreRes), True, True)
                WritePaperFooter2(npArray(CurSesPreRes, iPages), iPage, totalPages, PprWidth, PprHeight)
            Next iPages
        Next CurSesPreRes

        'Set the Announcer Copy
        AnnouncerCopy = False
        ' The announcer copy is off only when a user message is requested for a single result;
        ' "All" prints and calls without UserMsg produce the announcer copy.
        If UserMsg AndAlso PrtTitle = "One" Then
            AnnouncerCopy = False
        Else
            AnnouncerCopy = True
        End If

        ' SavePdfDocument receives the finished document, its title and the announcer-copy choice.
        SavePdfDocument(pdfDoc, PrintTitle, AnnouncerCopy)

    End Sub


End Class
