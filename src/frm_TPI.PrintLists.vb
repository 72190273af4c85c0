' Builds three PDF reports from the data in Comp, one per button handler: a guardian contact list,
' a list of each unit's additional information, and a rider start list. Each handler walks
' Comp.AllUnitIDs in order and opens a new PdfPage through DefinePaper2 whenever the next block
' would not fit. It keeps one XGraphics per page in a 1-based array that grows with ReDim
' Preserve. Headers and footers are written only after the last page exists, because
' WritePaperFooter2 needs the total page count. The document then goes to SavePdfDocument, and
' focus returns to the button of the currently displayed TPI.
Imports ElteLix.M9
Imports ElteLix.M10
Imports ElteLix.M11
Imports ElteLix.M12
Imports ElteLix.M4
Imports ElteLix.M5
Imports ElteLix.M6
Imports ElteLix.M14
Imports ElteLix.M15
Imports ElteLix.M16
Imports GemBox.Spreadsheet
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf

Partial Public Class frm_TPI
    Inherits Form

#Region "frm_TPI - Declarations"


#End Region 'frm_TPI - Declarations

#Region "frm_TPI - btn_PrtParents"

    ''' <summary>
    ''' Prints every unit's name followed by one row per guardian (name, phone, email), with 1, 2 or
    ''' 5 rows for Ind, Pair and Team competitions.
    ''' </summary>
    Private Sub btn_PrtParents_Click(sender As Object, e As EventArgs) Handles btn_PrtParents.Click

        Dim lcHeight1 As Integer, lcHeight2 As Integer
        Dim lcNewPageWidth1 As Integer, lcNewPageWidth2 As Integer, lcNewPageTop As Integer, lcNewPageBottom As Integer
        Dim lcTPIGraphics() As XGraphics
        Dim lc As Integer, lc1 As Integer
        Dim lcTableTitle As String = "Guardians"
        Dim lcPageMarg As Integer = 16
        Dim lcLineSpacing As Integer = 10
        ' Filled from index 1, so index 0 stays unused; the fill loop writes one entry per unit
        ' ID, so AllUnitIDs must not yield more than TotNumTPIs IDs.
        Dim lcTPIList(Comp.TotNumTPIs()) As String

        Dim lcTPISpacing As Integer = 30
        Dim lcTitleHeight1 As Integer = 0
        Dim lcTitleHeight1PlusSpacing As Integer = 4
        Dim lcTitleHeight2 As Integer = 0
        Dim lcTitleHeight2PlusSpacing As Integer = 3

        Dim lcNumPages As Integer
        Dim lcCurrentPage As Integer
        Dim lcTotPages As Integer
        Dim lcNewPage As Boolean = True

        Dim lcDocument As New PdfDocument

        Dim lcPage As PdfPage

        Dim lcXFontTitle1 As New XFont(spPaperFontName, lcPageMarg, XFontStyle.BoldItalic)
        Dim lcXFontTitle2 As New XFont(spPaperFontName, lcLineSpacing, XFontStyle.BoldItalic)
        Dim lcPen As New XPen(XColors.Transparent, 1)
        Dim lcTPIListDate(Comp.TotNumTPIs()) As String

        Dim lcSize As XSize
        Dim lcPDFGraphics As XGraphics
        Dim lcTempHeight As Integer

        ' The three branches are identical; a Comp.Type other than Ind, Pair or Team leaves the
        ' list empty, and the names are later printed as blanks.
        lc = 1
        Select Case Comp.Type
            Case "Ind"
                For Each UnitID As String In Comp.AllUnitIDs()
                    lcTPIList(lc) = Comp.UnitName(UnitID)
                    lc += 1
                Next
            Case "Pair"
                For Each UnitID As String In Comp.AllUnitIDs()
                    lcTPIList(lc) = Comp.UnitName(UnitID)
                    lc += 1
                Next
            Case "Team"
                For Each UnitID As String In Comp.AllUnitIDs()
                    lcTPIList(lc) = Comp.UnitName(UnitID)
                    lc += 1
                Next
        End Select

        ' A throwaway page from a separate document exists only for measuring and is never saved;
        ' taking the tallest name in each font gives every unit block the same row heights.
        lcPDFGraphics = XGraphics.FromPdfPage(New PdfDocument().AddPage())
        For lc = 1 To Comp.TotNumTPIs()
            lcSize = lcPDFGraphics.MeasureString(lcTPIList(lc), lcXFontTitle1, XStringFormats.TopCenter)
            lcTempHeight = lcSize.Height
            If lcTitleHeight1 < lcTempHeight Then
                lcTitleHeight1 = lcTempHeight
            End If
            lcSize = lcPDFGraphics.MeasureString(lcTPIList(lc), lcXFontTitle2, XStringFormats.TopCenter)
            lcTempHeight = lcSize.Height
            If lcTitleHeight2 < lcTempHeight Then
                lcTitleHeight2 = lcTempHeight
            End If
        Next

        ' lcNewPage starts True and lcNewPageBottom starts at 0, so the first unit always opens
        ' page 1 before anything is drawn.
        lcNumPages = 0
        lc1 = spPaperMargin
        lc = 1
        For Each UnitID As String In Comp.AllUnitIDs()
            ' Projects where this unit's block would end: gap, name line and guardian rows. For a
            ' Pair with title heights 19 and 12 this is lcHeight1 + 30 + 19 + 4 + 2 * (12 + 3) =
            ' lcHeight1 + 83.
            lcHeight2 = lcHeight1 + lcTPISpacing + lcTitleHeight1 + lcTitleHeight1PlusSpacing
            Select Case Comp.Type
                Case "Ind"
                    lcHeight2 = lcHeight2 + lcTitleHeight2 + lcTitleHeight2PlusSpacing
                Case "Pair"
                    lcHeight2 = lcHeight2 + 2 * (lcTitleHeight2 + lcTitleHeight2PlusSpacing)
                Case "Team"
                    lcHeight2 = lcHeight2 + 5 * (lcTitleHeight2 + lcTitleHeight2PlusSpacing)
            End Select
            ' The whole block moves to a new page rather than being split; a block taller than a
            ' full page still starts at the top and runs past the bottom.
            If lcHeight2 > lcNewPageBottom Then lcNewPage = True
            If lcNewPage Then
                lcNewPage = False
                lcPage = lcDocument.AddPage()
                ' The width, top and bottom values read back after this call drive the start
                ' height here, the fit test above and the footer later.
                DefinePaper2(lcPage, "Portrait", lcNewPageWidth1, lcNewPageWidth2, lcNewPageTop, lcNewPageBottom)
                lcHeight1 = lcNewPageTop
                lcNumPages = lcNumPages + 1
                ' Grows the per-page graphics array so that index lcNumPages matches the page just
                ' added; index 0 is never used.
                ReDim Preserve lcTPIGraphics(lcNumPages)
                lcTPIGraphics(lcNumPages) = XGraphics.FromPdfPage(lcPage)
            End If
            lc1 = spPaperMargin
            lcHeight1 = lcHeight1 + lcTPISpacing
            lcHeight2 = lcHeight1

            ' The unit name is drawn at the left margin, one title height plus 4 points above the
            ' first guardian row.
            lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(lcTPIList(lc)), lcXFontTitle1, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
            lcHeight1 = lcHeight1 + lcTitleHeight1 + lcTitleHeight1PlusSpacing

            Select Case Comp.Type
                Case "Ind"
                    lc1 = spPaperMargin
                    ' Guardian columns sit at the margin, margin + 230 and margin + 410; long
                    ' names or phone numbers are not clipped, so they can run into the next
                    ' column.
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianName(UnitID, 1)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                    lc1 = lc1 + 230
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianPhone(UnitID, 1)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                    lc1 = lc1 + 180
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianEmail(UnitID, 1)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                    lcHeight1 = lcHeight1 + lcTitleHeight2 + lcTitleHeight2PlusSpacing
                Case "Pair"
                    ' Guardian slots 1 and 2 are always printed, even when Comp holds nothing for
                    ' the second one, so each block keeps the height that was projected.
                    For i = 1 To 2
                        lc1 = spPaperMargin
                        lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianName(UnitID, i)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                        lc1 = lc1 + 230
                        lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianPhone(UnitID, i)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                        lc1 = lc1 + 180
                        lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianEmail(UnitID, i)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                        lcHeight1 = lcHeight1 + lcTitleHeight2 + lcTitleHeight2PlusSpacing
                    Next i

                Case "Team"
                    ' Five guardian rows, matching the 5 * row height used in the fit test; the
                    ' row counts here and there must be changed together.
                    For i = 1 To 5
                        lc1 = spPaperMargin
                        lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianName(UnitID, i)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                        lc1 = lc1 + 230
                        lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianPhone(UnitID, i)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                        lc1 = lc1 + 180
                        lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.GuardianEmail(UnitID, i)), lcXFontTitle2, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
                        lcHeight1 = lcHeight1 + lcTitleHeight2 + lcTitleHeight2PlusSpacing
                    Next i
            End Select

            lc = lc + 1
        Next 'UnitId

        ' Each page gets its header and "page n of total" footer only now, when the final count is
        ' known.
        lcTotPages = lcNumPages
        For lcCurrentPage = 1 To lcTotPages
            WritePaperHeader5(lcTPIGraphics(lcCurrentPage), lcTableTitle, True, True)
            WritePaperFooter2(lcTPIGraphics(lcCurrentPage), lcCurrentPage, lcTotPages, lcNewPageWidth1, lcNewPageWidth2)
        Next
        ' The document is passed to SavePdfDocument with the table title; what happens to the file
        ' is left to that routine.
        SavePdfDocument(lcDocument, lcTableTitle, False)

        ' Returns focus to the selected TPI button so the form stays where the user left it.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

#End Region 'frm_TPI - btn_PrtParents

#Region "frm_TPI - btn_PrtAddInfo"

    ''' <summary>
    ''' Prints each unit's name followed by its additional-info text, wrapped in a box whose height
    ''' is measured before the page-fit test.
    ''' </summary>
    Private Sub btn_PrtAddInfo_Click(sender As Object, e As EventArgs) Handles btn_PrtAddInfo.Click

        Dim lc As Integer, lc1 As Integer
        Dim lcTableTitle As String = "Additional Info"
        Dim lcPageMarg As Integer = 16
        Dim lcLineSpacing As Integer = 10
        Dim lcTPIList(Comp.TotNumTPIs()) As String

        Dim lcTPISpacing As Integer = 30
        Dim lcTitleHeight1 As Integer = 0
        Dim lcTitleHeight1PlusSpacing As Integer = 3

        Dim lcNumPages As Integer
        Dim lcCurrentPage As Integer
        Dim lcTotPages As Integer
        Dim lcNewPage As Boolean = True

        Dim lcDocument As New PdfDocument

        Dim lcPage As PdfPage
        Dim lcTPIGraphics() As XGraphics

        Dim lcXFontTitle1 As New XFont(spPaperFontName, lcPageMarg, XFontStyle.BoldItalic)
        Dim lcXFontTitle2 As New XFont(spPaperFontName, lcLineSpacing, XFontStyle.BoldItalic)
        Dim lcRect As XRect
        Dim lcPen As New XPen(XColors.Transparent, 1)
        Dim lcTPIListDate(Comp.TotNumTPIs()) As String

        Dim lcSize As XSize
        Dim lcPDFGraphics As XGraphics
        Dim lcTempHeight As Integer
        Dim lcHeight1 As Integer, lcHeight2 As Integer
        Dim lcAddInfoHeight As Integer, lcAddInfoCRLF As String

        Dim lcNewPageWidth1 As Integer, lcNewPageWidth2 As Integer, lcNewPageTop As Integer, lcTextWidth As Integer

        ' Builds the same 1-based name list as the guardian print; the three Comp.Type branches do
        ' the same thing.
        lc = 1
        Select Case Comp.Type
            Case "Ind"
                For Each UnitID As String In Comp.AllUnitIDs()
                    lcTPIList(lc) = Comp.UnitName(UnitID)
                    lc += 1
                Next
            Case "Pair"
                For Each UnitID As String In Comp.AllUnitIDs()
                    lcTPIList(lc) = Comp.UnitName(UnitID)
                    lc += 1
                Next
            Case "Team"
                For Each UnitID As String In Comp.AllUnitIDs()
                    lcTPIList(lc) = Comp.UnitName(UnitID)
                    lc += 1
                Next
        End Select

        ' Only the name font is measured here; the info text height comes per unit from
        ' FindPDFTextBoxInfo below.
        lcPDFGraphics = XGraphics.FromPdfPage(New PdfDocument().AddPage())
        For lc = 1 To Comp.TotNumTPIs()
            lcSize = lcPDFGraphics.MeasureString(lcTPIList(lc), lcXFontTitle1, XStringFormats.TopCenter)
            lcTempHeight = lcSize.Height
            If lcTitleHeight1 < lcTempHeight Then
                lcTitleHeight1 = lcTempHeight
            End If
        Next

        lcNumPages = 0
        lc1 = spPaperMargin
        ' Scratch list handed to FindPDFTextBoxInfo on every call and never read in this method.
        Dim lcTempCRLFs As New ArrayList
        lc = 1
        For Each UnitID As String In Comp.AllUnitIDs()
            Select Case Comp.Type
                Case "Ind"
                    ' If Comp.Type matches none of the cases, lcAddInfoCRLF keeps the previous
                    ' unit's text (Nothing for the first unit).
                    lcAddInfoCRLF = RetrieveCRLFs(Comp.AddInfo(UnitID))
                Case "Pair"
                    lcAddInfoCRLF = RetrieveCRLFs(Comp.AddInfo(UnitID))
                Case "Team"
                    lcAddInfoCRLF = RetrieveCRLFs(Comp.AddInfo(UnitID))
            End Select
            ' Gives the wrapped height of the info text in the small font at a width of 500; that
            ' height is both the fit test and the drawn box height.
            FindPDFTextBoxInfo(lcAddInfoHeight, lcTempCRLFs, lcAddInfoCRLF, 500, lcXFontTitle2)

            ' Here lcHeight2 holds the page bottom set by DefinePaper2. It starts at 0, so the
            ' first unit always opens a page; after that, the gap, name line and info box must all
            ' fit below lcHeight1.
            If lcHeight1 + lcTPISpacing + lcTitleHeight1 + lcTitleHeight1PlusSpacing + lcAddInfoHeight > lcHeight2 Then lcNewPage = True
            If lcNewPage Then
                lcNewPage = False
                lcPage = lcDocument.AddPage()
                DefinePaper2(lcPage, "Portrait", lcNewPageWidth1, lcNewPageWidth2, lcNewPageTop, lcHeight2)
                lcHeight1 = lcNewPageTop
                lcNumPages = lcNumPages + 1
                ReDim Preserve lcTPIGraphics(lcNumPages)
                lcTPIGraphics(lcNumPages) = XGraphics.FromPdfPage(lcPage)
                ' Text width is the page width less both margins, recalculated on each new page.
                lcTextWidth = lcNewPageWidth1 - 2 * spPaperMargin
            End If
            lcHeight1 = lcHeight1 + lcTPISpacing
            lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(lcTPIList(lc)), lcXFontTitle1, XBrushes.Black, lc1, lcHeight1, XStringFormats.TopLeft)
            lcHeight1 = lcHeight1 + lcTitleHeight1 + lcTitleHeight1PlusSpacing
            ' The box starts under the name line and is exactly as tall as the measured text, so
            ' the next unit starts right below it.
            lcRect = New XRect(lc1, lcHeight1, lcTextWidth, lcAddInfoHeight)
            ' A transparent pen makes this rectangle invisible; it only marks where the text goes.
            lcTPIGraphics(lcNumPages).DrawRectangle(lcPen, lcRect)
            Dim layout As New XTextFormatter(lcTPIGraphics(lcNumPages))
            ' The placeholder is swapped in after measuring, so an empty entry gets the height
            ' measured for empty text, not for this placeholder.
            If lcAddInfoCRLF = "" Then
                lcAddInfoCRLF = "No info specified..."
            End If
            ' XTextFormatter wraps the text to the rectangle's width and breaks lines at the line
            ' breaks that RetrieveCRLFs put in.
            layout.DrawString(ValPrtTxt(lcAddInfoCRLF), lcXFontTitle2, XBrushes.Black, lcRect, XStringFormats.TopLeft)
            lcHeight1 = lcHeight1 + lcAddInfoHeight
            lc = lc + 1
        Next

        ' Headers and footers are added in a second pass once the page total is known, the same as
        ' in the guardian print.
        lcTotPages = lcNumPages
        For lcCurrentPage = 1 To lcTotPages
            WritePaperHeader5(lcTPIGraphics(lcCurrentPage), lcTableTitle, True, True)
            WritePaperFooter2(lcTPIGraphics(lcCurrentPage), lcCurrentPage, lcTotPages, lcNewPageWidth1, lcNewPageWidth2)
        Next
        SavePdfDocument(lcDocument, lcTableTitle, False)

        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

#End Region 'frm_TPI - btn_PrtAddInfo

#Region "frm_TPI - btn_PrintStartList"

    ''' <summary>
    ''' Prints a start list: a competition header block on each page, then two lines per rider for
    ''' every rider of every unit. The rider start numbers must be switched on first.
    ''' </summary>
    Private Sub btn_PrintStartList_Click(sender As Object, e As EventArgs) Handles btn_PrintStartList.Click

        Dim lcTableTitle As String = "Start List"

        Dim lcNumPages As Integer = 0
        Dim lcCurrentPage As Integer
        Dim lcTotPages As Integer
        Dim lcNewPage As Boolean
        Dim lcHeight1 As Integer, lcHeight2 As Integer

        ' X positions in points; the rider rows use their own columns, independent of the header
        ' columns.
        Dim lcHostColPos As Integer = spPaperMargin
        Dim lcBranchColPos As Integer = 150
        Dim lcTypeColPos As Integer = 270
        Dim lcEventColPos As Integer = 360
        Dim lcClassColPos As Integer = 480
        Dim lcRiderStartNumberColPos As Integer = spPaperMargin
        Dim lcRiderNameColPos As Integer = 60
        Dim lcPonyNameColPos As Integer = 250
        Dim lcRiderClubColPos As Integer = 80
        Dim lcRiderPonyColPos As Integer = 250

        Dim lcYOR1FontSize As Integer = 14
        Dim lcYOR2FontSize As Integer = 12
        Dim lcYORRiderFontSize As Integer = 12
        Dim lcYORPonyFontSize As Integer = 10

        Dim lcDocument As New PdfDocument

        Dim lcPage As PdfPage
        Dim lcTPIGraphics() As XGraphics

        Dim lcXFontYOR1 As New XFont(spPaperFontName, lcYOR1FontSize, XFontStyle.BoldItalic)
        Dim lcXFontYOR2 As New XFont(spPaperFontName, lcYOR2FontSize, XFontStyle.Italic)
        Dim lcXFontYORRider As New XFont(spPaperFontName, lcYORRiderFontSize, XFontStyle.BoldItalic)
        Dim lcXFontYORPony As New XFont(spPaperFontName, lcYORPonyFontSize, XFontStyle.Italic)

        Dim lcTempHeightYORHeader As Integer
        Dim lcTempHeightYOR2 As Integer
        Dim lcTempHeightYORRider As Integer, lcTempHeightYORPony As Integer
        Dim lcTempHeightYORSpacing As Integer = 4
        Dim lcTempHeightYOR As Integer
        Dim lcNewPageSize As Integer

        Dim lcNewPage1 As Integer, lcNewPage2 As Integer

        Dim lcMsgTitle As String, lcMsgPart1 As String, lcMsgPart2 As String, lcMsgPart3 As String

        ' Without start numbers configured, the handler shows an explanation and stops, and no
        ' document is created or saved.
        If Comp.UseRiderStartNumbers = False Then
            lcMsgTitle = "Rider Start Numbers not Found"
            lcMsgPart1 = "This Print requires that the Rider Start Numbers have been configured." & vbNewLine & vbNewLine
            lcMsgPart2 = "Please Enable and Configure the Rider Start Numbers using the CheckBox labled 'Use Rider Start Numbers'." & vbNewLine & vbNewLine
            lcMsgPart3 = "Then Reprint the Start List."
            gpMsgBox(lcMsgPart1 & lcMsgPart2 & lcMsgPart3, lcMsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If
        ' Rider entries are laid out in unit order, then rider order; NumRidersInUnit takes no
        ' unit, so every unit prints the same number of rider rows.
        lcNewPage = True
        For Each UnitID As String In Comp.AllUnitIDs()
            For RiderNum As Integer = 1 To Comp.NumRidersInUnit()
                If lcNewPage Then
                    lcNewPage = False
                    lcPage = lcDocument.AddPage()
                    ' Fills the two page widths used by the footer, the top (lcHeight1) and the
                    ' bottom (lcNewPageSize) used by the fit test below.
                    DefinePaper2(lcPage, "Portrait", lcNewPage1, lcNewPage2, lcHeight1, lcNewPageSize)
                    lcHeight2 = lcHeight1
                    lcNumPages = lcNumPages + 1
                    ReDim Preserve lcTPIGraphics(lcNumPages)
                    lcTPIGraphics(lcNumPages) = XGraphics.FromPdfPage(lcPage)

                    lcHeight2 = lcHeight2 + 10
                    ' Line heights are measured once, on the first page, with a fixed sample
                    ' string, and reused for every later page.
                    If lcNumPages = 1 Then
                        lcTempHeightYORHeader = lcTPIGraphics(1).MeasureString("QWERTY", lcXFontYOR1).Height
                        lcTempHeightYOR2 = lcTPIGraphics(1).MeasureString("QWERTY", lcXFontYOR2).Height
                        lcTempHeightYORRider = lcTPIGraphics(1).MeasureString("QWERTY", lcXFontYORRider).Height
                        lcTempHeightYORPony = lcTPIGraphics(1).MeasureString("QWERTY", lcXFontYORPony).Height
                        ' One rider entry is a rider line, a pony line and a 4-point gap; this
                        ' total drives the look-ahead test after each rider.
                        lcTempHeightYOR = lcTempHeightYORRider + lcTempHeightYORPony + lcTempHeightYORSpacing
                    End If
                    ' Each page repeats the header block: a row of labels, then a row of values
                    ' under the same columns.
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt("Host"), lcXFontYOR1, XBrushes.Black, lcHostColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt("Branch"), lcXFontYOR1, XBrushes.Black, lcBranchColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt("Type"), lcXFontYOR1, XBrushes.Black, lcTypeColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt("Event"), lcXFontYOR1, XBrushes.Black, lcEventColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt("Class"), lcXFontYOR1, XBrushes.Black, lcClassColPos, lcHeight2, XStringFormats.TopLeft)
                    lcHeight2 = lcHeight2 + lcTempHeightYORHeader

                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.HostName), lcXFontYOR2, XBrushes.Black, lcHostColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt("Mounted Games"), lcXFontYOR2, XBrushes.Black, lcBranchColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.DisplayTypeAsText(False)), lcXFontYOR2, XBrushes.Black, lcTypeColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.EventLevel), lcXFontYOR2, XBrushes.Black, lcEventColPos, lcHeight2, XStringFormats.TopLeft)
                    lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.ClassLevel), lcXFontYOR2, XBrushes.Black, lcClassColPos, lcHeight2, XStringFormats.TopLeft)
                    ' 15 extra points separate the header block from the first rider.
                    lcHeight2 = lcHeight2 + lcTempHeightYOR2 + 15
                End If
                ' TopCenter centres the start number and its closing bracket on the left margin
                ' itself, so about half the text sits inside the margin.
                lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.RiderStartNumber(UnitID, RiderNum) & ")"), lcXFontYORRider, XBrushes.Black, lcRiderStartNumberColPos, lcHeight2, XStringFormats.TopCenter)
                lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.RiderName(UnitID, RiderNum)), lcXFontYORRider, XBrushes.Black, lcRiderNameColPos, lcHeight2, XStringFormats.TopLeft)
                lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.PonyName(UnitID, RiderNum)), lcXFontYORRider, XBrushes.Black, lcPonyNameColPos, lcHeight2, XStringFormats.TopLeft)

                lcHeight2 = lcHeight2 + lcTempHeightYORRider
                lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(Comp.RiderClub(UnitID, RiderNum)), lcXFontYORPony, XBrushes.Black, lcRiderClubColPos, lcHeight2, XStringFormats.TopLeft)
                ' Pony details are joined into one string, "sex / licence / age / owner"; empty
                ' fields still leave their separators.
                Dim lcTempString As String = Comp.PonySex(UnitID, RiderNum) & " / " & Comp.PonyLicence(UnitID, RiderNum) & " / " & Comp.PonyAge(UnitID, RiderNum) & " / " & Comp.PonyOwner(UnitID, RiderNum)
                lcTPIGraphics(lcNumPages).DrawString(ValPrtTxt(lcTempString), lcXFontYORPony, XBrushes.Black, lcRiderPonyColPos, lcHeight2, XStringFormats.TopLeft)

                ' Moves down past the pony line and the gap, so lcHeight2 now marks where the next
                ' rider would start.
                lcHeight2 = lcHeight2 + lcTempHeightYORPony + lcTempHeightYORSpacing
                ' The check looks ahead: if the next entry would end below the page bottom, the
                ' page breaks before that rider is drawn. For example, with rider 14, pony 12 and
                ' gap 4 the entry is 30, so at lcHeight2 = 780 and bottom 800, 810 > 800 starts a
                ' new page.
                If lcHeight2 + lcTempHeightYOR > lcNewPageSize Then
                    lcNewPage = True
                End If
            Next
        Next

        ' If Comp has no units or no riders, no page is created and this loop does nothing, but
        ' the empty document is still passed to SavePdfDocument.
        lcTotPages = lcNumPages
        For lcCurrentPage = 1 To lcTotPages
            WritePaperHeader5(lcTPIGraphics(lcCurrentPage), lcTableTitle, True, True)
            WritePaperFooter2(lcTPIGraphics(lcCurrentPage), lcCurrentPage, lcTotPages, lcNewPage1, lcNewPage2)
        Next

        SavePdfDocument(lcDocument, lcTableTitle, False)

        ' Focus goes back to the button of the currently displayed TPI, as in the other two
        ' prints.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

#End Region 'frm_TPI - btn_PrintStartList

End Class
