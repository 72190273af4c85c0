' Builds a landscape PDF with one information page per heat, for all regular sessions, semifinals
' or finals, and also holds small number-formatting helpers and click handlers for printing
' session results. Session ranges, heat counts, competitor names, riding colours and the
' competition type all come from Comp; margin and font name come from form-level settings. Each
' page's XGraphics is kept in an array while the heats are drawn. Header and footer are written in
' a second pass, because the footer needs the total page count, which is known only after every
' heat has a page. The document is then saved.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Helper functions"

    ''' <summary>
    ''' Rounds to one decimal before truncating, so the integer part matches the rounded value:
    ''' 12.34 gives 12.3 and then "12", and -3.7 gives "-3".
    ''' </summary>
    Private Function IntegerPart(ByVal points As Double) As String
        Return CStr(Math.Truncate(Math.Round(points, 1)))
    End Function

    ''' <summary>
    ''' Returns the rounded fraction's digits with the leading zero stripped: 12.34 rounds to 12.3,
    ''' Fix gives 12, and the rounded absolute difference 0.3 becomes "0.3", which Mid from position
    ''' 2 turns into ".3". A whole number gives "0", which becomes an empty string. Negative values
    ''' also give a positive fraction, because of Abs. The separator comes from CStr and so follows
    ''' the current culture.
    ''' </summary>
    Private Function FractionPart(ByVal points As Double) As String
        Dim newNum As Double = Math.Round(points, 1)
        Dim intvar As Integer = CInt(Fix(newNum))
        Return Mid(CStr(Math.Round(Math.Abs(newNum - intvar), 1)), 2)
    End Function

#End Region

#Region "Print Results"

    ''' <summary>
    ''' Session labels pass their fixed session number, while the semifinal and final labels pass
    ''' numbers read from Comp.
    ''' </summary>
    Private Sub lbl_PrintSession1_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(1)
    End Sub

    Private Sub lbl_PrintSession2_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(2)
    End Sub

    Private Sub lbl_PrintSession3_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(3)
    End Sub

    Private Sub lbl_PrintSession4_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(4)
    End Sub

    Private Sub lbl_PrintSemiFinal_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(Comp.FirstSemiFinal)
    End Sub

    Private Sub lbl_PrintFinals1_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(Comp.FirstFinal)
    End Sub

    Private Sub lbl_PrintFinalsAll_Click(sender As Object, e As EventArgs)
        PreviewSessionResults(Comp.LastFinal)
    End Sub

    Private Sub PreviewSessionResults(ByVal sessionNumber As Integer)
        Select Case tpAutoTest
        End Select
    End Sub

#End Region

#Region "Print Add Info"

    ''' <summary>
    ''' Each button picks one range of sessions for the shared heat-info printout; the string must
    ''' match a Case in PrintAddInfoCommen.
    ''' </summary>
    Private Sub btn_PrintAddInfoSessions_Click(sender As Object, e As EventArgs) Handles btn_PrintAddInfoSessions.Click
        PrintAddInfoCommen("Sessions")
    End Sub

    Private Sub btn_PrintAddInfoSemiFinals_Click(sender As Object, e As EventArgs) Handles btn_PrintAddInfoSemiFinals.Click
        PrintAddInfoCommen("SemiFinals")
    End Sub

    Private Sub btn_PrintAddInfoFinals_Click(sender As Object, e As EventArgs) Handles btn_PrintAddInfoFinals.Click
        PrintAddInfoCommen("Finals")
    End Sub
    ''' <summary>
    ''' Draws one page per heat across the chosen session range, then adds headers, footers and page
    ''' numbers and saves the file named after the range.
    ''' </summary>
    Private Sub PrintAddInfoCommen(ByVal SessionType As String)

        Dim sess, sessFrom, sessUntil, hheat, hheatFrom, hheatUntil, hheatInc As Integer
        Dim rr, ptnr As Integer
        Dim PdfSessionName As String
        Dim paperPageA4Width As Integer
        Dim paperPageA4Height As Integer
        Dim dim1, dim2 As Integer
        Dim gfxPaperPage1() As PdfSharp.Drawing.XGraphics
        Dim myPdfPage1 As PdfSharp.Pdf.PdfPage
        Dim xPen1 As PdfSharp.Drawing.XPen
        Dim xPaperPageCount As Integer = 0
        Dim pageNum As Integer
        ' Horizontal insets, in points, for the first athlete and rider columns from the left
        ' margin.
        Dim spDistancePonyNBName As Integer = 20
        Dim spDistanceAthletsInOSS As Integer = 20
        Dim xPaperFont, xPaperBoldFont, xPaperRiderFont, xPaperPonyFont, xPaperInfoFont As PdfSharp.Drawing.XFont
        Dim textX1, textY1 As Integer
        Dim h1, h2, w1, w2, hSession0Mult, w0, h0, h5, h2b, numTitlelines, h8, hLine5Mult, hSession2Mult, hSession6Mult As Integer
        Dim paperPageCount As Integer
        Dim xPdfDocument1 As PdfSharp.Pdf.PdfDocument
        Dim text As String

        Select Case SessionType
            Case "Sessions"
                sessFrom = Comp.FirstSession
                sessUntil = Comp.LastSession
                PdfSessionName = "Heat Info Sessions"
            Case "SemiFinals"
                sessFrom = Comp.FirstSemiFinal
                sessUntil = Comp.LastSemiFinal
                PdfSessionName = "Heat Info SemiFinals"
            Case "Finals"
                sessFrom = Comp.FirstFinal
                sessUntil = Comp.LastFinal
                PdfSessionName = "Heat Info Finals"
            Case Else
                MsgBox("Wrong input to PrintAddInfoCommen" & SessionType)
        End Select

        xPdfDocument1 = New PdfSharp.Pdf.PdfDocument

        xPen1 = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Gray, 1.5)

        ' Pages are added in loop order, so the page sequence follows session order and then heat
        ' order within each session.
        For sess = sessFrom To sessUntil
            Select Case SessionType
                Case "Sessions"
                    hheatFrom = 1
                    hheatUntil = Comp.NumHeats(sess)
                    hheatInc = 1
                Case "SemiFinals"
                    hheatFrom = 1
                    hheatUntil = Comp.NumHeats(sess)
                    hheatInc = 1
                ' For finals the heats run backwards, so the highest-numbered heat comes on the
                ' first page.
                Case "Finals"
                    hheatFrom = Comp.NumHeats(sess)
                    hheatUntil = 1
                    hheatInc = -1
                Case Else
                    MsgBox("Wrong input to PrintAddInfoCommen" & SessionType)
            End Select

            For hheat = hheatFrom To hheatUntil Step hheatInc
                ' The page counter starts at 1, so slot 0 of the graphics array stays unused and
                ' each page's graphics sits at the index of its page number.
                xPaperPageCount = xPaperPageCount + 1
                myPdfPage1 = xPdfDocument1.AddPage
                ReDim Preserve gfxPaperPage1(xPaperPageCount)
                ' The graphics object stays open in the array so the header and footer pass after
                ' the loops can still draw on this page.
                gfxPaperPage1(xPaperPageCount) = PdfSharp.Drawing.XGraphics.FromPdfPage(myPdfPage1)

                ' Width, height, dim1 and dim2 are not assigned anywhere else in this method, so
                ' every coordinate below depends on the values this call leaves in them.
                DefinePaper2(myPdfPage1, "Landscape", paperPageA4Width, paperPageA4Height, dim1, dim2)

                'define headerfont after paper

                w1 = (paperPageA4Width - 2 * spPaperMargin - spDistanceAthletsInOSS) / 5
                ' Team rows split the usable width into five columns and pair rows into two. For
                ' example, with a width of 842 and a margin of 30, 842 - 60 - 20 = 762, so w1
                ' becomes 152 and w2 becomes 381, both rounded on assignment to Integer.
                w2 = (paperPageA4Width - 2 * spPaperMargin - spDistanceAthletsInOSS) / 2 'width 1/2 is names and ponies

                textX1 = spPaperMargin

                ' The number of lines in this heat picks the size tier, so that a full heat still
                ' fits on one page.
                numTitlelines = Comp.NumLines(sess, hheat)

                ' Up to 6 lines get the largest fonts and a title 10 points below dim1. Each Ind
                ' row then takes 3 + 14 + 5 + 14 + 6 = 42 points, so 6 rows take 252 points.
                If numTitlelines <= 6 Then
                    pageNum = dim1 + 10
                    h1 = 22
                    h2 = 18
                    h8 = 14
                    h5 = 14
                    h0 = 12
                    h2b = h2 * 0
                    w0 = 10
                    hSession0Mult = 3
                    hLine5Mult = 5
                    hSession2Mult = 3
                    hSession6Mult = 6
                ElseIf numTitlelines <= 8 Then
                    pageNum = dim1
                    h1 = 20
                    h2 = 16
                    h8 = 12
                    h5 = 12
                    h0 = 10
                    h2b = h2 * 0
                    w0 = 10
                    hSession0Mult = 0
                    hLine5Mult = 6
                    hSession2Mult = 0
                    hSession6Mult = 3
                ElseIf numTitlelines <= 10 Then
                    pageNum = dim1
                    h1 = 16
                    h2 = 12
                    h8 = 9
                    h5 = 9
                    h0 = 8
                    h2b = h2 * 0
                    w0 = 10
                    hSession0Mult = 0
                    hLine5Mult = 6
                    hSession2Mult = 2
                    hSession6Mult = 3
                Else
                    ' Beyond 10 lines a message is shown and printing stops.
                    MsgBox("Invalid number of lines!")
                    ' Leaving here skips the save, so pages already drawn for earlier heats are
                    ' not written out either.
                    Exit Sub
                End If


                ' Fonts are rebuilt for every page because their sizes depend on the size tier
                ' chosen for that heat.
                xPaperFont = New PdfSharp.Drawing.XFont(spPaperFontName, h1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                xPaperBoldFont = New PdfSharp.Drawing.XFont(spPaperFontName, h2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                xPaperRiderFont = New PdfSharp.Drawing.XFont(spPaperFontName, h8, PdfSharp.Drawing.XFontStyle.BoldItalic)
                xPaperPonyFont = New PdfSharp.Drawing.XFont(spPaperFontName, h5, PdfSharp.Drawing.XFontStyle.BoldItalic)
                xPaperInfoFont = New PdfSharp.Drawing.XFont(spPaperFontName, h0, PdfSharp.Drawing.XFontStyle.BoldItalic)

                textX1 = spPaperMargin
                textY1 = pageNum

                ' Regular sessions get the session description before the heat description;
                ' semifinals and finals show only the heat description.
                If Comp.isSession(sess) Then
                    text = Comp.SessionDesc(sess, False, False) & ", " & Comp.HeatDesc(sess, hheat, Comp.NumHeats(sess), True, False, True, False)
                ElseIf Comp.isSemiFinal(sess) Then
                    text = Comp.HeatDesc(sess, hheat, Comp.NumHeats(sess), True, False, True, False)
                ElseIf Comp.isFinal(sess) Then
                    text = Comp.HeatDesc(sess, hheat, Comp.NumHeats(sess), True, False, True, False)
                End If

                gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(text), xPaperFont, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, textY1, PdfSharp.Drawing.XStringFormats.TopLeft)

                ' The first row starts below the title by the title font height plus the gap w0.
                textY1 = textY1 + h1 + w0

                ' Each row starts with a gray rule, and the layout depends on the competition
                ' type. Any other type value leaves only the title on the page.
                Select Case Comp.Type
                    Case "Ind"
                        For rr = 1 To Comp.NumLines(sess, hheat)
                            gfxPaperPage1(xPaperPageCount).DrawLine(xPen1, textX1, textY1, paperPageA4Width - spPaperMargin, textY1)
                            ' h2b is zero in every tier, so the unit name starts exactly on the
                            ' row's rule.
                            gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssUnitName(sess, hheat, rr)), xPaperBoldFont, PdfSharp.Drawing.XBrushes.Black, textX1, textY1 - h2b, PdfSharp.Drawing.XStringFormats.TopLeft)
                            textY1 = textY1 + hSession0Mult

                            ' Riding colours go 400 points to the right, in blue, and 10 points
                            ' lower than in the pair and team layouts.
                            gfxPaperPage1(xPaperPageCount).DrawString("Riding Colours: " & Comp.OssRidingColor(sess, hheat, rr), xPaperRiderFont, PdfSharp.Drawing.XBrushes.Blue, textX1 + 400, textY1 + 10, PdfSharp.Drawing.XStringFormats.TopLeft)
                            textY1 = textY1 + h8 + hLine5Mult
                            gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssPonyName(sess, hheat, rr, 1)), xPaperInfoFont, PdfSharp.Drawing.XBrushes.Black, textX1 + 50, textY1, PdfSharp.Drawing.XStringFormats.TopLeft)
                            textY1 = textY1 + h5 + hSession6Mult

                        Next
                        ' Closes the last row with a rule, so every row is boxed above and below.
                        gfxPaperPage1(xPaperPageCount).DrawLine(xPen1, textX1, textY1, paperPageA4Width - spPaperMargin, textY1)
                    Case "Pair"
                        For rr = 1 To Comp.NumLines(sess, hheat)
                            gfxPaperPage1(xPaperPageCount).DrawLine(xPen1, textX1, textY1, paperPageA4Width - spPaperMargin, textY1)
                            gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssUnitName(sess, hheat, rr)), xPaperBoldFont, PdfSharp.Drawing.XBrushes.Black, textX1, textY1 - h2b, PdfSharp.Drawing.XStringFormats.TopLeft)
                            textY1 = textY1 + hSession0Mult

                            gfxPaperPage1(xPaperPageCount).DrawString("Riding Colours: " & Comp.OssRidingColor(sess, hheat, rr), xPaperRiderFont, PdfSharp.Drawing.XBrushes.Blue, textX1 + 400, textY1 + 3, PdfSharp.Drawing.XStringFormats.TopLeft)
                            textY1 = textY1 + h8 + hLine5Mult
                            ' The two partners sit side by side, each in a column w2 wide, with
                            ' the pony name 150 points right of the rider. Partner 2's pony, for
                            ' example, starts at margin + 20 + 150 + w2.
                            For ptnr = 1 To 2 Step 1
                                gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssRiderName(sess, hheat, rr, ptnr)), xPaperPonyFont, PdfSharp.Drawing.XBrushes.Black, textX1 + spDistancePonyNBName + (ptnr - 1) * w2, textY1, PdfSharp.Drawing.XStringFormats.TopLeft)
                                gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssPonyName(sess, hheat, rr, ptnr)), xPaperInfoFont, PdfSharp.Drawing.XBrushes.Black, textX1 + spDistancePonyNBName + 150 + (ptnr - 1) * w2, textY1, PdfSharp.Drawing.XStringFormats.TopLeft)
                            Next
                            textY1 = textY1 + h5 + hSession6Mult

                        Next
                        gfxPaperPage1(xPaperPageCount).DrawLine(xPen1, textX1, textY1, paperPageA4Width - spPaperMargin, textY1)
                    Case "Team"
                        For rr = 1 To Comp.NumLines(sess, hheat)
                            gfxPaperPage1(xPaperPageCount).DrawLine(xPen1, textX1, textY1, paperPageA4Width - spPaperMargin, textY1)
                            gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssUnitName(sess, hheat, rr)), xPaperBoldFont, PdfSharp.Drawing.XBrushes.Black, textX1, textY1 - h2b, PdfSharp.Drawing.XStringFormats.TopLeft)
                            textY1 = textY1 + hSession0Mult

                            gfxPaperPage1(xPaperPageCount).DrawString("Riding Colours: " & Comp.OssRidingColor(sess, hheat, rr), xPaperRiderFont, PdfSharp.Drawing.XBrushes.Blue, textX1 + 200, textY1 + 3, PdfSharp.Drawing.XStringFormats.TopLeft)
                            gfxPaperPage1(xPaperPageCount).DrawString("Trainer: " & Comp.OssTrainerName(sess, hheat, rr), xPaperPonyFont, PdfSharp.Drawing.XBrushes.Blue, textX1 + 500, textY1 + 3, PdfSharp.Drawing.XStringFormats.TopLeft)

                            textY1 = textY1 + h8 + hLine5Mult

                            ' Five riders fill the five w1-wide columns on one line, and their
                            ' ponies go in the same columns on the next line. In the largest tier
                            ' a team row takes 3 + 14 + 5 + 14 + 3 + 14 + 6 = 59 points.
                            For ptnr = 1 To 5
                                gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssRiderName(sess, hheat, rr, ptnr)), xPaperPonyFont, PdfSharp.Drawing.XBrushes.Black, textX1 + spDistanceAthletsInOSS + (ptnr - 1) * w1, textY1, PdfSharp.Drawing.XStringFormats.TopLeft)
                            Next
                            textY1 = textY1 + h5 + hSession2Mult
                            For ptnr = 1 To 5
                                gfxPaperPage1(xPaperPageCount).DrawString(ValPrtTxt(Comp.OssPonyName(sess, hheat, rr, ptnr)), xPaperInfoFont, PdfSharp.Drawing.XBrushes.Black, textX1 + spDistanceAthletsInOSS + (ptnr - 1) * w1, textY1, PdfSharp.Drawing.XStringFormats.TopLeft)
                            Next

                            textY1 = textY1 + h5 + hSession6Mult

                        Next
                        gfxPaperPage1(xPaperPageCount).DrawLine(xPen1, textX1, textY1, paperPageA4Width - spPaperMargin, textY1)
                End Select
                ' When lower finals are run, the B-final heat gets a large rotated warning drawn
                ' over its normal content.
                If Comp.isFinal(sess) And Comp.LowerFinals And hheat = Comp.B_FinalNum Then
                    Dim FontHeight As Integer = 72
                    Dim font As New PdfSharp.Drawing.XFont(spPaperFontName, FontHeight, PdfSharp.Drawing.XFontStyle.Bold)

                    Dim rot As Integer = -10
                    ' The warning is tilted by 10 degrees around the point (200, 400), which is
                    ' also where the text is anchored.
                    Dim center As New PdfSharp.Drawing.XPoint(200, 400)
                    'Discard the old XGraphics object.
                    gfxPaperPage1(xPaperPageCount).Dispose()
                    'Create a new XGraphics on the same PDF page. It still draws OK.
                    gfxPaperPage1(xPaperPageCount) = PdfSharp.Drawing.XGraphics.FromPdfPage(myPdfPage1)
                    ' Rotation is applied only to this fresh graphics object, so earlier drawing
                    ' on the page is not rotated.
                    gfxPaperPage1(xPaperPageCount).RotateAtTransform(rot, center)

                    gfxPaperPage1(xPaperPageCount).DrawString("DO NOT USE!", font, PdfSharp.Drawing.XBrushes.Black, center)
                    gfxPaperPage1(xPaperPageCount).Dispose()
                    ' Replacing the rotated graphics with a new one keeps the header and footer
                    ' drawn later upright.
                    gfxPaperPage1(xPaperPageCount) = PdfSharp.Drawing.XGraphics.FromPdfPage(myPdfPage1)

                End If
            Next hheat
        Next sess

        paperPageCount = xPaperPageCount
        ' The loop variable reuses the page counter; the total was saved first so every footer can
        ' show "page n of total".
        For xPaperPageCount = 1 To paperPageCount
            'Paper Page 1
            WritePaperHeader5(gfxPaperPage1(xPaperPageCount), PdfSessionName, True, True)
            WritePaperFooter2(gfxPaperPage1(xPaperPageCount), xPaperPageCount, paperPageCount, paperPageA4Width, paperPageA4Height)
        Next
        ' The PDF is saved under the range's name, such as "Heat Info Finals".
        SavePdfDocument(xPdfDocument1, PdfSessionName, False)
    End Sub


#End Region
End Class
