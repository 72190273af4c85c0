' Builds a PDF with one score-sheet page per heat for a chosen range of sessions, semi-finals or
' finals, with the option of filling the cells with results. A dialog first offers print options,
' and the options that have data in Comp are flagged for it. Each page is then drawn as a table: a
' name column four cells wide, slanted column headers, race cells and total columns, with every
' width taken from one CellWidth per page. The graphics for each page stay in PageGraphics so
' headers and footers, which need the final page count, can be written once every page exists. The
' document is then passed to SavePdfDocument under the sheet title.
Imports PdfSharp.Drawing

Partial Public Class frm_OSS
    Inherits Form

    ''' <summary>
    ''' PrintType chooses both the range of sessions and the title. "All Sessions and Finals" runs
    ''' from the first session to the last final. "SemiFinals Only" and "Finals Only" narrow that
    ''' range. "Including Results" covers the full range and also sets PageSummaries, so the
    ''' PrintSums and PrintPoints helpers fill the cells that the other types leave blank. Nothing
    ''' is built when the options dialog is cancelled.
    ''' </summary>
    Private Sub CommenPrintPaperScoreSheet(ByVal PrintType As String)
        Dim i, k As Integer
        Dim CalcStr1, CalcStr2 As String
        Dim SpacePos, StrEndPos As Integer
        Dim TempNumColImages As Integer
        Dim DrawColPos As Integer
        Dim TextString As String
        ' Both arrays use indexes 1 to 8, and index 0 is never read. AllBoxesForm is given to the
        ' dialog, with indexes 3 to 6 set from the data below. AllBoxes is read back after the
        ' dialog closes, so the dialog must fill that same array in place. Its indexes map to hat
        ' colour, hat short code, start time, arena, assistant referees, arena party, penalty
        ' points and carried-forward/grand-total placement.
        Dim AllBoxes(8), AllBoxesForm(8) As Boolean
        Dim PrintPDFOnly As Boolean

        Dim PrintHatColor, PrintHatColShortCode, PrintStartTime, PrintArena, PrintAssistantReferees, PrintArenaParty, PrintPenaltyPoints, PrintCFGT As Boolean

        Dim PageNum As Integer
        Dim TotalPages As Integer
        Dim FirstSessionNum As Integer
        Dim LastFinalNum As Integer
        Dim PrintLineFrom As Integer
        Dim PrintLineTo As Integer
        Dim PrintLineDirection As Integer
        Dim ScoreSheetLayoutType As Integer
        Dim Cordinates As XPoint
        Dim DepartureSpace As Integer

        Dim PaperWidth, PaperHeight, PageHeader, PageFooter As Integer
        Dim PosX, PosY, PrintPosX, PrintPosY As Integer
        Dim CellWidth As Integer
        Dim IniPosX As Integer
        Dim SectionLeft As Integer
        Dim SectionHeaderHeight As Integer
        Dim SectionHeaderHeight2 As Integer
        Dim NumLinesCell As Integer
        Dim HeaderTextHalfPoint As Integer
        Dim SigVSpace As Integer
        Dim VerticalOffset As Integer
        Dim SLineSpace As Integer
        Dim HorizontalOffset As Integer
        Dim ExtraVSpace As Integer
        Dim ExtraHSpace As Integer
        Dim VertMarginTxtBox As Integer
        Dim HorzMarginTxtBox As Integer
        Dim VertMarginSmallTxtBox As Integer
        Dim HorzMarginSmallTxtBox As Integer
        Dim FontSizeTextBox As Integer
        Dim FontSizeTextBoxBig As Integer
        Dim FontSizeSmallTextBox As Integer
        Dim FontSizeSmallTextBoxBig As Integer
        Dim FontSizeBigBox As Integer
        Dim FontSizeInfoText As Integer
        Dim PageSummaries As Boolean
        Dim PrintTypeString As String
        Dim PageGraphics() As XGraphics
        Dim PrintTypeText As String
        Dim NumLinesInHeader As Integer
        Dim TheWidth As Integer
        Dim PrintStart As Boolean
        Dim TempNumRows As Integer
        Dim ColNum As Integer
        Dim PrtUseCP As Boolean
        Dim PrintStr As String

        Dim XFontTitleSmall As XFont
        Dim XFontTitle As XFont
        Dim XFontText As XFont
        Dim XFontSmallText As XFont
        Dim XFontSmallText2 As XFont
        Dim XFontSuperSmallText As XFont
        Dim XFontMedText As XFont
        Dim XFontBigText As XFont

        Dim cGraphics As PdfSharp.Drawing.XGraphics
        Dim PSizeD As XSize
        Dim XPenAll As PdfSharp.Drawing.XPen
        Dim XBrushHatCol As XBrush
        Dim TheDocument As PdfSharp.Pdf.PdfDocument
        Dim newPage As PdfSharp.Pdf.PdfPage

        Dim Session, Heat As Integer
        'decide which should be printed

        For Session = 1 To TotNumSessions
            For Heat = 1 To Comp.NumHeats(Session)
                ' A heat counts as having a start time if its weekday text is not empty or its
                ' start time is later than fifty years before now. This way an unset Date, which
                ' is year 1, does not turn on the start-time option.
                If Not Comp.HeatStartWeekday(Session, Heat) = "" Or Comp.HeatStartTime(Session, Heat) > Date.Now.AddYears(-50) Then
                    AllBoxesForm(3) = True
                End If
                If Not Comp.HeatArena(Session, Heat) = "" Then
                    AllBoxesForm(4) = True
                End If
            Next
        Next
        ' A stage setting counts as configured when GPC_StrToInt gives zero or more. Index 1 is
        ' for sessions, 2 for semi-finals and 3 for finals. If any one stage is configured, the
        ' arena-party option (index 6) becomes available. The assistant-referee check below does
        ' the same for index 5.
        If GPC_StrToInt(Comp.ArenaPartyType(1)) >= 0 Or GPC_StrToInt(Comp.ArenaPartyType(2)) >= 0 Or GPC_StrToInt(Comp.ArenaPartyType(3)) >= 0 Then
            AllBoxesForm(6) = True
        End If
        If GPC_StrToInt(Comp.AssistantRefereesType(1)) >= 0 Or GPC_StrToInt(Comp.AssistantRefereesType(2)) >= 0 Or GPC_StrToInt(Comp.AssistantRefereesType(3)) >= 0 Then
            AllBoxesForm(5) = True
        End If
        PrintPDFOnly = False
        ' The dialog is disposed right after ShowDialog returns. Only the DialogResult and the
        ' values left in AllBoxes are used after that.
        Dim PrintResultSheet As New frm_PrtSS(AllBoxes, AllBoxesForm)
        Dim response1 As DialogResult = PrintResultSheet.ShowDialog()
        PrintResultSheet.Dispose()
        If Not response1 = DialogResult.Cancel Then
            PrintHatColor = AllBoxes(1)
            PrintHatColShortCode = AllBoxes(2)
            PrintStartTime = AllBoxes(3)
            PrintArena = AllBoxes(4)
            PrintAssistantReferees = AllBoxes(5)
            PrintArenaParty = AllBoxes(6)
            PrintPenaltyPoints = AllBoxes(7)
            PrintCFGT = AllBoxes(8)

            ' PageSummaries starts as False, and only the "Including Results" case sets it to
            ' True. An unknown PrintType only shows a message. FirstSessionNum and LastFinalNum
            ' then stay 0, and execution continues with that range.
            PageSummaries = False
            Select Case PrintType
                Case "All Sessions and Finals"
                    FirstSessionNum = Comp.FirstSession()
                    LastFinalNum = Comp.LastFinal()
                    PrintTypeText = "Score Sheet"
                Case "SemiFinals Only"
                    FirstSessionNum = Comp.FirstSemiFinal()
                    LastFinalNum = Comp.LastSemiFinal()
                    PrintTypeText = "Score Sheet SemiFinals"
                Case "Finals Only"
                    FirstSessionNum = Comp.FirstFinal()
                    LastFinalNum = Comp.LastFinal()
                    PrintTypeText = "Score Sheet Finals"
                Case "Including Results"
                    FirstSessionNum = Comp.FirstSession()
                    LastFinalNum = Comp.LastFinal()
                    PrintTypeText = "Race Results"
                    PageSummaries = True
                Case Else
                    MsgBox("Invalid input value to CommenPrintPaperScoreSheet")
            End Select

            '   Define starting values
            ScoreSheetLayoutType = 3
            PageNum = 0
            IniPosX = (100 / 2)
            SectionLeft = 5
            VertMarginTxtBox = 10
            HorzMarginTxtBox = 10
            VertMarginSmallTxtBox = 10
            HorzMarginSmallTxtBox = 10
            ' These are layout constants in PDF points. SigVSpace sets how far rotated header text
            ' sits above the table top. VerticalOffset is the height of the short upright tick
            ' drawn at each column border.
            SigVSpace = 2
            VerticalOffset = 10
            ' Each header guide line rises SLineSpace (46) over HorizontalOffset (80). That is a
            ' slope of 0.575, close to tan 30° ≈ 0.577, so the lines run parallel to header text
            ' rotated by ExtraVSpace.
            SLineSpace = 46
            HorizontalOffset = 80
            ' Both values are used as rotation angles in degrees for RotateAtTransform.
            ' ExtraVSpace (-30) tilts every column header, and ExtraHSpace (-10) tilts the large
            ' "DO NOT USE!" label.
            ExtraVSpace = -30
            ExtraHSpace = -10
            FontSizeSmallTextBoxBig = 10
            FontSizeBigBox = 72
            FontSizeSmallTextBox = 36
            FontSizeInfoText = 10

            ' total pages to be printed
            If Comp.NumFinals = 0 Then
                TotalPages = Comp.NumSessions * Comp.NumHeats(Comp.FirstSession())
            Else
                TotalPages = (Comp.NumSessions * Comp.NumHeats(Comp.FirstSession())) + (Comp.NumFinals * Comp.NumHeats(Comp.FirstFinal()))
            End If

            TheDocument = New PdfSharp.Pdf.PdfDocument
            ' cGraphics is drawn on a page of a separate, unsaved document. It is used only for
            ' MeasureString when wrapping unit names, so measuring leaves the output pages alone.
            cGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(New PdfSharp.Pdf.PdfDocument().AddPage)

            XPenAll = New PdfSharp.Drawing.XPen(XColor.FromArgb(0, 0, 0))

            For Session = FirstSessionNum To LastFinalNum

                ' Calculate the first available column
                ColNum = 2
                If Comp.hasCF(Session) Then
                    ColNum = ColNum + 1
                End If
                If Comp.hasGT(Session) Then
                    ColNum = ColNum + 1
                End If
                ' Sessions before the first final print their heats upward from spFirstHeat.
                ' Finals print downward from the last heat. So finals with three heats give pages
                ' for heat 3, then 2, then 1, assuming spFirstHeat is 1.
                If Session < Comp.FirstFinal() Then
                    PrintLineFrom = M12.spFirstHeat
                    PrintLineTo = Comp.NumHeats(Session)
                    PrintLineDirection = 1
                Else
                    PrintLineFrom = Comp.NumHeats(Session)
                    PrintLineTo = M12.spFirstHeat
                    PrintLineDirection = -1
                End If

                For Heat = PrintLineFrom To PrintLineTo Step PrintLineDirection

                    ' Every heat gets a new page. PageNum starts at 1, so PageGraphics(0) is never
                    ' used. ReDim Preserve grows the array by one slot and keeps the graphics of
                    ' earlier pages for the header and footer pass at the end.
                    PageNum = PageNum + 1
                    newPage = TheDocument.AddPage

                    ReDim Preserve PageGraphics(PageNum)

                    PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)

                    ' PaperWidth, PaperHeight, PageHeader and PageFooter are not set anywhere
                    ' else, yet they are read below. So this call supplies them for the page.
                    DefinePaper2(newPage, "Landscape", PaperWidth, PaperHeight, PageHeader, PageFooter)

                    ' The penalty column is shown when the heat uses penalty points or when the
                    ' dialog asked for penalty points on every sheet.
                    PrtUseCP = Comp.OssUsePP(Session, Heat)
                    If PrintPenaltyPoints = True Then
                        PrtUseCP = True
                    End If

                    If PrtUseCP = True Then
                        TempNumColImages = ColNum + 1
                    Else
                        TempNumColImages = ColNum
                    End If

                    ' TempNumRows counts the width of a page in cells, not rows. That is the
                    ' races, plus the fixed columns, plus 4 for the name column. For example, 6
                    ' races, ColNum 2 and a penalty column give 6 + 3 + 4 = 13 cells.
                    TempNumRows = Comp.OsxNumRaces(Session, Heat) + TempNumColImages + 4

                    ' Calculate Fixed Printing Values
                    CellWidth = (PaperWidth - 2 * M12.spPaperMargin) / TempNumRows

                    ' This is the sideways offset of the rotated header anchor inside its column.
                    ' A CellWidth of 65 gives 30 × 0.65 = 19.5, which VB rounds to the even value
                    ' 20.
                    HeaderTextHalfPoint = 30 * (CellWidth / 100)

                    '   Calculate Text Measures
                    Select Case TempNumRows
                        Case Is < 17
                            FontSizeTextBox = 14
                            FontSizeTextBoxBig = 12

                            FontSizeSmallTextBoxBig = 12
                            If Comp.NumLines(Session, Heat) > 7 Then
                                FontSizeTextBox = 13
                                FontSizeTextBoxBig = 11
                                FontSizeSmallTextBoxBig = 11
                            End If
                        Case Is >= 17
                            FontSizeTextBox = 13
                            FontSizeTextBoxBig = 11
                            FontSizeSmallTextBoxBig = 11
                    End Select

                    ' All fonts fixed values
                    XFontTitleSmall = New XFont(M12.spPaperFontName, M12.spPaperFontSizeDocType, PdfSharp.Drawing.XFontStyle.BoldItalic)
                    XFontTitle = New XFont(M12.spPaperFontName, FontSizeTextBox, PdfSharp.Drawing.XFontStyle.BoldItalic)
                    XFontText = New XFont(M12.spPaperFontName, FontSizeTextBox, PdfSharp.Drawing.XFontStyle.Bold)
                    XFontSmallText = New XFont(M12.spPaperFontName, FontSizeTextBoxBig, PdfSharp.Drawing.XFontStyle.BoldItalic)
                    XFontSmallText2 = New XFont(M12.spPaperFontName, FontSizeSmallTextBoxBig, PdfSharp.Drawing.XFontStyle.BoldItalic)
                    XFontBigText = New XFont(M12.spPaperFontName, FontSizeBigBox, PdfSharp.Drawing.XFontStyle.Bold)
                    XFontMedText = New XFont(M12.spPaperFontName, FontSizeSmallTextBox, PdfSharp.Drawing.XFontStyle.Bold)
                    XFontSuperSmallText = New XFont(M12.spPaperFontName, FontSizeInfoText, PdfSharp.Drawing.XFontStyle.BoldItalic)

                    ' Margin in Table
                    VertMarginTxtBox = 0.2 * FontSizeTextBox
                    HorzMarginTxtBox = 0.2 * FontSizeTextBox

                    VertMarginSmallTxtBox = 0.2 * FontSizeTextBoxBig
                    HorzMarginSmallTxtBox = 0.4 * FontSizeTextBoxBig

                    SectionHeaderHeight = VertMarginTxtBox + (1.0 * FontSizeTextBox) + HorzMarginTxtBox
                    SectionHeaderHeight2 = VertMarginSmallTxtBox + (1.0 * FontSizeTextBoxBig) + HorzMarginSmallTxtBox

                    ' NumLinesCell is the height of one table row, in points, despite its name. It
                    ' holds the unit name line plus the colour or second-name line.
                    NumLinesCell = SectionHeaderHeight + SectionHeaderHeight2

                    ' The row height is kept even so DepartureSpace is exactly half of it. With
                    ' the 14/12 sizes, 20 + 19 = 39 is odd, so the first part grows to 21 and the
                    ' row becomes 40. The 13/11 sizes give 19 + 17 = 36, which is already even.
                    If Not isEvenNumber(NumLinesCell) Then
                        SectionHeaderHeight = SectionHeaderHeight + 1
                        NumLinesCell = SectionHeaderHeight + SectionHeaderHeight2
                    End If

                    ' DepartureSpace is half a row. The result helpers use it for the upper "Race
                    ' Result" half and the lower "Race Sum" half of each race cell.
                    DepartureSpace = NumLinesCell / 2

                    ' Upper Left Corner of the Table
                    PosX = M12.spPaperMargin

                    ' With more lines, the table starts higher, so the total height stays on the
                    ' page. Six lines or fewer start 140 points below the header, and each extra
                    ' line up to 10 moves the start up 15. For more than 10 lines no case matches,
                    ' and PosY keeps its value from the previous page, or 0 on the first.
                    Select Case Comp.NumLines(Session, Heat)
                        Case Is <= 6
                            PosY = PageHeader + 140
                        Case 7
                            PosY = PageHeader + 125
                        Case 8
                            PosY = PageHeader + 110
                        Case 9
                            PosY = PageHeader + 95
                        Case 10
                            PosY = PageHeader + 80
                    End Select

                    PrintPosX = PosX
                    PrintPosY = PosY
                    ' Print Session Info
                    If Comp.isSession(Session) Then
                        PrintTypeString = Comp.SessionDesc(Session, False, False) & ", " & Comp.HeatDesc(Session, Heat, Comp.NumHeats(Session), True, False, True, False)
                    ElseIf Comp.isSemiFinal(Session) Then
                        PrintTypeString = Comp.HeatDesc(Session, Heat, Comp.NumHeats(Session), True, False, True, False)
                    ElseIf Comp.isFinal(Session) Then
                        PrintTypeString = Comp.HeatDesc(Session, Heat, Comp.NumHeats(Session), True, False, True, False)
                    End If
                    ' The title is drawn at the left margin, one row height above the top of the
                    ' table.
                    PageGraphics(PageNum).DrawString(ValPrtTxt(PrintTypeString), XFontTitleSmall, XBrushes.Black, M12.spPaperMargin, PrintPosY - NumLinesCell, XStringFormats.Default)
                    PrintStr = Nothing

                    ' Print unit names
                    For i = 1 To Comp.NumLines(Session, Heat)

                        ' Only when both empty-sheet flags are set and the draw mode is "IMGADraw"
                        ' does the name get its draw number in front. For example, draw number 3
                        ' gives "(3) " plus the unit name. A draw number of 0 leaves the cell
                        ' blank.
                        If Comp.xRaceOnlyPrintEmptySS And Comp.xDrawOnlyPrintEmptySS Then
                            If Comp.DrawMode = "IMGADraw" Then
                                If Comp.DrawNumber(Session, Heat, i) = 0 Then
                                    PrintStr = ""
                                Else
                                    PrintStr = "(" & Comp.DrawNumber(Session, Heat, i) & ") " & Comp.OssUnitName(Session, Heat, i)
                                End If
                            Else
                                PrintStr = Comp.OssUnitName(Session, Heat, i)
                            End If
                        Else
                            PrintStr = Comp.OssUnitName(Session, Heat, i)
                        End If

                        Dim TextFormatter As PdfSharp.Drawing.Layout.XTextFormatter = New PdfSharp.Drawing.Layout.XTextFormatter(PageGraphics(PageNum))

                        TextFormatter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left

                        ' With hat colours on, the text area shrinks to 90% of the four-cell name
                        ' column. The remaining right-hand 10% holds the colour swatch drawn
                        ' below.
                        If PrintHatColor Then
                            TheWidth = CellWidth * 4 * 0.9
                        Else
                            TheWidth = CellWidth * 4
                        End If

                        NumLinesInHeader = 1
                        CalcStr1 = PrintStr
                        CalcStr2 = ""
                        PSizeD = cGraphics.MeasureString(ValPrtTxt(CalcStr1), XFontTitle, XStringFormats.Default)

                        ' A name wider than TheWidth that has more than one word is split over two
                        ' lines. Each pass moves the last word of CalcStr1 to the front of
                        ' CalcStr2 and measures again, until CalcStr1 fits. For example, "A B C"
                        ' first gives "A B" and "C ", then "A" and "B C ". The trailing space is
                        ' trimmed at the end.
                        If PSizeD.Width > TheWidth AndAlso NumWords(CalcStr1) > 1 Then
                            NumLinesInHeader = 2
                            PrintStart = True
                            CalcStr1 = LTrim(CalcStr1)

                            While PrintStart
                                SpacePos = InStrRev(CalcStr1, " ")
                                StrEndPos = Len(CalcStr1)
                                CalcStr2 = Strings.Right(RTrim(CalcStr1), StrEndPos - SpacePos) & " " & CalcStr2
                                CalcStr1 = Strings.Left(RTrim(CalcStr1), SpacePos - 1)
                                PSizeD = cGraphics.MeasureString(ValPrtTxt(CalcStr1), XFontTitle, XStringFormats.Default)
                                If PSizeD.Width < TheWidth Then
                                    PrintStart = False
                                End If
                            End While
                            CalcStr2 = RTrim(CalcStr2)
                        End If

                        ' The outline spans all four name cells at full row height, whether or not
                        ' a hat swatch takes part of that width.
                        PageGraphics(PageNum).DrawRectangle(XPenAll, PrintPosX, PrintPosY, (4 * CellWidth), NumLinesCell)

                        ' PrintPDFOnly is set to False above, so this block always runs. If the
                        ' name fits on one line, the second line shows the riding colour in blue.
                        ' If the name wraps, the second line holds the rest of the name and the
                        ' riding colour is not printed.
                        If Not PrintPDFOnly Then
                            PageGraphics(PageNum).DrawString(ValPrtTxt(CalcStr1), XFontTitle, XBrushes.Black, PrintPosX + SectionLeft, PrintPosY + FontSizeTextBox + VertMarginTxtBox, XStringFormats.Default)
                            Select Case NumLinesInHeader
                                Case 1
                                    PageGraphics(PageNum).DrawString(ValPrtTxt(Comp.OssRidingColor(Session, Heat, i)), XFontSmallText, XBrushes.Blue, PrintPosX + SectionLeft, PrintPosY + SectionHeaderHeight + FontSizeTextBoxBig + VertMarginSmallTxtBox, XStringFormats.Default)
                                Case 2
                                    PageGraphics(PageNum).DrawString(ValPrtTxt(CalcStr2), XFontTitle, XBrushes.Black, PrintPosX + SectionLeft, PrintPosY + SectionHeaderHeight + FontSizeTextBoxBig + VertMarginSmallTxtBox, XStringFormats.Default)
                                Case Else
                                    MsgBox("Internal ERROR")
                            End Select
                        End If

                        If PrintHatColor Then
                            XBrushHatCol = New PdfSharp.Drawing.XSolidBrush(XColor.FromArgb(Comp.OSSTPIHatColor(i).R, Comp.OSSTPIHatColor(i).G, Comp.OSSTPIHatColor(i).B))
                            PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushHatCol, PrintPosX + TheWidth, PrintPosY, (4 * CellWidth) - TheWidth, NumLinesCell)
                            ' A one-letter short code is centred at 95% across the name column and
                            ' halfway down the row. A two-letter code is stacked: the first letter
                            ' at 94% across and 30% down, the second at 96% across and 70% down.
                            ' ShortCodeColor picks the text colour from the hat colour.
                            If PrintHatColShortCode Then
                                If Len(Comp.OSSTPIHatColShortCode(i)) = 1 Then
                                    PageGraphics(PageNum).DrawString(ValPrtTxt(Comp.OSSTPIHatColShortCode(i)), XFontText, ShortCodeColor(Comp.OSSTPIHatColor(i)), PrintPosX + (CellWidth * 4) * 0.95, PrintPosY + NumLinesCell * 0.5, XStringFormats.Center)
                                ElseIf Len(Comp.OSSTPIHatColShortCode(i)) = 2 Then
                                    PageGraphics(PageNum).DrawString(ValPrtTxt(Strings.Left(Comp.OSSTPIHatColShortCode(i), 1)), XFontText, ShortCodeColor(Comp.OSSTPIHatColor(i)), PrintPosX + (CellWidth * 4) * 0.94, PrintPosY + NumLinesCell * 0.3, XStringFormats.Center)
                                    PageGraphics(PageNum).DrawString(ValPrtTxt(Strings.Right(Comp.OSSTPIHatColShortCode(i), 1)), XFontText, ShortCodeColor(Comp.OSSTPIHatColor(i)), PrintPosX + (CellWidth * 4) * 0.96, PrintPosY + NumLinesCell * 0.7, XStringFormats.Center)
                                ElseIf Len(Comp.OSSTPIHatColShortCode(i)) > 2 Then
                                    MsgBox("Internal Error!")
                                End If
                            End If
                        End If

                        PrintPosY = PrintPosY + NumLinesCell

                    Next i

                    ' neue Spalte
                    PrintPosX = PosX + (4 * CellWidth)
                    PrintPosY = PosY

                    ' The graphics are replaced before rotating, so the -30° turn starts from an
                    ' unrotated state. The label is anchored 5% of the name column inside its
                    ' right edge and 14 points (7 × SigVSpace) above the table top, so it sits
                    ' over the swatch strip.
                    If PrintHatColor Then
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        Cordinates = New XPoint(PrintPosX - (CellWidth * 4 * 0.05), PrintPosY - (7 * SigVSpace))
                        PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                        PageGraphics(PageNum).DrawString("Hat Colour", XFontSmallText2, XBrushes.Black, Cordinates)
                    End If

                    If Comp.hasCF(Session) Then

                        ' When the dialog asks for it, the carried-forward column goes before the
                        ' races. Otherwise the same column is drawn after Totals, further down, so
                        ' a session with carried-forward data gets it exactly once.
                        If PrintCFGT Then

                            ' neue Spalte
                            PrintPosY = PosY

                            ' Print Carried Forward
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                            PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                            PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                            ' The header text is anchored HeaderTextHalfPoint into the column and
                            ' SigVSpace above the table top. It is then rotated -30° about that
                            ' point, so it runs along the guide line.
                            Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                            PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                            PageGraphics(PageNum).DrawString("Carried Forward", XFontSmallText2, XBrushes.Black, Cordinates)

                            ' A fresh graphics object is opened so the cells below are drawn
                            ' without the header's rotation. Every later header block repeats this
                            ' dispose and recreate step for the same reason.
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                            ' Fill in all of the columns for CF
                            PrintPosY = PosY

                            For i = 1 To Comp.NumLines(Session, Heat)

                                PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.WhiteSmoke, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                                If PageSummaries Then
                                    ' k is passed to PrintSums here before the race loops below
                                    ' have run on this page. It holds whatever value the loop
                                    ' variable had last.
                                    PrintSums(PageGraphics(PageNum), "Carried Forward", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                                End If

                                PrintPosY = PrintPosY + NumLinesCell
                            Next

                            ' neue Spalte
                            PrintPosX = PrintPosX + CellWidth
                        End If
                    End If

                    ' Race headers
                    DrawColPos = PrintPosX
                    PrintPosY = PosY
                    For k = 1 To Comp.OsxNumRaces(Session, Heat)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                        PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                        ' Each race header shows the race's label from OsxRaces, drawn rotated
                        ' like the fixed column headers.
                        PageGraphics(PageNum).DrawString(ValPrtTxt(Comp.OsxRaces(Session, Heat, k)), XFontSmallText2, XBrushes.Black, Cordinates)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        PrintPosX = PrintPosX + CellWidth
                    Next
                    PrintPosX = DrawColPos

                    ' Race cells
                    For k = 1 To Comp.OsxNumRaces(Session, Heat)
                        PrintPosY = PosY
                        For i = 1 To Comp.NumLines(Session, Heat)
                            ' ScoreSheetLayoutType is set to 3 before the loops, so only the Case
                            ' 3 branch runs here. The other cases are alternative cell shapes.
                            Select Case ScoreSheetLayoutType
                                Case 1
                                    PageGraphics(PageNum).DrawRectangle(XPenAll, PrintPosX, PrintPosY, CellWidth, DepartureSpace)
                                    If PageSummaries Then
                                        PrintPoints1(PageGraphics(PageNum), "Race Result", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, DepartureSpace)
                                    End If
                                    PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.WhiteSmoke, PrintPosX, PrintPosY + DepartureSpace, CellWidth, DepartureSpace)
                                    If PageSummaries Then
                                        PrintPoints1(PageGraphics(PageNum), "Race Sum", Session, Heat, k, i, PrintPosX, PrintPosY + DepartureSpace, CellWidth, DepartureSpace)
                                    End If
                                Case 2
                                    PageGraphics(PageNum).DrawPolygon(XPenAll, XBrushes.White, New XPoint() {New XPoint(PrintPosX, PrintPosY), New XPoint(PrintPosX + CellWidth, PrintPosY), New XPoint(PrintPosX, PrintPosY + NumLinesCell)}, XFillMode.Winding)
                                    If PageSummaries Then
                                        PrintPoints2(PageGraphics(PageNum), "Race Result", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, DepartureSpace)
                                    End If
                                    PageGraphics(PageNum).DrawPolygon(XPenAll, XBrushes.WhiteSmoke, New XPoint() {New XPoint(PrintPosX, PrintPosY + NumLinesCell), New XPoint(PrintPosX + CellWidth, PrintPosY + NumLinesCell), New XPoint(PrintPosX + CellWidth, PrintPosY)}, XFillMode.Winding)
                                    If PageSummaries Then
                                        PrintPoints2(PageGraphics(PageNum), "Race Sum", Session, Heat, k, i, PrintPosX, PrintPosY + DepartureSpace, CellWidth, DepartureSpace)
                                    End If
                                Case 3
                                    ' The cell is split by a slanted band. The white upper-left
                                    ' area runs from the top-left corner to 90% across the top,
                                    ' then down to 10% across the bottom. The WhiteSmoke
                                    ' lower-right area fills the rest, so the two shapes share one
                                    ' diagonal edge.
                                    PageGraphics(PageNum).DrawPolygon(XPenAll, XBrushes.White, New XPoint() {New XPoint(PrintPosX, PrintPosY), New XPoint(PrintPosX + 0.9 * CellWidth, PrintPosY), New XPoint(PrintPosX + 0.1 * CellWidth, PrintPosY + NumLinesCell), New XPoint(PrintPosX, PrintPosY + NumLinesCell)}, XFillMode.Winding)
                                    If PageSummaries Then
                                        PrintPoints2(PageGraphics(PageNum), "Race Result", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, DepartureSpace)
                                    End If
                                    PageGraphics(PageNum).DrawPolygon(XPenAll, XBrushes.WhiteSmoke, New XPoint() {New XPoint(PrintPosX + 0.1 * CellWidth, PrintPosY + NumLinesCell), New XPoint(PrintPosX + CellWidth, PrintPosY + NumLinesCell), New XPoint(PrintPosX + CellWidth, PrintPosY), New XPoint(PrintPosX + 0.9 * CellWidth, PrintPosY)}, XFillMode.Winding)
                                    If PageSummaries Then
                                        PrintPoints2(PageGraphics(PageNum), "Race Sum", Session, Heat, k, i, PrintPosX, PrintPosY + DepartureSpace, CellWidth, DepartureSpace)
                                    End If
                                Case 4
                                    ' This layout splits the cell vertically into two half-width
                                    ' rectangles, with the right half filled SeaShell.
                                    PageGraphics(PageNum).DrawRectangle(XPenAll, PrintPosX, PrintPosY, CellWidth / 2, NumLinesCell)
                                    PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.SeaShell, PrintPosX + CellWidth / 2, PrintPosY, CellWidth / 2, NumLinesCell)
                                Case Else
                                    MsgBox("Invalid value in ScoreSheetLayoutType: " & ScoreSheetLayoutType)
                            End Select
                            PrintPosY = PrintPosY + NumLinesCell
                        Next
                        PrintPosX = PrintPosX + CellWidth
                    Next

                    ' Penalty Points
                    If PrtUseCP Then
                        PrintPosY = PosY
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                        PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                        PageGraphics(PageNum).DrawString("Penalty Points", XFontSmallText2, XBrushes.Black, Cordinates)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        PrintPosY = PosY
                        For i = 1 To Comp.NumLines(Session, Heat)
                            PageGraphics(PageNum).DrawRectangle(XPenAll, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                            ' Penalty values are printed only when the results are included and
                            ' Text2Double reads the line's penalty text as more than zero. A zero
                            ' or empty entry leaves the cell blank.
                            If PageSummaries AndAlso Text2Double(Comp.OssPP(Session, Heat, i, False)) > 0 Then
                                PrintSums(PageGraphics(PageNum), "Penalty Points", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                            End If
                            PrintPosY = PrintPosY + NumLinesCell
                        Next
                        PrintPosX = PrintPosX + CellWidth
                    End If

                    ' Totals
                    PrintPosY = PosY
                    PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                    PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                    PageGraphics(PageNum).Dispose()
                    PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                    Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                    PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                    PageGraphics(PageNum).DrawString("Totals", XFontSmallText2, XBrushes.Black, Cordinates)
                    PageGraphics(PageNum).Dispose()
                    PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                    PrintPosY = PosY
                    For i = 1 To Comp.NumLines(Session, Heat)
                        PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.WhiteSmoke, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                        If PageSummaries Then
                            PrintSums(PageGraphics(PageNum), "Totals", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                        End If
                        PrintPosY = PrintPosY + NumLinesCell
                    Next
                    PrintPosX = PrintPosX + CellWidth

                    ' Carried Forward after the totals
                    If Comp.hasCF(Session) AndAlso Not PrintCFGT Then
                        PrintPosY = PosY
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                        PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                        PageGraphics(PageNum).DrawString("Carried Forward", XFontSmallText2, XBrushes.Black, Cordinates)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        PrintPosY = PosY
                        For i = 1 To Comp.NumLines(Session, Heat)
                            PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.WhiteSmoke, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                            If PageSummaries Then
                                PrintSums(PageGraphics(PageNum), "Carried Forward", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                            End If
                            PrintPosY = PrintPosY + NumLinesCell
                        Next
                        PrintPosX = PrintPosX + CellWidth
                    End If

                    ' Grand Totals
                    If Comp.hasGT(Session) Then
                        PrintPosY = PosY
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                        PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                        PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                        PageGraphics(PageNum).DrawString("Grand Totals", XFontSmallText2, XBrushes.Black, Cordinates)
                        PageGraphics(PageNum).Dispose()
                        PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        PrintPosY = PosY
                        For i = 1 To Comp.NumLines(Session, Heat)
                            PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.WhiteSmoke, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                            If PageSummaries Then
                                PrintSums(PageGraphics(PageNum), "Grand Totals", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                            End If
                            PrintPosY = PrintPosY + NumLinesCell
                        Next
                        PrintPosX = PrintPosX + CellWidth
                    End If

                    ' Position
                    PrintPosY = PosY
                    PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY, PrintPosX, PrintPosY - VerticalOffset)
                    PageGraphics(PageNum).DrawLine(XPenAll, PrintPosX, PrintPosY - VerticalOffset, PrintPosX + HorizontalOffset, PrintPosY - VerticalOffset - SLineSpace)
                    PageGraphics(PageNum).Dispose()
                    PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                    Cordinates = New XPoint(PrintPosX + HeaderTextHalfPoint, PrintPosY - SigVSpace)
                    PageGraphics(PageNum).RotateAtTransform(ExtraVSpace, Cordinates)
                    PageGraphics(PageNum).DrawString("Pos.", XFontSmallText2, XBrushes.Black, Cordinates)
                    PageGraphics(PageNum).Dispose()
                    PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                    PrintPosY = PosY
                    For i = 1 To Comp.NumLines(Session, Heat)
                        PageGraphics(PageNum).DrawRectangle(XPenAll, XBrushes.WhiteSmoke, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                        If PageSummaries Then
                            PrintSums(PageGraphics(PageNum), "Position", Session, Heat, k, i, PrintPosX, PrintPosY, CellWidth, NumLinesCell)
                        End If
                        PrintPosY = PrintPosY + NumLinesCell
                    Next
                    PrintPosX = PrintPosX + CellWidth

                    ' This applies to the B final page of a competition with lower finals. A blank
                    ' sheet gets a large "DO NOT USE!" tilted -10° at (200, 400). A results sheet
                    ' instead gets a note at (200, 200) that its result comes from the
                    ' semi-finals.
                    If Comp.isFinal(Session) And Comp.LowerFinals And Heat = Comp.B_FinalNum Then
                        If Not PageSummaries Then
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                            Cordinates = New XPoint(200, 400)
                            PageGraphics(PageNum).RotateAtTransform(ExtraHSpace, Cordinates)
                            PageGraphics(PageNum).DrawString("DO NOT USE!", XFontBigText, XBrushes.Black, Cordinates)
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        Else
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                            Cordinates = New XPoint(200, 200)
                            PageGraphics(PageNum).DrawString("Derived from the Semi-Finals", XFontMedText, XBrushes.Black, Cordinates)
                            PageGraphics(PageNum).Dispose()
                            PageGraphics(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(newPage)
                        End If
                    End If

                    ' Start time, arena and officials line
                    TextString = ""
                    If PrintStartTime Then
                        ' The start time is left out only when the weekday is empty and the time
                        ' is exactly 00:00. A heat with no weekday but a time of 14:30 still
                        ' prints ", 14:30" after "Start Time: ".
                        If Not (String.IsNullOrEmpty(Comp.HeatStartWeekday(Session, Heat)) And Comp.HeatStartTime(Session, Heat).Hour = 0 And Comp.HeatStartTime(Session, Heat).Minute = 0) Then
                            TextString = TextString & "Start Time: " & Comp.HeatStartWeekday(Session, Heat) & ", " & Comp.HeatStartTime(Session, Heat).ToString("HH:mm") & "               "
                        End If
                    End If
                    If PrintArena Then
                        TextString = TextString & "Arena: " & Comp.HeatArena(Session, Heat) & "               "
                    End If
                    If PrintArenaParty Then
                        Dim ArenaPartyStr As String = Nothing
                        ' Index 1 applies to sessions, 2 to semi-finals and 3 to finals. The
                        ' text is read with GPC_StrToInt, as when the dialog was prepared.
                        ' When no stage matches, the string stays Nothing and this
                        ' part is left out.
                        If Comp.isSession(Session) AndAlso GPC_StrToInt(Comp.ArenaPartyType(1)) >= 0 Then
                            ArenaPartyStr = CalculateSuportingHeat(Session, Heat, Comp.ArenaPartyType(1), Comp.NumHeats(Session))
                        ElseIf Comp.isSemiFinal(Session) AndAlso GPC_StrToInt(Comp.ArenaPartyType(2)) >= 0 Then
                            ArenaPartyStr = CalculateSuportingHeat(Session, Heat, Comp.ArenaPartyType(2), Comp.NumHeats(Session))
                        ElseIf Comp.isFinal(Session) AndAlso GPC_StrToInt(Comp.ArenaPartyType(3)) >= 0 Then
                            ArenaPartyStr = CalculateSuportingHeat(Session, Heat, Comp.ArenaPartyType(3), Comp.NumHeats(Session))
                        End If
                        If ArenaPartyStr IsNot Nothing Then
                            TextString = TextString & "Arena Party: " & ArenaPartyStr & "               "
                        End If
                    End If
                    If PrintAssistantReferees Then
                        ' This follows the arena-party pattern above, using AssistantRefereesType
                        ' with the same stage indexes. A stage that is not configured leaves the
                        ' text out.
                        Dim AssistantRefereesStr As String = Nothing
                        If Comp.isSession(Session) AndAlso GPC_StrToInt(Comp.AssistantRefereesType(1)) >= 0 Then
                            AssistantRefereesStr = CalculateSuportingHeat(Session, Heat, Comp.AssistantRefereesType(1), Comp.NumHeats(Session))
                        ElseIf Comp.isSemiFinal(Session) AndAlso GPC_StrToInt(Comp.AssistantRefereesType(2)) >= 0 Then
                            AssistantRefereesStr = CalculateSuportingHeat(Session, Heat, Comp.AssistantRefereesType(2), Comp.NumHeats(Session))
                        ElseIf Comp.isFinal(Session) AndAlso GPC_StrToInt(Comp.AssistantRefereesType(3)) >= 0 Then
                            AssistantRefereesStr = CalculateSuportingHeat(Session, Heat, Comp.AssistantRefereesType(3), Comp.NumHeats(Session))
                        End If
                        If AssistantRefereesStr IsNot Nothing Then
                            TextString = TextString & "Assistant Referees: " & AssistantRefereesStr & "               "
                        End If
                    End If
                    ' The line is drawn at the table's left edge, 5 points above PageFooter. It is
                    ' drawn only when at least one part was added.
                    If TextString <> "" Then
                        PageGraphics(PageNum).DrawString(ValPrtTxt(TextString), XFontSuperSmallText, XBrushes.Black, PosX, PageFooter - 5, XStringFormats.Default)
                    End If

                Next Heat
            Next Session

            ' The real page count replaces the earlier estimate. Headers and footers are written
            ' only now, because each footer is given both its page number and the total.
            TotalPages = PageNum
            For PageNum = 1 To TotalPages
                WritePaperHeader5(PageGraphics(PageNum), PrintTypeText, True, True)
                WritePaperFooter2(PageGraphics(PageNum), PageNum, TotalPages, PaperWidth, PaperHeight)
            Next
            ' The title passed here also names the saved document, so the print type decides both
            ' the page headers and the saved name.
            SavePdfDocument(TheDocument, PrintTypeText, False)
        End If
    End Sub

End Class
