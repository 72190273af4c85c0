' Builds PDF reports and upload data for a competition's race list, using PdfSharp for drawing and
' layout. Print2Columns lays out two consecutive sessions side by side and runs each name through
' MLPRaceName, which swaps it for the entry at the same position in another row of the xRTPL
' table. The equipment handler collects each race's name and three equipment texts, splits them
' into words with ConvertTextLine2Array, sizes five columns from the widths FindLongestWord2
' measures, and draws one table per session. Headers and footers are added only after every page
' exists, because the footer needs the total page count. The upload handler prints the race list
' and sends the line-based text from CreateWebRaceListV2, while CreateJSON writes a JSON race list
' only in auto-test mode.
Imports System.IO

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf

Partial Public Class frm_Race
    Inherits Form


#Region "Reports"


    ''' <summary>
    ''' Draws the races of Session in a left column at twice the paper margin, and the races of
    ''' Session + 1 in a right column starting at half the page width. SpaceHCounter is the caller's
    ''' running vertical position and is passed ByRef, so on return it sits below the taller column.
    ''' Example: heading at 100, heading font 12 and 4 after it puts the first race at 116; with
    ''' race font 10 and 2 after each line, three left races end at 152 and two right races end at
    ''' 140, so the counter returns 152. Session + 1 must be a valid index for Comp.NumRaces and
    ''' cbox_Race.
    ''' </summary>
    Sub Print2Columns(PlguIndex As Integer, xRTPL() As xOriginalRaces, page As PdfPage,
                      gfx As XGraphics, SectionFont As XFont, RaceFont As XFont,
                      Session As Integer, ByRef SpaceHCounter As Integer,
                      SectionHeading1 As String, SectionHeading2 As String,
                      SpaceBeforeSectionHeading As Integer, SpaceAfterSectionHeading As Integer,
                      SpaceAfterRaceLine As Integer, FontSizeSectionHeading As Integer,
                      FontSizeRacename As Integer)

        Dim RaceNameMLP As String
        Dim i As Integer
        Dim spaceH1 As Integer = 0
        Dim spaceH2 As Integer = 0
        ' Half the page width, rounded to Integer on assignment; it is the left edge of the right
        ' column before the margin is added.
        Dim x As Integer = page.Width / 2

        SpaceHCounter = SpaceHCounter + SpaceBeforeSectionHeading

        gfx.DrawString(ValPrtTxt(SectionHeading1), SectionFont, XBrushes.Black, 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
        gfx.DrawString(ValPrtTxt(SectionHeading2), SectionFont, XBrushes.Black, x + 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
        SpaceHCounter = SpaceHCounter + FontSizeSectionHeading + SpaceAfterSectionHeading

        ' Remembers where the first race line starts, so the right column can restart at the same
        ' height.
        spaceH1 = SpaceHCounter

        For i = 1 To Comp.NumRaces(Session)

            RaceNameMLP = MLPRaceName(PlguIndex, xRTPL, cbox_Race(Session, i).Text)
            gfx.DrawString(ValPrtTxt(RaceNameMLP), RaceFont, XBrushes.Black, 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
            SpaceHCounter = SpaceHCounter + FontSizeRacename + SpaceAfterRaceLine

        Next
        ' Saves the bottom of the left column, then rewinds the counter so the right column is
        ' aligned with the left one.
        spaceH2 = SpaceHCounter
        SpaceHCounter = spaceH1

        For i = 1 To Comp.NumRaces(Session + 1)

            RaceNameMLP = MLPRaceName(PlguIndex, xRTPL, cbox_Race(Session + 1, i).Text)
            gfx.DrawString(ValPrtTxt(RaceNameMLP), RaceFont, XBrushes.Black, x + 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
            SpaceHCounter = SpaceHCounter + FontSizeRacename + SpaceAfterRaceLine

        Next

        ' Keeps whichever column ended lower, so the next section is drawn below both.
        If SpaceHCounter < spaceH2 Then
            SpaceHCounter = spaceH2
        End If

    End Sub


    ''' <summary>
    ''' Row 0 of xRTPL holds the names to look up, and row PlguIndex holds the names to return at
    ''' the same index. Example: if xRTPL(0).Race(3) equals orgRaceName, the result is
    ''' xRTPL(PlguIndex).Race(3). A PlguIndex of 0 returns the name unchanged. The search starts at
    ''' index 1, so index 0 of each Race array is never matched. Row PlguIndex needs at least as
    ''' many entries as row 0.
    ''' </summary>
    Private Function MLPRaceName(PlguIndex As Integer, xRTPL() As xOriginalRaces, orgRaceName As String) As String

        Dim i As Integer
        Dim n As Integer

        If PlguIndex = 0 Then
            Return orgRaceName
        End If

        ' n is the last index of row 0's Race array.
        n = xRTPL(0).Race.Length - 1
        For i = 1 To n
            If orgRaceName = xRTPL(0).Race(i) Then
                Exit For
            End If
        Next
        ' After Exit For, i is the matching index; after a full loop without a match, i is n + 1
        ' and the assignment is skipped.
        If i <= n Then
            MLPRaceName = xRTPL(PlguIndex).Race(i)
        End If
        ' A function result that was never assigned is Nothing, and VB's = treats Nothing as equal
        ' to "". So both a missing match and an empty entry produce the placeholder text.
        If MLPRaceName = "" Then
            MLPRaceName = "--- not found ---"
        End If

    End Function


    ''' <summary>
    ''' Builds the equipment layout PDF. The handler collects texts, splits them into word arrays,
    ''' sizes the columns, fits words to those widths, and then draws one row of five framed cells
    ''' per race. Every row is as tall as its tallest cell.
    ''' </summary>
    Private Sub btn_PrintEquipment_Click(sender As System.Object, e As System.EventArgs) Handles btn_PrintEquipment.Click

        Dim s As Integer, r As Integer, i As Integer, p As Integer, g As Integer, gFrom As Integer, gTo As Integer
        Dim ReportTitle As String = "Equipment Layout"
        Dim SpaceA As Integer, SpaceB As Integer, SpaceC As Integer, SpaceD As Integer, SpaceD1 As Integer
        Dim SpaceE As Integer
        Dim FontSizeHead As Integer = 16
        Dim FontSizeHead2 As Integer = 12
        Dim FontSizeRace As Integer = 12
        Dim FontSizeRider As Integer = 18
        Dim FontSizeEquipment As Integer = 10
        Dim x, y, d1, d2, d3 As Integer
        Dim RaceNameBoxWidth(6), EquipmentBoxWidth1(6), EquipmentBoxHeight(6), NoSailsBoxWidth(6), LPSailsBoxWidth(6) As Integer
        Dim RaceNameBoxWidthPct As Integer = 15
        Dim EquipmentBoxWidth1Pct As Integer = 20
        Dim EquipmentBoxHeightPct As Integer = 10
        Dim NoSailsBoxWidthPct As Integer = 15

        Dim SpaceH As Integer
        Dim TextAvailWidth As Integer

        Dim Document As New PdfDocument
        Dim Page5 As PdfPage
        Dim PageNum As Integer
        Dim NumPages As Integer
        Dim gXgfx() As XGraphics
        Dim HeadFont As New XFont(spPaperFontName, FontSizeHead, XFontStyle.BoldItalic)
        Dim RaceFont As New XFont(spPaperFontName, FontSizeHead2, XFontStyle.BoldItalic)
        Dim BoatFont As New XFont(spPaperFontName, FontSizeRace, XFontStyle.BoldItalic)
        Dim RiderFont As New XFont(spPaperFontName, FontSizeRider, XFontStyle.BoldItalic)
        Dim EquipmentFont As New XFont(spPaperFontName, FontSizeEquipment, XFontStyle.Regular)
        Dim penShape As New XPen(XColors.Black, 1)
        Dim tf As XTextFormatter
        Dim LayoutRectangle As XRect
        Dim TextWords() As String
        Dim tLine(,), tNumWords(,), tNoSailsNumWords(,), tLPSailsNumWords(,), tConstSailsNumWords(,) As Integer
        Dim RaceNumLine(,,), RaceNameLine(,,), NoSailsLine(,,), LPSailsLine(,,), ConstSailsLine(,,) As String
        Dim RaceName(6, 14), EquipmentTextLine1(6, 14), EquipmentTextLine2(6, 14), EquipmentTextLine3(6, 14) As String
        Dim RaceID As String = Nothing
        Dim NumSessions As Integer, MaxNumRaces As Integer, MaxWordLength As Integer
        Dim MaxNumRacesPerPage As Integer
        Dim LongestSpace As Integer
        Dim BoxWidthTotal As Integer

        ' Loads each race's name and three equipment parts through the race ID found from the
        ' combo box text. The fixed arrays allow session indices up to 6 and race indices up to
        ' 14.
        For s = 1 To Comp.LastFinal()

            For r = 1 To Comp.NumRaces(s)

                RaceID = Race.RaceIdFromRaceName(cbox_Race(s, r).Text)
                RaceName(s, r) = Race.Name(RaceID)
                EquipmentTextLine1(s, r) = Race.EquipmentLayoutPart1(RaceID)
                EquipmentTextLine2(s, r) = Race.EquipmentLayoutPart2(RaceID)
                EquipmentTextLine3(s, r) = Race.EquipmentLayoutPart3(RaceID)

            Next

        Next

        ' The total of regular sessions, semifinals and finals becomes the first dimension of all
        ' word arrays; the largest race count becomes the second.
        NumSessions = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals

        MaxNumRaces = 0
        For s = 1 To NumSessions
            If MaxNumRaces < Comp.NumRaces(s) Then
                MaxNumRaces = Comp.NumRaces(s)
            End If
        Next

        ' Words are kept in the third dimension because ReDim Preserve can only resize the last
        ' dimension. It starts at 1 for the race number and name arrays and at 0 for the three
        ' equipment arrays, and grows whenever a longer text appears.
        ReDim tLine(NumSessions, MaxNumRaces), tNumWords(NumSessions, MaxNumRaces), tNoSailsNumWords(NumSessions, MaxNumRaces), tLPSailsNumWords(NumSessions, MaxNumRaces), tConstSailsNumWords(NumSessions, MaxNumRaces)
        ReDim RaceNumLine(NumSessions, MaxNumRaces, 1), RaceNameLine(NumSessions, MaxNumRaces, 1), NoSailsLine(NumSessions, MaxNumRaces, 0), LPSailsLine(NumSessions, MaxNumRaces, 0), ConstSailsLine(NumSessions, MaxNumRaces, 0)

        ' The first column holds a single word per race: the race number r, stored as text.
        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                tLine(s, r) = 1
                RaceNumLine(s, r, 1) = r
            Next
        Next

        ' The word count comes back through the ByRef argument. For an empty text
        ' ConvertTextLine2Array leaves the count untouched, so it stays at the 0 set by ReDim.
        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                TextWords = ConvertTextLine2Array(RaceName(s, r), tNumWords(s, r))
                If tNumWords(s, r) > RaceNameLine.GetUpperBound(2) Then
                    ReDim Preserve RaceNameLine(NumSessions, MaxNumRaces, tNumWords(s, r))
                End If
                For i = 1 To tNumWords(s, r)
                    RaceNameLine(s, r, i) = TextWords(i)
                Next
            Next
        Next

        ' The same split is repeated for each of the three equipment parts, feeding the third,
        ' fourth and fifth columns.
        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                TextWords = ConvertTextLine2Array(EquipmentTextLine1(s, r), tNoSailsNumWords(s, r))
                If tNoSailsNumWords(s, r) > NoSailsLine.GetUpperBound(2) Then
                    ReDim Preserve NoSailsLine(NumSessions, MaxNumRaces, tNoSailsNumWords(s, r))
                End If
                For i = 1 To tNoSailsNumWords(s, r)
                    NoSailsLine(s, r, i) = TextWords(i)
                Next
            Next
        Next

        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                TextWords = ConvertTextLine2Array(EquipmentTextLine2(s, r), tLPSailsNumWords(s, r))
                If tLPSailsNumWords(s, r) > LPSailsLine.GetUpperBound(2) Then
                    ReDim Preserve LPSailsLine(NumSessions, MaxNumRaces, tLPSailsNumWords(s, r))
                End If
                For i = 1 To tLPSailsNumWords(s, r)
                    LPSailsLine(s, r, i) = TextWords(i)
                Next
            Next
        Next

        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                TextWords = ConvertTextLine2Array(EquipmentTextLine3(s, r), tConstSailsNumWords(s, r))
                If tConstSailsNumWords(s, r) > ConstSailsLine.GetUpperBound(2) Then
                    ReDim Preserve ConstSailsLine(NumSessions, MaxNumRaces, tConstSailsNumWords(s, r))
                End If
                For i = 1 To tConstSailsNumWords(s, r)
                    ConstSailsLine(s, r, i) = TextWords(i)
                Next
            Next
        Next

        'Compute the length of the longest word for Race Name, Equipment

        SpaceE = 0
        ' A throwaway portrait page lets DefinePaper2 fill x, y, d1 and d2 before any real page
        ' exists; x is then used as the page width.
        DefinePaper2(New PdfDocument().AddPage(), "Portrait", x, y, d1, d2)
        ' LongestSpace is the usable width between the two margins, shared by all five columns.
        LongestSpace = x - spPaperMargin - spPaperMargin
        For s = 1 To NumSessions
            ' FindLongestWord2 measures the words of every session, so each pass of this loop
            ' works from the same maxima.
            MaxWordLength = FindLongestWord2(RaceNumLine, RiderFont, tLine)
            ' The race number column is 1.5 times as wide as the widest number.
            RaceNameBoxWidth(s) = 1.5 * MaxWordLength
            MaxWordLength = FindLongestWord2(RaceNameLine, RiderFont, tNumWords)
            ' The second column gets at least 15% of the usable width and at most 20%. Example
            ' with 500: a widest word of 60 gives 75, 90 gives 90, and 120 is capped at 100.
            If MaxWordLength > CInt(0.01 * LongestSpace * RaceNameBoxWidthPct) Then
                EquipmentBoxWidth1(s) = MaxWordLength
            Else
                EquipmentBoxWidth1(s) = 0.01 * LongestSpace * RaceNameBoxWidthPct
            End If

            If MaxWordLength > CInt(0.01 * LongestSpace * EquipmentBoxWidth1Pct) Then
                EquipmentBoxWidth1(s) = 0.01 * LongestSpace * EquipmentBoxWidth1Pct
            End If

            MaxWordLength = FindLongestWord2(NoSailsLine, RiderFont, tNoSailsNumWords)
            ' The third column is at least 10% of the usable width and at most 15%, e.g. 50 to 75
            ' of 500.
            If MaxWordLength > CInt(0.01 * LongestSpace * EquipmentBoxHeightPct) Then
                EquipmentBoxHeight(s) = MaxWordLength
            Else
                EquipmentBoxHeight(s) = 0.01 * LongestSpace * EquipmentBoxHeightPct
            End If

            If MaxWordLength > CInt(0.01 * LongestSpace * NoSailsBoxWidthPct) Then
                EquipmentBoxHeight(s) = 0.01 * LongestSpace * NoSailsBoxWidthPct
            End If

        Next


        For s = 1 To NumSessions
            ' The width left after the first three columns is split two thirds to the fourth
            ' column and one third to the fifth.
            d3 = LongestSpace - RaceNameBoxWidth(s) - EquipmentBoxWidth1(s) - EquipmentBoxHeight(s)
            NoSailsBoxWidth(s) = 2 * CInt(d3 / 3)
            LPSailsBoxWidth(s) = 1 * CInt(d3 / 3)
            'compensate for rounding
            d3 = RaceNameBoxWidth(s) + EquipmentBoxWidth1(s) + EquipmentBoxHeight(s) + NoSailsBoxWidth(s) + LPSailsBoxWidth(s) - LongestSpace
            NoSailsBoxWidth(s) = NoSailsBoxWidth(s) - d3
        Next

        ' Now alot wide columns to long words
        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                For g = 1 To tNumWords(s, r)
                    ShortendWord2(RaceNameLine, BoatFont, tNumWords, EquipmentBoxWidth1(s))
                Next
            Next
        Next

        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                For g = 1 To tNoSailsNumWords(s, r)
                    ShortendWord2(NoSailsLine, BoatFont, tNoSailsNumWords, EquipmentBoxHeight(s))
                Next
            Next
        Next

        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                For g = 1 To tLPSailsNumWords(s, r)
                    ShortendWord2(LPSailsLine, BoatFont, tLPSailsNumWords, NoSailsBoxWidth(s))
                Next
            Next
        Next

        For s = 1 To NumSessions
            For r = 1 To Comp.NumRaces(s)
                For g = 1 To tConstSailsNumWords(s, r)
                    ShortendWord2(ConstSailsLine, BoatFont, tConstSailsNumWords, LPSailsBoxWidth(s))
                Next
            Next
        Next

        '####################################################

        MaxNumRacesPerPage = 10
        ' A session with up to ten races fits on one page. Otherwise it uses two pages: races 1 to
        ' 10 on the first and the rest on the second. Example: 14 races become 1–10 and 11–14.
        For s = 1 To Comp.LastFinal()

            If Comp.NumRaces(s) <= MaxNumRacesPerPage Then
                p = 1
            Else
                p = 2
            End If

            For r = 1 To p

                If p = 1 And r = 1 Then
                    gFrom = 1 : gTo = Comp.NumRaces(s)
                End If
                If p = 2 And r = 1 Then
                    gFrom = 1 : gTo = MaxNumRacesPerPage
                End If
                If p = 2 And r = 2 Then
                    gFrom = MaxNumRacesPerPage + 1 : gTo = Comp.NumRaces(s)
                End If

                ' Each page keeps its own XGraphics in gXgfx, indexed from 1, so the header and
                ' footer can be drawn on it after the loop.
                PageNum += 1
                Page5 = Document.AddPage()
                ReDim Preserve gXgfx(PageNum)
                gXgfx(PageNum) = XGraphics.FromPdfPage(Page5)
                tf = New XTextFormatter(gXgfx(PageNum))
                tf.Alignment = XParagraphAlignment.Center

                ' Re-reads the paper geometry for the real page; d1 is used as the top of the
                ' content area.
                DefinePaper2(Page5, "Portrait", x, y, d1, d2)
                TextAvailWidth = x - 2 * spPaperMargin

                ' SpaceA to SpaceD1 are the left edges of the five columns; each is the previous
                ' edge plus that column's width.
                SpaceA = spPaperMargin
                SpaceB = spPaperMargin + RaceNameBoxWidth(s)
                SpaceC = spPaperMargin + RaceNameBoxWidth(s) + EquipmentBoxWidth1(s)
                SpaceD = spPaperMargin + RaceNameBoxWidth(s) + EquipmentBoxWidth1(s) + EquipmentBoxHeight(s)
                SpaceD1 = spPaperMargin + RaceNameBoxWidth(s) + EquipmentBoxWidth1(s) + EquipmentBoxHeight(s) + NoSailsBoxWidth(s)

                SpaceH = d1
                SpaceH = SpaceH + 5


                gXgfx(PageNum).DrawString(ValPrtTxt(Comp.SessionDesc(s, False, False)), HeadFont, XBrushes.Black, SpaceA, SpaceH, XStringFormats.TopLeft)
                SpaceH = SpaceH + FontSizeHead + 5

                ' Captions are centred over columns three to five only; the first two columns have
                ' no caption.
                gXgfx(PageNum).DrawString("1st. rider", RaceFont, XBrushes.Black, SpaceC + EquipmentBoxHeight(s) / 2, SpaceH, XStringFormats.TopCenter)
                gXgfx(PageNum).DrawString("Playing Area", RaceFont, XBrushes.Black, SpaceD + NoSailsBoxWidth(s) / 2, SpaceH, XStringFormats.TopCenter)
                gXgfx(PageNum).DrawString("2 yard line", RaceFont, XBrushes.Black, SpaceD1 + LPSailsBoxWidth(s) / 2, SpaceH, XStringFormats.TopCenter)

                SpaceH = SpaceH + FontSizeHead2 + 3
                'for every row Boat-name, Rider-name ... calc the needed heigth of each box

                For i = gFrom To gTo

                    ' Despite its name, BoxWidthTotal collects the tallest text height among the
                    ' five cells, so every cell in the row shares one height.
                    BoxWidthTotal = 0

                    ' Each call gets the word array, its word count, the column width and the
                    ' font, and returns the height the text needs in that cell.
                    SpaceE = xFindTextSpaceHeight(RaceNumLine, tLine(s, i), RaceNameBoxWidth(s), s, i, RiderFont)
                    If SpaceE > BoxWidthTotal Then
                        BoxWidthTotal = SpaceE
                    End If

                    SpaceE = xFindTextSpaceHeight(RaceNameLine, tNumWords(s, i), EquipmentBoxWidth1(s), s, i, BoatFont)
                    If SpaceE > BoxWidthTotal Then
                        BoxWidthTotal = SpaceE
                    End If

                    SpaceE = xFindTextSpaceHeight(NoSailsLine, tNoSailsNumWords(s, i), EquipmentBoxHeight(s), s, i, EquipmentFont)
                    If SpaceE > BoxWidthTotal Then
                        BoxWidthTotal = SpaceE
                    End If

                    SpaceE = xFindTextSpaceHeight(LPSailsLine, tLPSailsNumWords(s, i), NoSailsBoxWidth(s), s, i, EquipmentFont)
                    If SpaceE > BoxWidthTotal Then
                        BoxWidthTotal = SpaceE
                    End If

                    SpaceE = xFindTextSpaceHeight(ConstSailsLine, tConstSailsNumWords(s, i), LPSailsBoxWidth(s), s, i, EquipmentFont)
                    If SpaceE > BoxWidthTotal Then
                        BoxWidthTotal = SpaceE
                    End If

                    LayoutRectangle = New XRect(SpaceA, SpaceH, RaceNameBoxWidth(s), BoxWidthTotal)
                    gXgfx(PageNum).DrawRectangle(penShape, LayoutRectangle)
                    ' A cell with no words gets only its frame.
                    If tLine(s, i) > 0 Then
                        tf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(RaceNumLine, s, i, tLine)), RiderFont, XBrushes.Black, LayoutRectangle, XStringFormats.TopLeft)
                    End If

                    LayoutRectangle = New XRect(SpaceB, SpaceH, EquipmentBoxWidth1(s), BoxWidthTotal)
                    gXgfx(PageNum).DrawRectangle(penShape, LayoutRectangle)
                    If tNumWords(s, i) > 0 Then
                        tf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(RaceNameLine, s, i, tNumWords)), BoatFont, XBrushes.Black, LayoutRectangle, XStringFormats.TopLeft)
                    End If


                    LayoutRectangle = New XRect(SpaceC, SpaceH, EquipmentBoxHeight(s), BoxWidthTotal)
                    gXgfx(PageNum).DrawRectangle(penShape, LayoutRectangle)
                    If tNoSailsNumWords(s, i) > 0 Then
                        tf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(NoSailsLine, s, i, tNoSailsNumWords)), EquipmentFont, XBrushes.Black, LayoutRectangle, XStringFormats.TopLeft)
                    End If

                    LayoutRectangle = New XRect(SpaceD, SpaceH, NoSailsBoxWidth(s), BoxWidthTotal)
                    gXgfx(PageNum).DrawRectangle(penShape, LayoutRectangle)
                    If tLPSailsNumWords(s, i) > 0 Then
                        tf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(LPSailsLine, s, i, tLPSailsNumWords)), EquipmentFont, XBrushes.Black, LayoutRectangle, XStringFormats.TopLeft)
                    End If

                    LayoutRectangle = New XRect(SpaceD1, SpaceH, LPSailsBoxWidth(s), BoxWidthTotal)
                    gXgfx(PageNum).DrawRectangle(penShape, LayoutRectangle)
                    If tConstSailsNumWords(s, i) > 0 Then
                        tf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(ConstSailsLine, s, i, tConstSailsNumWords)), EquipmentFont, XBrushes.Black, LayoutRectangle, XStringFormats.TopLeft)
                    End If

                    ' The next row starts one point below this one.
                    SpaceH = SpaceH + BoxWidthTotal + 1

                Next

            Next

        Next

        ' Headers and footers are drawn only now because the footer needs NumPages; x and y come
        ' from the last DefinePaper2 call.
        NumPages = PageNum

        For PageNum = 1 To NumPages
            WritePaperHeader5(gXgfx(PageNum), ReportTitle, True, True)
            WritePaperFooter2(gXgfx(PageNum), PageNum, NumPages, x, y)
        Next

        SavePdfDocument(Document, ReportTitle, False)
    End Sub


    ''' <summary>
    ''' Prints the race list first, then converts the competition info and the race list text to
    ''' bytes. Both byte arrays go to FtpUpload together with the PDF file name and the entry name.
    ''' </summary>
    Private Sub btn_UploadRaceList_Click(sender As System.Object, e As System.EventArgs) Handles btn_UploadRaceList.Click

        PrintRaces(False)

        Dim DataSource() As Byte
        DataSource = String2ByteArray(CreateWebCompInfo(1))

        Dim DataName() As Byte
        DataName = String2ByteArray(CreateWebRaceListV2())

        Dim fileNamePdf As String = "Race List.pdf"
        Dim entryName As String = "RaceList"

        FtpUpload(True, 1, GlobVar.Country, CompID, DataSource, DataName, fileNamePdf, entryName)

    End Sub


    ''' <summary>
    ''' Produces CRLF-separated lines in a fixed order: the version and a blank line; the session,
    ''' semifinal, final and tie-break counts; race counts for sessions and semifinals; the literal
    ''' "Default"; race counts for finals; every session description; one swap line per session;
    ''' race names; and the tie-break entries. A reader can only find each block by counting lines
    ''' from the counts written earlier.
    ''' </summary>
    Private Function CreateWebRaceListV2() As String

        Dim s As Integer
        Dim x As Integer
        Dim r As Integer
        Dim y As Integer
        Dim Middl2 As String

        CreateWebRaceListV2 = ""

        CreateWebRaceListV2 &= sp_thisGP_VersionReleaseFix & vbCrLf
        CreateWebRaceListV2 &= vbCrLf

        CreateWebRaceListV2 &= Comp.NumSessions & vbCrLf
        CreateWebRaceListV2 &= Comp.NumSemiFinals & vbCrLf
        CreateWebRaceListV2 &= Comp.NumFinals & vbCrLf
        CreateWebRaceListV2 &= Comp.NumTBRaces & vbCrLf
        For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
            CreateWebRaceListV2 &= Comp.NumRaces(s) & vbCrLf
        Next
        ' "Default" separates the race counts of sessions and semifinals from those of the finals.
        CreateWebRaceListV2 &= "Default" & vbCrLf
        For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            CreateWebRaceListV2 &= Comp.NumRaces(s) & vbCrLf
        Next
        For s = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            CreateWebRaceListV2 &= Comp.SessionDesc(s, False, True) & vbCrLf
        Next

        ' A session without swapping gets an empty line, which keeps one line per session when
        ' swap modes 1 and 2 are in use.
        For s = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            If Comp.SwapRacesInThisSession(s) Then
                If Comp.UseSwapRacesInEvenHeats = 1 Then
                    CreateWebRaceListV2 &= "First & Last Races are Swaped in every second Heat" & vbCrLf
                End If
                If Comp.UseSwapRacesInEvenHeats = 2 Then
                    CreateWebRaceListV2 &= "The Race Order is Reversed in every second Heat" & vbCrLf
                End If
            Else
                CreateWebRaceListV2 &= vbCrLf
            End If
        Next

        For s = 1 To Comp.NumSessions + Comp.NumSemiFinals
            x = Comp.NumRaces(s)
            For r = 1 To x
                CreateWebRaceListV2 &= cbox_Race(s, r).Text & vbCrLf
            Next
        Next
        For s = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            y = Comp.NumRaces(s)
            For r = 1 To y
                ' Final races flagged by AfinalOnly carry the " (A only)" suffix; other races are
                ' written as shown in their combo box.
                If Comp.AfinalOnly(s, r) Then
                    Middl2 = " (A only)"
                Else
                    Middl2 = ""
                End If
                CreateWebRaceListV2 &= cbox_Race(s, r).Text & Middl2 & vbCrLf
            Next
        Next
        ' Each tie-break race is preceded by its label text. Counts other than 1 to 3 add nothing.
        Select Case Comp.NumTBRaces
            Case 1
                CreateWebRaceListV2 &= txtF02T370 & vbCrLf
                CreateWebRaceListV2 &= cbox_TieBreakRace(1).Text & vbCrLf
            Case 2
                CreateWebRaceListV2 &= txtF02T372 & vbCrLf
                CreateWebRaceListV2 &= cbox_TieBreakRace(1).Text & vbCrLf
                CreateWebRaceListV2 &= txtF02T375 & vbCrLf
                CreateWebRaceListV2 &= cbox_TieBreakRace(2).Text & vbCrLf
            Case 3
                CreateWebRaceListV2 &= txtF02T373 & vbCrLf
                CreateWebRaceListV2 &= cbox_TieBreakRace(1).Text & vbCrLf
                CreateWebRaceListV2 &= txtF02T374 & vbCrLf
                CreateWebRaceListV2 &= cbox_TieBreakRace(2).Text & vbCrLf
                CreateWebRaceListV2 &= txtF02T375 & vbCrLf
                CreateWebRaceListV2 &= cbox_TieBreakRace(3).Text & vbCrLf
        End Select

    End Function

    Private Function CreateWebRaceList_OLD_v1() As String
    End Function


    ''' <summary>
    ''' Splits on single spaces into a 1-based array; index 0 is never filled. Consecutive spaces
    ''' produce empty words. Example: "Two  Sails" gives "Two", "" and "Sails", with NumWords 3. For
    ''' an empty or all-space text, NumWords is not assigned and an array of 101 unset entries is
    ''' returned.
    ''' </summary>
    Private Function ConvertTextLine2Array(TextLine As String, ByRef NumWords As Integer) As String()
        Dim TextLineLength As Integer, WordFound As Boolean
        Dim CharBuf As String = Nothing, Char1 As String, WordPtr As Integer
        Dim s As Integer = 0
        Const MaxWordsPerArray As Integer = 100
        Dim MaxWordsInArray As Integer = MaxWordsPerArray
        Dim Words() As String = New String(MaxWordsInArray) {}

        ' Trimming first means no empty word can appear at either end.
        TextLine = RTrim(LTrim(TextLine))
        TextLineLength = TextLine.Length

        WordFound = True
        WordPtr = 0
        If TextLineLength > 0 Then
            WordFound = True
            While WordFound
                WordPtr = WordPtr + 1
                Char1 = Mid(TextLine, WordPtr, 1)
                If Char1 = " " Then
                    s = s + 1
                    Words(s) = CharBuf
                    CharBuf = ""
                Else
                    CharBuf = CharBuf & Char1
                    ' The last character closes the final word, since trimming ensures the text
                    ' never ends in a space.
                    If WordPtr = TextLineLength Then
                        s = s + 1
                        Words(s) = CharBuf
                    End If
                End If
                If WordPtr = TextLineLength Then
                    WordFound = False
                End If
                ' Once the last slot is filled the array grows by another 100, so the next word
                ' always has room.
                If s = MaxWordsInArray Then
                    MaxWordsInArray = MaxWordsInArray + MaxWordsPerArray
                    ReDim Preserve Words(MaxWordsInArray)
                End If
            End While
            NumWords = s
        End If

        ConvertTextLine2Array = Words

    End Function

    ''' <summary>
    ''' Runs only when tpAutoTest is set. It writes an object with key S plus the session for its
    ''' description, R plus session and race digits for each race (session 2 race 3 gives "R23"),
    ''' and C plus the session for its swap text.
    ''' </summary>
    Private Sub CreateJSON()
        'Create JSON File
        If tpAutoTest Then
            Dim SessionLine As String
            Dim RaceQuote As String = Chr(34)
            Dim RaceLine As String
            Dim LastLine As Boolean
            Dim Komma As String = ","
            Dim SwapLine As Boolean
            Dim SwapText As String
            Dim s As Integer
            Dim r As Integer
            Dim x As Integer
            Dim y As Integer

            x = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            Using outfile As New StreamWriter("D:\Testing\Temp\JSON2\racelist2.json")
                outfile.WriteLine("{")
                For s = 1 To x
                    SwapLine = False
                    If Comp.UseSwapRacesInEvenHeats <> 0 Then
                        If Comp.UseSwapRacesInEvenHeats = 1 Then
                            If Comp.SwapRacesInThisSession(s) Then
                                SwapLine = True
                                SwapText = "First and last races are swaped in even heats."
                            End If
                        ElseIf Comp.UseSwapRacesInEvenHeats = 2 Then
                            If Comp.SwapRacesInThisSession(s) Then
                                SwapLine = True
                                SwapText = "The race order are reversed in even heats."
                            End If
                        Else
                            ' Any swap mode other than 0, 1 or 2 shows this message and writes no
                            ' swap line.
                            MsgBox("Internal Error in Sub CreateJSON! (Racelist)")
                        End If
                    End If
                    SessionLine = Comp.SessionDesc(s, False, False)
                    outfile.WriteLine(RaceQuote & "S" & s & RaceQuote & " : " & RaceQuote & SessionLine & RaceQuote & ",")
                    y = Comp.NumRaces(s)
                    For r = 1 To y
                        ' The trailing comma is left off only for the last race of the last
                        ' session, and only when no swap line follows it.
                        If SwapLine = False And (s = x And r = Comp.NumRaces(s)) Then
                            LastLine = True
                        Else
                            LastLine = False
                        End If
                        RaceLine = RaceQuote & "R" & s & r & RaceQuote & " : " & RaceQuote & Comp.RaceName(s, r)
                        If Comp.AfinalOnly(s, r) Then
                            RaceLine = RaceLine & " (A only)"
                        End If
                        RaceLine = RaceLine & RaceQuote
                        If LastLine = False Then
                            RaceLine = RaceLine & Komma
                        End If
                        outfile.WriteLine(RaceLine)
                    Next
                    If SwapLine Then
                        ' After the For loop, r is one past the race count, so r - 1 equals
                        ' NumRaces(s). The swap line is therefore last exactly when s is the last
                        ' session.
                        If s = x And r - 1 = Comp.NumRaces(s) Then
                            LastLine = True
                        Else
                            LastLine = False
                        End If
                        RaceLine = RaceQuote & "C" & s & RaceQuote & " : " & RaceQuote & SwapText & RaceQuote
                        If LastLine = False Then
                            RaceLine = RaceLine & Komma
                        End If
                        outfile.WriteLine(RaceLine)
                    End If
                    outfile.WriteLine()
                Next
                outfile.WriteLine("}")
            End Using
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Measures every word of every session and race on a throwaway PDF page and returns the widest
    ''' width, truncated to Integer. The array is only read; word indices start at 1 and run up to
    ''' the count in NumWords.
    ''' </summary>
    Private Function FindLongestWord2(ByRef WordArray(,,) As String, Font As XFont, NumWords(,) As Integer) As Integer

        Dim MaxWordLength As Integer = 0
        Dim WordWidth As Integer
        Dim gXfx As XGraphics = XGraphics.FromPdfPage(New PdfDocument().AddPage())

        For x2 = 1 To Comp.TotNumSessions()
            For x3 = 1 To Comp.NumRaces(x2)
                For y3 = 1 To NumWords(x2, x3)
                    WordWidth = gXfx.MeasureString(WordArray(x2, x3, y3), Font, XStringFormats.Default).Width
                    If MaxWordLength < WordWidth Then
                        MaxWordLength = WordWidth
                    End If
                Next
            Next
        Next

        Return MaxWordLength

    End Function


End Class
