' Builds a PDF of the competition draw, with one column per session and heats stacked down each
' page, and uploads it with a plain-text version of the draw. btn_UploadDraw_Click first checks
' the draw with CorrectDraw and then calls PrintDrawOld or PrintDrawNew, which write and save the
' PDF. It then turns CreateWebCompInfo and CreateWebDrawV2 output into byte arrays and passes them
' to FtpUpload. The print routines read entry text from the form's text boxes through cKey, while
' CreateWebDrawV2 reads Comp.DrawName; both follow Comp's session, heat and line counts.
' CreateJSON writes the same draw as a JSON file, but only during auto-tests.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column x positions and a maximum text width are set once per page from Comp.NumSessions.
    ''' Each heat is drawn across all session columns at the same height, and the next heat is
    ''' placed below the tallest column of the previous one. Before every heat except the last, the
    ''' height of the next heat is estimated, and a new page is started when it would pass
    ''' PgMarginBot - 10. Headers and footers are added only after all heats are drawn, once the
    ''' page count is known.
    ''' </summary>
    Private Sub PrintDrawNew(ByVal UserMsg As Boolean)

        ' This draw can be printed for a maximum of 4 sessions per page.

        ' Declare Variables
        Dim Page As Pdf.PdfPage
        ' Starts at 0 and is raised before the first page is added, so pages and Gr slots are
        ' numbered from 1 and Gr(0) stays empty.
        Dim PageNum As Integer
        Dim Gr() As XGraphics
        Dim iSess As Integer, iHeat As Integer, iLine As Integer
        Dim YPos As Int32
        Dim SessTextLen As Integer
        Dim LastYPos As Int32
        Dim PgX As Integer, PgY As Integer, PgMarginTop As Integer, PgMarginBot As Integer
        Dim StartNewPage As Boolean = True
        Dim myPdfDoc As Pdf.PdfDocument = New Pdf.PdfDocument
        ' Graphics on a page of a separate document that is never saved, used only to measure text
        ' widths when entries are shortened.
        Dim ttgfx As XGraphics = XGraphics.FromPdfPage((New Pdf.PdfDocument).AddPage)
        Dim hdrHt As Integer = 20
        Dim ssnHt As Integer = 16
        Dim TextHt As Integer = 12
        Dim RHeatFont As XFont = New XFont(spPaperFontName, hdrHt, XFontStyle.BoldItalic)
        Dim SessFont As XFont = New XFont(spPaperFontName, ssnHt, XFontStyle.BoldItalic)
        Dim TextFont As XFont = New XFont(spPaperFontName, TextHt, XFontStyle.BoldItalic)
        ' Vertical gaps: drawHt lies between the top margin and the session titles, SpDrHd below
        ' the titles, SpHtDr between a heat title and its first entry, SpDrDr between entries, and
        ' HtDrHt between a heat's last entry and the next heat title.
        Dim drawHt As Integer = 30
        Dim SpDrHd As Integer = 10
        Dim SpHtDr As Integer = 5
        Dim SpDrDr As Integer = 2
        Dim HtDrHt As Integer = 15
        ' Indexed 1 to 4, one slot per session: ssIX holds each column's left x and ssDESC its
        ' title.
        Dim ssIX(4) As Int32
        Dim ssDESC(4) As String
        Dim pdfPen As New XPen(XColor.FromArgb(0, 0, 0))
        Dim txt As String
        Dim txtbool As Boolean
        Dim NumNationsHeat As Integer = 0
        ' Serves as both the page heading and the saved file name; it stays Nothing if Comp.Type
        ' is not Team, Pair or Ind.
        Dim tsDrawCatg As String

        ' Get Heading for output page.
        Select Case Comp.Type
            Case Is = "Team"
                tsDrawCatg = "Draw of Teams"
            Case Is = "Pair"
                tsDrawCatg = "Draw of Pairs"
            Case Is = "Ind"
                tsDrawCatg = "Draw of Riders"
        End Select

        ' Get Number of Lines required for each Heat.
        Dim LCount(Comp.NumHeats(1)) As Integer
        ' LCount(h) is the largest line count of heat h over all sessions, so every column of a
        ' heat gets the same vertical space. For example, 4 lines in session 1 and 6 in session 2
        ' give LCount(h) = 6. Session 1's heat count is used for every session.
        For iSess = Comp.FirstSession To Comp.LastSession
            For iHeat = 1 To Comp.NumHeats(1)
                If LCount(iHeat) < Comp.NumLines(iSess, iHeat) Then LCount(iHeat) = Comp.NumLines(iSess, iHeat)
            Next
        Next iSess

        ' Loop through each Heat - printing new page if required.
        For iHeat = 1 To Comp.NumHeats(1)

            ' Either print page header or get new page.
            If StartNewPage Then

                ' Write paper header to new page.
                StartNewPage = False
                ' ReDim Preserve grows Gr while keeping the graphics of earlier pages, because the
                ' header and footer pass at the end draws on all of them.
                PageNum = PageNum + 1
                Page = myPdfDoc.AddPage
                ReDim Preserve Gr(PageNum)
                Gr(PageNum) = XGraphics.FromPdfPage(Page)

                ' With 4 sessions the page is landscape and the width inside the margins is split
                ' into quarters. For example, PgX 800 and spPaperMargin 40 give quarters of 180
                ' and columns at 40, 220, 400 and 580. One session is centred less 50; two sit at
                ' a third and two thirds of PgX, less 50.
                Select Case Comp.NumSessions

                    Case 1
                        Call DefinePaper2(Page, "Portrait", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = (PgX / 2) - 50
                        ssDESC(1) = ""
                    Case 2
                        Call DefinePaper2(Page, "Portrait", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = (PgX / 3) - 50
                        ssIX(2) = (2 * (PgX / 3)) - 50
                        ssDESC(1) = "Session 1"
                        ssDESC(2) = "Session 2"
                    Case 3
                        Call DefinePaper2(Page, "Portrait", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = spPaperMargin
                        ssIX(2) = spPaperMargin + ((PgX - (2 * spPaperMargin)) / 3)
                        ssIX(3) = spPaperMargin + (2 * ((PgX - (2 * spPaperMargin)) / 3))
                        ssDESC(1) = "Session 1"
                        ssDESC(2) = "Session 2"
                        ssDESC(3) = "Session 3"
                    Case 4
                        Call DefinePaper2(Page, "Landscape", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = spPaperMargin
                        ssIX(2) = spPaperMargin + (1 * ((PgX - (2 * spPaperMargin)) / 4))
                        ssIX(3) = spPaperMargin + (2 * ((PgX - (2 * spPaperMargin)) / 4))
                        ssIX(4) = spPaperMargin + (3 * ((PgX - (2 * spPaperMargin)) / 4))
                        ssDESC(1) = "Session 1"
                        ssDESC(2) = "Session 2"
                        ssDESC(3) = "Session 3"
                        ssDESC(4) = "Session 4"
                End Select

                ' With one session, text may run from the column to the right margin. Otherwise it
                ' may span the gap between columns 1 and 2, for example 180 in the four-column
                ' case, or 200 for two sessions at PgX 600 (columns at 150 and 350).
                Select Case Comp.NumSessions
                    Case 1
                        SessTextLen = PgX - spPaperMargin - ssIX(1)
                    Case 2, 3, 4
                        SessTextLen = ssIX(2) - ssIX(1)
                    Case Else
                        MsgBox("Internal Errror")
                End Select

                ' Session titles sit drawHt below the top margin; LastYPos then marks where the
                ' first heat on this page starts.
                YPos = PgMarginTop + drawHt
                For iSess = Comp.FirstSession To Comp.LastSession
                    Gr(PageNum).DrawString(ValPrtTxt(ssDESC(iSess)), RHeatFont, XBrushes.Blue, ssIX(iSess), YPos, XStringFormats.TopLeft)
                Next iSess
                YPos = YPos + hdrHt + SpDrHd

                LastYPos = YPos
            ElseIf Not StartNewPage Then
                ' On a continuing page, LastYPos moves past the previous heat. It adds HtDrHt, the
                ' measured height of a heat title, SpHtDr, and a measured entry height plus SpDrDr
                ' for each of LCount(iHeat - 1) lines. iHeat - 1 is at least 1 here, because the
                ' first heat always opens a page.
                Dim dTEMP As Double = LastYPos
                dTEMP = dTEMP + HtDrHt
                dTEMP = dTEMP + Gr(PageNum).MeasureString("Heat", SessFont, XStringFormats.TopLeft).Height
                dTEMP = dTEMP + SpHtDr
                For iLine = 1 To LCount(iHeat - 1)
                    dTEMP = dTEMP + Gr(PageNum).MeasureString("Aaaa Bbbb Cccc", TextFont, XStringFormats.TopLeft).Height
                    dTEMP = dTEMP + SpDrDr
                Next
                LastYPos = dTEMP
            End If

            ' Write current Heading.
            Gr(PageNum).Dispose()
            ' The current page's graphics is disposed and created again from the same page before
            ' this heat is drawn.
            Gr(PageNum) = XGraphics.FromPdfPage(Page)
            ' Every column of the heat starts at LastYPos, so heat titles line up across the
            ' sessions.
            For iSess = Comp.FirstSession To Comp.LastSession
                YPos = LastYPos
                Gr(PageNum).DrawString("Heat " & iHeat, SessFont, XBrushes.Blue, ssIX(iSess), YPos, XStringFormats.TopLeft)
                YPos = YPos + ssnHt + SpHtDr

                ' Entry in each Heat.
                For iLine = 1 To Comp.NumLines(iSess, iHeat)

                    ' The entry text comes from the form's text box picked by cKey, not from Comp.
                    txt = tbox2_DrawName(cKey(iSess, iHeat, iLine)).Text

                    ' Reduce Entry Draw Text so all text will fit in allocated space.
                    txtbool = False
                    ' The text loses one trailing character at a time, measured with ttgfx, until
                    ' its width fits within SessTextLen.
                    If Comp.DrawMode = "NormalDraw" Or
                            Comp.DrawMode = "Seeding" Then
                        Do Until ttgfx.MeasureString(ValPrtTxt(txt), TextFont, XStringFormats.Default).Width <= SessTextLen
                            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1)
                            txtbool = True
                        Loop
                    ElseIf Comp.DrawMode = "IMGADraw" Then
                        ' The draw number goes in brackets in front of the name before the text is
                        ' shortened, so trimming removes characters from the end of the name
                        ' first.
                        txt = "(" & tbox2_DrawNumber(cKey(iSess, iHeat, iLine)).Text & ")  " & txt
                        Do Until ttgfx.MeasureString(ValPrtTxt(txt), TextFont, XStringFormats.Default).Width <= SessTextLen
                            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1)
                            txtbool = True
                        Loop
                    Else
                        MsgBox("Invalid DrawMode")
                    End If
                    ' If anything was trimmed, one more character is replaced by "..". For
                    ' example, "Abcdefgh" that first fits as "Abcdef" prints as "Abcde..".
                    If txtbool Then txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1) & ".."

                    ' Display Line Text at next line.
                    Gr(PageNum).DrawString(ValPrtTxt(txt), TextFont, XBrushes.Black, ssIX(iSess) + NumNationsHeat, YPos, XStringFormats.TopLeft)

                    ' The SpDrDr gap is added only between entries; the last entry advances by
                    ' TextHt alone.
                    If iLine < Comp.NumLines(iSess, iHeat) Then
                        YPos = YPos + TextHt + SpDrDr
                    Else
                        YPos = YPos + TextHt
                    End If
                Next iLine
            Next iSess

            ' Decide whether Heat Header will fit on same page
            If iHeat <> Comp.NumHeats(1) Then
                ' The bottom of this heat is worked out from fixed heights. For example, LastYPos
                ' 100 and LCount 4 give 100 + 16 + 5 + (4 × 14 − 2) = 175. Math.Max stops a heat
                ' with no lines from subtracting a gap. The gap, title height and SpHtDr of the
                ' next heat are then added.
                Dim dTEMP As Double = LastYPos + ssnHt + SpHtDr + Math.Max(LCount(iHeat) * (TextHt + SpDrDr) - SpDrDr, 0)
                dTEMP = dTEMP + HtDrHt
                dTEMP = dTEMP + Gr(PageNum).MeasureString("Heat", SessFont, XStringFormats.TopLeft).Height
                dTEMP = dTEMP + SpHtDr

                ' Each line of the next heat except its last adds a measured entry height and
                ' SpDrDr, and the last adds TextHt. The count starts at spFirstLine.
                For iLine = spFirstLine To LCount(iHeat + 1)

                    ' Entry in each Heat.
                    If iLine < LCount(iHeat + 1) Then
                        dTEMP = dTEMP + Gr(PageNum).MeasureString("Aaaa Bbbb Cccc", TextFont, XStringFormats.TopLeft).Height
                        dTEMP = dTEMP + SpDrDr
                    Else
                        dTEMP = dTEMP + TextHt
                    End If

                Next iLine
                ' If the next heat would end beyond 10 above PgMarginBot, it opens a new page. The
                ' check is skipped after the final heat, so no trailing empty page is added.
                If dTEMP > PgMarginBot - 10 Then
                    StartNewPage = True
                Else
                    YPos = YPos + TextHt + HtDrHt
                End If
            End If

        Next iHeat

        ' Write Headers and save document to file.
        Dim TotalPageNum As Integer = PageNum
        ' The header and footer are drawn last on each page's kept graphics, because the footer
        ' needs TotalPageNum.
        For PageNum = 1 To TotalPageNum
            Call WritePaperHeader5(Gr(PageNum), tsDrawCatg, True, True)
            Call WritePaperFooter2(Gr(PageNum), PageNum, TotalPageNum, PgX, PgY)
        Next PageNum
        ' Saved under the heading text; btn_UploadDraw_Click uses the same text plus ".pdf" as
        ' DrawTitle.
        Call SavePdfDocument(myPdfDoc, tsDrawCatg, False)

    End Sub

    ''' <summary>
    ''' Uses the same page layout and paging as PrintDrawNew, but prints only sessions up to
    ''' LastSess and draws entries at each column's exact x. Column positions and SessTextLen still
    ''' follow Comp.NumSessions, so in Seeding mode the columns after session 1 stay empty.
    ''' </summary>
    Private Sub PrintDrawOld(ByVal UserMsg As Boolean)

        ' Declare Variables
        Dim Page As Pdf.PdfPage
        Dim PageNum As Integer
        Dim Gr() As XGraphics
        Dim iSess As Integer, iHeat As Integer, iLine As Integer
        Dim YPos As Int32
        Dim SessTextLen As Integer
        Dim LastYPos As Int32
        Dim PgX As Integer, PgY As Integer, PgMarginTop As Integer, PgMarginBot As Integer
        Dim StartNewPage As Boolean = True
        Dim myPdfDoc As Pdf.PdfDocument = New Pdf.PdfDocument
        Dim ttgfx As XGraphics = XGraphics.FromPdfPage((New Pdf.PdfDocument).AddPage)
        Dim hdrHt As Integer = 20
        Dim ssnHt As Integer = 16
        Dim TextHt As Integer = 12
        Dim RHeatFont As XFont = New XFont(spPaperFontName, hdrHt, XFontStyle.BoldItalic)
        Dim SessFont As XFont = New XFont(spPaperFontName, ssnHt, XFontStyle.BoldItalic)
        Dim TextFont As XFont = New XFont(spPaperFontName, TextHt, XFontStyle.BoldItalic)
        Dim drawHt As Integer = 30, SpDrHd As Integer = 10, SpHtDr As Integer = 5, SpDrDr As Integer = 2, HtDrHt As Integer = 15
        Dim ssIX(4) As Int32
        Dim ssDESC(4) As String
        Dim txt As String
        Dim txtbool As Boolean
        Dim tsDrawCatg As String
        ' In Seeding the competition's draw holds session 1 only; the screen's other sessions may
        ' still show an earlier draw.
        Dim LastSess As Integer = If(Comp.DrawMode = "Seeding", 1, Comp.LastSession)

        ' Get Heading for output page.
        Select Case Comp.Type
            Case Is = "Team"
                tsDrawCatg = "Draw of Teams"
            Case Is = "Pair"
                tsDrawCatg = "Draw of Pairs"
            Case Is = "Ind"
                tsDrawCatg = "Draw of Riders"
        End Select

        ' Get Number of Lines required for each Heat.
        Dim LCount(Comp.NumHeats(1)) As Integer
        ' Only printed sessions count here, so in Seeding mode heat heights follow session 1
        ' alone.
        For iSess = Comp.FirstSession To LastSess
            For iHeat = 1 To Comp.NumHeats(1)
                If LCount(iHeat) < Comp.NumLines(iSess, iHeat) Then LCount(iHeat) = Comp.NumLines(iSess, iHeat)
            Next
        Next iSess

        ' Loop through each Heat - printing new page if required.
        For iHeat = 1 To Comp.NumHeats(1)

            ' Either print page header or get new page.
            If StartNewPage Then

                ' Write paper header to new page.
                StartNewPage = False
                PageNum = PageNum + 1
                Page = myPdfDoc.AddPage
                ReDim Preserve Gr(PageNum)
                Gr(PageNum) = XGraphics.FromPdfPage(Page)

                Select Case Comp.NumSessions

                    Case 1
                        Call DefinePaper2(Page, "Portrait", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = (PgX / 2) - 50
                        ssDESC(1) = ""
                    Case 2
                        Call DefinePaper2(Page, "Portrait", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = (PgX / 3) - 50
                        ssIX(2) = (2 * (PgX / 3)) - 50
                        ssDESC(1) = "Session 1"
                        ssDESC(2) = "Session 2"
                    Case 3
                        Call DefinePaper2(Page, "Portrait", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = spPaperMargin
                        ssIX(2) = spPaperMargin + ((PgX - (2 * spPaperMargin)) / 3)
                        ssIX(3) = spPaperMargin + (2 * ((PgX - (2 * spPaperMargin)) / 3))
                        ssDESC(1) = "Session 1"
                        ssDESC(2) = "Session 2"
                        ssDESC(3) = "Session 3"
                    Case 4
                        Call DefinePaper2(Page, "Landscape", PgX, PgY, PgMarginTop, PgMarginBot)
                        ssIX(1) = spPaperMargin
                        ssIX(2) = spPaperMargin + (1 * ((PgX - (2 * spPaperMargin)) / 4))
                        ssIX(3) = spPaperMargin + (2 * ((PgX - (2 * spPaperMargin)) / 4))
                        ssIX(4) = spPaperMargin + (3 * ((PgX - (2 * spPaperMargin)) / 4))
                        ssDESC(1) = "Session 1"
                        ssDESC(2) = "Session 2"
                        ssDESC(3) = "Session 3"
                        ssDESC(4) = "Session 4"
                End Select

                Select Case Comp.NumSessions
                    Case 1
                        SessTextLen = PgX - spPaperMargin - ssIX(1)
                    Case 2, 3, 4
                        SessTextLen = ssIX(2) - ssIX(1)
                    Case Else
                        MsgBox("Internal Errror")
                End Select

                YPos = PgMarginTop + drawHt
                For iSess = Comp.FirstSession To LastSess
                    Gr(PageNum).DrawString(ValPrtTxt(ssDESC(iSess)), RHeatFont, XBrushes.Blue, ssIX(iSess), YPos, XStringFormats.TopLeft)
                Next iSess
                YPos = YPos + hdrHt + SpDrHd

                LastYPos = YPos
            Else
                ' Moves LastYPos past the previous heat, as in PrintDrawNew.
                Dim dTEMP As Double = LastYPos
                dTEMP = dTEMP + HtDrHt
                dTEMP = dTEMP + Gr(PageNum).MeasureString("Heat", SessFont, XStringFormats.TopLeft).Height
                dTEMP = dTEMP + SpHtDr
                For iLine = 1 To LCount(iHeat - 1)
                    dTEMP = dTEMP + Gr(PageNum).MeasureString("Aaaa Bbbb Cccc", TextFont, XStringFormats.TopLeft).Height
                    dTEMP = dTEMP + SpDrDr
                Next
                LastYPos = dTEMP
            End If

            ' Write current Heading.
            Gr(PageNum).Dispose()
            Gr(PageNum) = XGraphics.FromPdfPage(Page)
            For iSess = Comp.FirstSession To LastSess
                YPos = LastYPos
                Gr(PageNum).DrawString("Heat " & iHeat, SessFont, XBrushes.Blue, ssIX(iSess), YPos, XStringFormats.TopLeft)
                YPos = YPos + ssnHt + SpHtDr

                ' Entry in each Heat.
                For iLine = 1 To Comp.NumLines(iSess, iHeat)

                    ' Entry text comes from the form's text boxes, so a Seeding print shows only
                    ' session 1's entries even if other sessions' boxes hold text.
                    txt = tbox2_DrawName(cKey(iSess, iHeat, iLine)).Text

                    ' Reduce Entry Draw Text so all text will fit in allocated space.
                    txtbool = False
                    If Comp.DrawMode = "NormalDraw" Or
                            Comp.DrawMode = "Seeding" Then
                        Do Until ttgfx.MeasureString(ValPrtTxt(txt), TextFont, XStringFormats.Default).Width <= SessTextLen
                            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1)
                            txtbool = True
                        Loop
                    ElseIf Comp.DrawMode = "IMGADraw" Then
                        txt = "(" & tbox2_DrawNumber(cKey(iSess, iHeat, iLine)).Text & ")  " & txt
                        Do Until ttgfx.MeasureString(ValPrtTxt(txt), TextFont, XStringFormats.Default).Width <= SessTextLen
                            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1)
                            txtbool = True
                        Loop
                    Else
                        MsgBox("Invalid DrawMode")
                    End If
                    If txtbool Then txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1) & ".."

                    ' Display Line Text at next line.
                    Gr(PageNum).DrawString(ValPrtTxt(txt), TextFont, XBrushes.Black, ssIX(iSess), YPos, XStringFormats.TopLeft)

                    If iLine < Comp.NumLines(iSess, iHeat) Then
                        YPos = YPos + TextHt + SpDrDr
                    Else
                        YPos = YPos + TextHt
                    End If
                Next iLine
            Next iSess

            ' Decide whether Heat Header will fit on same page
            If iHeat <> Comp.NumHeats(1) Then
                ' This estimate of whether the next heat fits matches the one in PrintDrawNew, but
                ' it uses LCount over the printed sessions only.
                Dim dTEMP As Double = LastYPos + ssnHt + SpHtDr + Math.Max(LCount(iHeat) * (TextHt + SpDrDr) - SpDrDr, 0)
                dTEMP = dTEMP + HtDrHt
                dTEMP = dTEMP + Gr(PageNum).MeasureString("Heat", SessFont, XStringFormats.TopLeft).Height
                dTEMP = dTEMP + SpHtDr
                For iLine = spFirstLine To LCount(iHeat + 1)

                    ' Entry in each Heat.
                    If iLine < LCount(iHeat + 1) Then
                        dTEMP = dTEMP + Gr(PageNum).MeasureString("Aaaa Bbbb Cccc", TextFont, XStringFormats.TopLeft).Height
                        dTEMP = dTEMP + SpDrDr
                    Else
                        dTEMP = dTEMP + TextHt
                    End If

                Next iLine
                If dTEMP > PgMarginBot - 10 Then
                    StartNewPage = True
                Else
                    YPos = YPos + TextHt + HtDrHt
                End If
            End If

        Next iHeat

        ' Write Headers and save document to file.
        Dim TotalPageNum As Integer = PageNum
        For PageNum = 1 To TotalPageNum
            Call WritePaperHeader5(Gr(PageNum), tsDrawCatg, True, True)
            Call WritePaperFooter2(Gr(PageNum), PageNum, TotalPageNum, PgX, PgY)
        Next PageNum
        Call SavePdfDocument(myPdfDoc, tsDrawCatg, False)

    End Sub

    Private Function GetNationalFlag(X As Int32) As String

    End Function

    Private Sub PrintNationalFlag(pageNumber As Integer, x As Integer, y As Integer, width As Integer, height As Integer)

    End Sub

    ''' <summary>
    ''' Uploads the draw. The PDF is written and saved before any upload data is built.
    ''' </summary>
    Private Sub btn_UploadDraw_Click(sender As Object, e As EventArgs) Handles btn_UploadDraw.Click

        ' Nothing is printed or uploaded unless CorrectDraw("Upload") returns True.
        If CorrectDraw("Upload") Then
            ' Print Draw and wait for write to file to complete
            If tpAutoTest Then
                ' Use this memory efficent subroutine if we have a lot of sessions.
                If InStr("106", tpAutoTestNumber) > 0 Then
                    ' InStr searches for its second argument inside its first, so this branch runs
                    ' when tpAutoTestNumber appears within the text "106", for example "106".
                    ' Every other case, including normal use, prints with PrintDrawOld.
                    Call PrintDrawNew(False)
                Else
                    Call PrintDrawOld(False)
                End If
            Else
                Call PrintDrawOld(False)
            End If

            Dim CompInfo As Byte()
            Dim DrawInfo As Byte()
            Dim DrawTitle As String
            ' Both payloads are built as text and then turned into bytes by String2ByteArray:
            ' competition details from CreateWebCompInfo(1) and the draw from CreateWebDrawV2.
            CompInfo = String2ByteArray(CreateWebCompInfo(1))
            DrawInfo = String2ByteArray(CreateWebDrawV2)
            ' The title uses the same heading text the print routine passed to SavePdfDocument,
            ' plus ".pdf".
            Select Case Comp.Type
                Case Is = "Team"
                    DrawTitle = "Draw of Teams.pdf"
                Case Is = "Pair"
                    DrawTitle = "Draw of Pairs.pdf"
                Case Is = "Ind"
                    DrawTitle = "Draw of Riders.pdf"
            End Select
            Dim DrawName As String = "TheDraw"

            ' Passes the country, the competition ID, both byte arrays, the PDF title and DrawName
            ' in a single call.
            Call FtpUpload(True, 1, GlobVar.Country, Comp.ID, CompInfo, DrawInfo, DrawTitle, DrawName)
            ' Puts focus back on the form's data panel after the upload.
            pnl_FormData.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Builds the plain-text draw for upload as one value per line, in a fixed order that a reader
    ''' must follow. Example: 2 sessions, each with 2 heats of 3 lines, in NormalDraw mode give 27
    ''' lines. These are the version, the dummy line, a blank line, 2, 2, then 2, 2 (heat counts),
    ''' 3, 3, 3, 3 (line counts), "Session 1", "Session 2", TotNumTPIs twice, and then 12 names.
    ''' </summary>
    Private Function CreateWebDrawV2() As String

        ' Declare variables
        Dim s As String
        Dim iSess As Integer
        Dim iHeat As Integer
        Dim iLine As Integer
        Dim num As Integer

        ' Stage 1: Write version line.
        s = ""
        s = sp_thisGP_VersionReleaseFix & vbCrLf

        ' Stage 2: Write dummy data.
        s = s & "Part 1 (Dummy Line )" & vbCrLf
        s = s & vbCrLf

        ' Store Session data.

        ' Stage 3: Write Basic Data
        If Comp.DrawMode = "Seeding" Then
            ' num is the number of sessions whose entries are written: only session 1 in Seeding
            ' mode. The counts written below still cover every session.
            num = 1
        Else
            num = Comp.NumSessions
        End If
        s = s & num & vbCrLf
        s = s & Comp.NumSessions & vbCrLf

        ' Heat counts per session come first, then line counts for each heat in session-major
        ' order.
        For iSess = 1 To Comp.NumSessions
            s = s & Comp.NumHeats(iSess) & vbCrLf
        Next iSess

        For iSess = 1 To Comp.NumSessions
            For iHeat = 1 To Comp.NumHeats(iSess)
                s = s & Comp.NumLines(iSess, iHeat) & vbCrLf
            Next iHeat
        Next iSess

        For iSess = 1 To Comp.NumSessions
            s = s & "Session " & iSess & vbCrLf
        Next iSess

        ' TotNumTPIs is repeated once per session.
        For iSess = 1 To Comp.NumSessions
            s = s & Comp.TotNumTPIs & vbCrLf
        Next iSess

        ' Stage 4: Write Draw Data.
        Dim IMGAno As String = Nothing
        ' Names come from Comp.DrawName, not the text boxes. In IMGADraw mode each name is
        ' prefixed with "(number) ", using one space rather than the two used on the PDF.
        For iSess = 1 To num
            For iHeat = 1 To Comp.NumHeats(iSess)
                For iLine = 1 To Comp.NumLines(iSess, iHeat)
                    IMGAno = Nothing
                    If Comp.DrawMode = "IMGADraw" Then IMGAno = "(" & Comp.DrawNumber(iSess, iHeat, iLine) & ") "
                    s = s & IMGAno & Comp.DrawName(iSess, iHeat, iLine) & vbCrLf
                Next iLine
            Next iHeat
        Next iSess

        ' Return String Value
        Return s

    End Function

    ''' <summary>
    ''' Builds an earlier text layout: the version, session count, session 1's heat count,
    ''' TotNumTPIs, session 1's line counts, and then the text box names for every session. Every
    ''' session is walked with session 1's heat count, and only session 1's line counts are written.
    ''' s starts as Nothing, which VB's &amp; operator treats as an empty string.
    ''' </summary>
    Private Function CreateWebDraw_OLD_v1() As String

        ' Declare variables
        Dim s As String
        Dim iSess As Integer
        Dim iHeat As Integer
        Dim iLine As Integer


        ' Stage 1: Write Basic Data
        s = s & sp_thisGP_VersionReleaseFix & vbCrLf
        s = s & Comp.NumSessions & vbCrLf
        s = s & Comp.NumHeats(1) & vbCrLf
        s = s & Comp.TotNumTPIs & vbCrLf
        For iHeat = 1 To Comp.NumHeats(1)
            s = s & Comp.NumLines(1, iHeat) & vbCrLf
        Next iHeat

        ' Stage 2: Write Draw Data.
        For iSess = 1 To Comp.NumSessions
            For iHeat = 1 To Comp.NumHeats(1)
                For iLine = 1 To Comp.NumLines(iSess, iHeat)
                    s = s & tbox2_DrawName(cKey(iSess, iHeat, iLine)).Text & vbCrLf
                Next iLine
            Next iHeat
        Next iSess

        ' Return String Value
        Return s

    End Function

    Private Sub CreateJSON()

        If tpAutoTest Then

            Dim iSess As Integer
            Dim iHeat As Integer
            Dim iLine As Integer
            ' The double-quote and comma characters used to wrap keys and values and to separate
            ' entries.
            Const tq = Chr(&H22)
            Const cm = Chr(&H2C)
            Dim IsLastLine As Boolean
            Dim LineTxt As String
            Dim SessionKey As String
            Dim HeatKey As String
            Using sw As New StreamWriter("D:\Testing\Temp\JSON2\draw2.json")

                ' Add "start" tag.
                sw.WriteLine("{")

                ' Decode Session description for the key.
                For iSess = 1 To Comp.NumSessions
                    SessionKey = Comp.SessionDesc(iSess, False, False)
                    sw.WriteLine(tq & "S" & iSess & tq & " : " & tq & SessionKey & tq & cm)

                    ' Decode Heat description for the key.
                    For iHeat = 1 To Comp.NumHeats(iSess)
                        ' Session and heat entries always end with a comma, because entry lines
                        ' follow them.
                        HeatKey = Comp.HeatDesc(iSess, iHeat, Comp.NumHeats(iSess), True, False, True, False)
                        sw.WriteLine(tq & "H" & iSess & iHeat & tq & " : " & tq & HeatKey & tq & cm)

                        ' Loop through each line and provide the key and the data.
                        For iLine = 1 To Comp.NumLines(iSess, iHeat)

                            ' Check to see if data is the last line - in which case no comma follows.
                            If iSess = Comp.NumSessions And iHeat = Comp.NumHeats(iSess) And iLine = Comp.NumLines(iSess, iHeat) Then
                                IsLastLine = True
                            Else
                                IsLastLine = False
                            End If

                            ' Write data to file.
                            LineTxt = tq & "T" & iSess & iHeat & iLine & tq & " : " & tq & Comp.DrawName(iSess, iHeat, iLine) & tq
                            ' Only the last line of the last heat of the last session gets no
                            ' trailing comma, which keeps it as the object's final member.
                            If Not IsLastLine Then LineTxt = LineTxt & cm
                            sw.WriteLine(LineTxt)
                        Next iLine
                    Next iHeat
                Next iSess

                ' Add end tag.
                sw.WriteLine("}")

            End Using

        End If

    End Sub

    Private Function AllDrawFieldsNonEmpty() As Boolean

        Dim AllOK As Boolean = True


        Return AllOK

    End Function

    Public Sub BringForewardChangesFromTPI()
        MsgBox("Do not use")
    End Sub

End Class
