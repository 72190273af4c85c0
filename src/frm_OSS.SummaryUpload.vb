' Turns the competition scoring held in Comp into PDF output and uploaded summary text for the
' frm_OSS form. The PrintPoints and PrintSums helpers each draw one score value into a grid cell
' on a PdfSharp page, picking the value, font size and colour from a field-type string.
' ShortCodeColor picks a legible text colour, and CalculateSuportingHeat builds a "From ..." heat
' caption. The individual end-results button walks the ranked units of the last session and their
' riders, adding pages as the vertical cursor nears the bottom, and stamps headers and
' page-of-total footers only after the last page exists. The upload button sends a positional
' line-per-value summary from CreateWebSummaryResultsV2 to FtpUpload, and UploadLiveStream1 starts
' a background worker once its settings checks pass.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one race value centred in the cell whose top-left corner is (X, Y) and whose size is
    ''' xLength by yHeight; for X=100 and xLength=50 the text centre is at 125. "Race Result" reads
    ''' OssRRE in red and "Race Sum" reads OssRRS in blue, both at 12 pt bold italic. Any other
    ''' FieldType raises a message box.
    ''' </summary>
    Private Sub PrintPoints1(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal FieldType As String, ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, ByVal L As Integer,
                       ByVal X As Integer, ByVal Y As Integer, ByVal xLength As Integer, ByVal yHeight As Integer)
        Dim tmpX As Integer = CInt(X + xLength / 2)
        Dim tmpY As Integer = CInt(Y + yHeight / 2)
        Dim tmpPoints As Double
        Dim tmpFontSize As Integer
        Dim tmpFont As PdfSharp.Drawing.XFont
        Dim tmpBrush As PdfSharp.Drawing.XSolidBrush
        Select Case FieldType
            Case "Race Result"
                tmpPoints = Text2Double(Comp.OssRRE(S, H, R, L, False)) 'Original points (shift)
                tmpFontSize = 12
                tmpBrush = PdfSharp.Drawing.XBrushes.Red
            Case "Race Sum"
                tmpPoints = Text2Double(Comp.OssRRS(S, H, R, L, False)) 'Original points (shift)
                tmpFontSize = 12
                tmpBrush = PdfSharp.Drawing.XBrushes.Blue
            Case Else
                MsgBox("Invalid input value for PrintPoints: " & FieldType)
        End Select
        tmpFont = New PdfSharp.Drawing.XFont(spPaperFontName, tmpFontSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        gfx.DrawString(ValPrtTxt(tmpPoints), tmpFont, tmpBrush, tmpX, tmpY, PdfSharp.Drawing.XStringFormats.Center)
    End Sub

    ''' <summary>
    ''' Same drawing as PrintPoints1, but the two field types sit side by side in one cell instead
    ''' of both at its centre. The result goes at 30% of the width and the sum at 70%, both halfway
    ''' down, so with X=100 and xLength=50 their centres are 115 and 135.
    ''' </summary>
    Private Sub PrintPoints2(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal FieldType As String, ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, ByVal L As Integer,
                        ByVal X As Integer, ByVal Y As Integer, ByVal xLength As Integer, ByVal yHeight As Integer)
        Dim tmpX, tmpY As Integer
        Dim tmpPoints As Double
        Dim tmpFontSize As Integer
        Dim tmpFont As PdfSharp.Drawing.XFont
        Dim tmpBrush As PdfSharp.Drawing.XSolidBrush
        Select Case FieldType
            Case "Race Result"
                ' The Double products are converted implicitly into the Integer coordinates, so
                ' fractional positions round to whole points.
                tmpX = X + 0.3 * xLength
                tmpY = Y + 0.5 * yHeight
                tmpPoints = Text2Double(Comp.OssRRE(S, H, R, L, False)) 'Original points (shift)
                tmpFontSize = 12
                tmpBrush = PdfSharp.Drawing.XBrushes.Red
            Case "Race Sum"
                tmpX = X + 0.7 * xLength
                tmpY = Y + 0.5 * yHeight
                tmpPoints = Text2Double(Comp.OssRRS(S, H, R, L, False)) 'Original points (shift)
                tmpFontSize = 12
                tmpBrush = PdfSharp.Drawing.XBrushes.Blue
            Case Else
                MsgBox("Invalid input value for PrintPoints: " & FieldType)
        End Select
        tmpFont = New PdfSharp.Drawing.XFont(spPaperFontName, tmpFontSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        gfx.DrawString(ValPrtTxt(tmpPoints), tmpFont, tmpBrush, tmpX, tmpY, PdfSharp.Drawing.XStringFormats.Center)
    End Sub

    ''' <summary>
    ''' Draws one unit-level summary value at 16 pt, centred in the cell as in PrintPoints1. Unlike
    ''' the race fields, these getters take no race index R. Penalty points print in red; totals,
    ''' carry forward, grand totals and position print in blue.
    ''' </summary>
    Private Sub PrintSums(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal FieldType As String, ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, ByVal L As Integer,
                       ByVal X As Integer, ByVal Y As Integer, ByVal xLength As Integer, ByVal yHeight As Integer)
        Dim tmpX As Integer = CInt(X + xLength / 2)
        Dim tmpY As Integer = CInt(Y + yHeight / 2)
        Dim tmpValue As Double = 0
        Dim tmpFontSize As Integer
        Dim tmpFont As PdfSharp.Drawing.XFont
        Dim tmpBrush As PdfSharp.Drawing.XSolidBrush
        Select Case FieldType
            Case "Penalty Points"
                tmpValue = Text2Double(Comp.OssPP(S, H, L, False))
                tmpFontSize = 16
                tmpBrush = PdfSharp.Drawing.XBrushes.Red
            Case "Totals"
                tmpValue = Text2Double(Comp.OssTotal(S, H, L, False))
                tmpFontSize = 16
                tmpBrush = PdfSharp.Drawing.XBrushes.Blue
            Case "Carried Forward"
                tmpValue = Text2Double(Comp.OssCF(S, H, L, False))
                tmpFontSize = 16
                tmpBrush = PdfSharp.Drawing.XBrushes.Blue
            Case "Grand Totals"
                tmpValue = Text2Double(Comp.OssGT(S, H, L, False))
                tmpFontSize = 16
                tmpBrush = PdfSharp.Drawing.XBrushes.Blue
            Case "Position"
                tmpValue = Text2Double(Comp.OssPos(S, H, L, False))
                tmpFontSize = 16
                tmpBrush = PdfSharp.Drawing.XBrushes.Blue
            Case Else
                MsgBox("Invalid input value for PrintPoints: " & FieldType)
        End Select
        tmpFont = New PdfSharp.Drawing.XFont(spPaperFontName, tmpFontSize, PdfSharp.Drawing.XFontStyle.BoldItalic)
        gfx.DrawString(ValPrtTxt(tmpValue), tmpFont, tmpBrush, tmpX, tmpY, PdfSharp.Drawing.XStringFormats.Center)
    End Sub

    ''' <summary>
    ''' Chooses black or white text so a label stays readable on a tmpColor background. Colours are
    ''' compared through ToArgb because Color equality also compares names. Without it, a colour
    ''' built from the same ARGB value as a named colour would not match.
    ''' </summary>
    Private Function ShortCodeColor(ByVal tmpColor As System.Drawing.Color) As PdfSharp.Drawing.XBrush
        Dim tmpBrush As PdfSharp.Drawing.XBrush
        Select Case tmpColor.ToArgb
            Case System.Drawing.Color.Red.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.White
            Case System.Drawing.Color.Green.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.White
            Case System.Drawing.Color.Yellow.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.Black
            Case System.Drawing.Color.Blue.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.White
            Case System.Drawing.Color.White.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.Black
            Case System.Drawing.Color.Purple.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.White
            Case System.Drawing.Color.Red.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.White
            Case System.Drawing.Color.Orange.ToArgb
                tmpBrush = PdfSharp.Drawing.XBrushes.Black
            ' Unlisted colours fall back on HSL lightness, which runs from 0 to 1. Mid grey
            ' (128,128,128) gives 128/255, about 0.50, so it gets black text; navy (0,0,128) gives
            ' about 0.25, so it gets white.
            Case Else
                If tmpColor.GetBrightness > 0.4 Then
                    tmpBrush = PdfSharp.Drawing.XBrushes.Black
                Else
                    tmpBrush = PdfSharp.Drawing.XBrushes.White
                End If
        End Select
        Return tmpBrush
    End Function

    ''' <summary>
    ''' Builds the caption naming the heat whose points this heat draws on; jumpsH is, as text, the
    ''' number of heats to step forward. An empty string gives the custom-setup caption, and "0"
    ''' gives a "this Heat/Semi-Final/Final" caption when thisS is one of those kinds.
    ''' </summary>
    Private Function CalculateSuportingHeat(ByVal thisS As Integer, ByVal thisH As Integer, ByVal jumpsH As String, ByVal NumHeats As Integer) As String
        Dim tmpString As String
        Dim tmpH As Integer

        tmpH = thisH
        If jumpsH = "0" Then
            If isSession(thisS) Then
                tmpString = "From this Heat"
                Return tmpString
            ElseIf isSemiFinal(thisS) Then
                tmpString = "From this Semi-Final"
                Return tmpString
            ElseIf isFinal(thisS) Then
                tmpString = "From this Final"
                Return tmpString
            End If
        End If
        If jumpsH = "" Then
            tmpString = "Custom setup, see detailed list"
            Return tmpString
        Else
            ' Steps tmpH forward once per jump and wraps from NumHeats back to 1. For example,
            ' thisH=3, jumpsH="2", NumHeats=4 goes 3 to 4, then 4 to 1, so the caption names heat
            ' 1. A "0" that matched none of the kinds above runs the loop zero times and names
            ' thisH itself.
            For iH = thisH To (thisH + CInt(jumpsH) - 1) Step 1
                If tmpH < NumHeats Then
                    tmpH += 1
                Else
                    tmpH = 1
                End If
            Next iH
            tmpString = "From " & HeatDesc(thisS, tmpH, NumHeats, True, False, False, False)
            Return tmpString
        End If
    End Function

    ''' <summary>
    ''' Prints every rider of every ranked unit of the last session (Comp.TotNumSessions) to a
    ''' portrait PDF, one two-line entry per rider. Despite its name, PageX0 is the vertical cursor.
    ''' Paper holds one XGraphics per page, starting at index 1.
    ''' </summary>
    Private Sub btn_PrintIndividualEndResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintIndividualEndResults.Click
        Dim OutputFileName As String = "Individual End Results"
        Dim NumPages As Integer = 0
        Dim PageLength, PageWidth, PageY0, PageYmax, PageX0 As Integer
        Dim PostX As Integer = spPaperMargin
        Dim PonyX As Integer = 150
        Dim RiderX As Integer = 270
        Dim EventX As Integer = 360
        Dim ClassX As Integer = 480
        Dim TPNX As Integer = spPaperMargin
        Dim RaceX As Integer = 60
        Dim RacePX As Integer = 350
        Dim RaceTP As Integer = 500
        Dim SecondLineX As Integer = RaceX + 10
        Dim NumbersX As Integer = 200
        Dim RiderTextFS As Integer = 14
        Dim PonyTextFS As Integer = 12
        Dim RaceTextFS As Integer = 12
        Dim NumbersTextFS As Integer = 10
        Dim Doc As New PdfSharp.Pdf.PdfDocument
        Dim Paper() As PdfSharp.Drawing.XGraphics
        Dim RiderTextFont As New PdfSharp.Drawing.XFont(spPaperFontName, RiderTextFS, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim PonyTextFont As New PdfSharp.Drawing.XFont(spPaperFontName, PonyTextFS, PdfSharp.Drawing.XFontStyle.Italic)
        Dim RaceTextFont As New PdfSharp.Drawing.XFont(spPaperFontName, RaceTextFS, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim NumbersTextFont As New PdfSharp.Drawing.XFont(spPaperFontName, NumbersTextFS, PdfSharp.Drawing.XFontStyle.Italic)
        Dim RiderNameH, PonyNameH, RaceH, NumbersH As Integer
        Dim LineHeight5 As Integer = 4
        Dim ResultLineHeight As Integer
        Dim NewPage As Boolean = True
        Dim PPN As String = Nothing 'preserved pony number
        Dim PLI As Integer = 0 'preserved line counter
        Dim ResultNumber As Integer = 1 'the rank
        Dim R9 As String 'the heat letter
        Dim ThisS As Integer = 1
        Dim ThisH As Integer = 1

        ' Units are visited in the preserved result order of the last session. PPN is the unit ID
        ' used for all the rider and pony lookups below.
        For ThisTPI = 1 To NumTPI(Comp.TotNumSessions) Step 1
            PPN = SesPreResUnitID(Comp.TotNumSessions, ThisTPI)
            ' Every rider of one unit prints the same rank, taken from ResultNumber when the unit
            ' starts. ResultNumber itself rises once per unit.
            PLI = ResultNumber
            R9 = FinalLetter2(True, ThisH)
            For ThisPony = 1 To NumRidersInUnit() Step 1
                'Check for new page
                If NewPage Then
                    NewPage = False
                    Dim tmpPage As PdfSharp.Pdf.PdfPage = Doc.AddPage
                    DefinePaper2(tmpPage, "Portrait", PageLength, PageWidth, PageY0, PageYmax)
                    PageX0 = PageY0
                    NumPages += 1
                    ' ReDim Preserve grows the array by one slot per page and keeps the graphics
                    ' of earlier pages; slot 0 is never used.
                    ReDim Preserve Paper(NumPages)
                    Paper(NumPages) = PdfSharp.Drawing.XGraphics.FromPdfPage(tmpPage)
                    PageX0 = PageX0 + 10
                    ' Text heights are measured once, from a sample string on the first page, and
                    ' reused on every page because the fonts never change. ResultLineHeight is the
                    ' full height of one rider entry and drives the fit check further down.
                    If NumPages = 1 Then
                        RiderNameH = CInt(Paper(1).MeasureString("QWERTY", RiderTextFont).Height)
                        PonyNameH = CInt(Paper(1).MeasureString("QWERTY", PonyTextFont).Height)
                        RaceH = CInt(Paper(1).MeasureString("QWERTY", RaceTextFont).Height)
                        NumbersH = CInt(Paper(1).MeasureString("QWERTY", NumbersTextFont).Height)
                        ResultLineHeight = RaceH + NumbersH + LineHeight5
                    End If

                    ' Each page starts with a five-column heading row, then a row of competition
                    ' values, then a 15-point gap before the first entry.
                    Paper(NumPages).DrawString(ValPrtTxt("Host"), RiderTextFont, PdfSharp.Drawing.XBrushes.Black, PostX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt("Branch"), RiderTextFont, PdfSharp.Drawing.XBrushes.Black, PonyX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt("Type"), RiderTextFont, PdfSharp.Drawing.XBrushes.Black, RiderX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt("Event"), RiderTextFont, PdfSharp.Drawing.XBrushes.Black, EventX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt("Class"), RiderTextFont, PdfSharp.Drawing.XBrushes.Black, ClassX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    PageX0 = PageX0 + RiderNameH
                    Paper(NumPages).DrawString(ValPrtTxt(HostName), PonyTextFont, PdfSharp.Drawing.XBrushes.Black, PostX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt("Mounted Games"), PonyTextFont, PdfSharp.Drawing.XBrushes.Black, PonyX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt(DisplayTypeAsText(False)), PonyTextFont, PdfSharp.Drawing.XBrushes.Black, RiderX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt(EventLevel), PonyTextFont, PdfSharp.Drawing.XBrushes.Black, EventX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    Paper(NumPages).DrawString(ValPrtTxt(ClassLevel), PonyTextFont, PdfSharp.Drawing.XBrushes.Black, ClassX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                    PageX0 = PageX0 + PonyNameH + 15
                End If
                ' All riders of a unit print the same rank, centred on the left margin.
                Paper(NumPages).DrawString(ValPrtTxt(PLI & ")"), RaceTextFont, PdfSharp.Drawing.XBrushes.Black, TPNX, PageX0, PdfSharp.Drawing.XStringFormats.TopCenter)
                Dim tmpRiderName As String = Comp.RiderName(PPN, ThisPony)
                ' Start number and licence are appended only when present, so a rider "A" with
                ' start number "7" and no licence prints as "A (7)".
                If Not String.IsNullOrEmpty(Comp.RiderStartNumber(PPN, ThisPony)) Then tmpRiderName = tmpRiderName & " (" & Comp.RiderStartNumber(PPN, ThisPony) & ")"
                If Not String.IsNullOrEmpty(Comp.RiderLicence(PPN, ThisPony)) Then tmpRiderName = tmpRiderName & " / " & Comp.RiderLicence(PPN, ThisPony)
                Paper(NumPages).DrawString(ValPrtTxt(tmpRiderName), RaceTextFont, PdfSharp.Drawing.XBrushes.Black, RaceX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)

                Paper(NumPages).DrawString(ValPrtTxt(Comp.PonyName(PPN, ThisPony)), RaceTextFont, PdfSharp.Drawing.XBrushes.Black, RacePX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                Paper(NumPages).DrawString(ValPrtTxt(R9 & ", " & SesPreResPoints(Comp.TotNumSessions, ThisTPI) & " points"), RaceTextFont, PdfSharp.Drawing.XBrushes.Black, RaceTP, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)

                ' The second line uses the smaller font and carries the club and a slash-joined
                ' string of pony details.
                PageX0 = PageX0 + RaceH
                Paper(NumPages).DrawString(ValPrtTxt(Comp.RiderClub(PPN, ThisPony)), NumbersTextFont, PdfSharp.Drawing.XBrushes.Black, SecondLineX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)
                Dim tmpPonyStringa As String = Comp.PonySex(PPN, ThisPony) & " / " & Comp.PonyLicence(PPN, ThisPony) & " / " & Comp.PonyAge(PPN, ThisPony) & " / " & Comp.PonyOwner(PPN, ThisPony)
                Paper(NumPages).DrawString(ValPrtTxt(tmpPonyStringa), NumbersTextFont, PdfSharp.Drawing.XBrushes.Black, NumbersX, PageX0, PdfSharp.Drawing.XStringFormats.TopLeft)

                PageX0 = PageX0 + NumbersH + LineHeight5
                ' Flags a new page when one more entry would cross PageYmax, so no entry is split
                ' across pages.
                If PageX0 + ResultLineHeight > PageYmax Then
                    NewPage = True
                End If

            Next ThisPony
            ' ThisS counts units within heat ThisH of the last session; once it passes that heat's
            ' NumLines, it restarts at 1 in the next heat. With 4 lines in heat 1, units 1 to 4
            ' carry heat 1's letter and unit 5 starts heat 2, so units are taken to be listed heat
            ' by heat.
            ResultNumber += 1
            ThisS += 1
            If ThisS > Comp.NumLines(Comp.TotNumSessions, ThisH) Then
                ThisS = 1
                ThisH += 1
                R9 = FinalLetter2(True, ThisH)
            End If


        Next ThisTPI

        ' Headers and footers are written only after every page exists, because each footer shows
        ' its page number against the final NumPages.
        For np As Integer = 1 To NumPages
            WritePaperHeader5(Paper(np), OutputFileName, True, True)
            WritePaperFooter2(Paper(np), np, NumPages, PageLength, PageWidth)
        Next np

        SavePdfDocument(Doc, OutputFileName, False)
    End Sub

    ''' <summary>
    ''' Prints all session results first. It then encodes the competition info and the summary text
    ''' as byte arrays and uploads them, with the summary PDF name, to the "SumRes" folder for
    ''' GlobVar.Country and this ID.
    ''' </summary>
    Private Sub btn_Upload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Upload.Click
        Dim OssNumSFs As Integer = NumSemiFinals
        PrintSessionResultsUserInput(True, "All")
        Dim CountryStringUnicode() As Byte = String2ByteArray(CreateWebCompInfo(1))
        Dim SumResStringUnicode() As Byte = String2ByteArray(CreateWebSummaryResultsV2)
        Dim SumResoutputFilename As String = "Summary Results.pdf"
        Dim folder As String = "SumRes"
        FtpUpload(True, 1, GlobVar.Country, ID, CountryStringUnicode, SumResStringUnicode, SumResoutputFilename, folder)
    End Sub

    ''' <summary>
    ''' Serialises the summary as plain text: one value per line, CRLF-separated, with no keys, so a
    ''' reader can parse it only by position and the section order must not change. Counts come
    ''' first so the reader knows how many lines each later section holds.
    ''' </summary>
    Private Function CreateWebSummaryResultsV2() As String
        Dim tmpString As String = ""
        tmpString = sp_thisGP_VersionReleaseFix & vbCrLf
        tmpString = tmpString & vbCrLf
        tmpString = tmpString & NumSessions & vbCrLf
        tmpString = tmpString & NumSemiFinals & vbCrLf
        tmpString = tmpString & NumFinals & vbCrLf
        ' Only the first final's heat count is written; writing 0 keeps the line present when
        ' there are no finals.
        If NumFinals > 0 Then       ' Number of heats in the first final
            tmpString = tmpString & Comp.NumHeats(FirstFinal()) & vbCrLf
        Else
            tmpString = tmpString & 0 & vbCrLf
        End If

        For sn = 1 To (NumSessions + NumSemiFinals) Step 1    ' Lists the number of riders in each single session
            tmpString = tmpString & NumTPI(sn) & vbCrLf
        Next sn

        ' With 2 sessions, no semi-finals and one final of 3 heats, the text so far is: the
        ' version, a blank line, 2, 0, 1, 3 and two unit counts. This loop then adds three line
        ' counts.
        If NumFinals > 0 Then           ' Lists the number of riders in each heat of the final
            For hn = 1 To Comp.NumHeats(FirstFinal()) Step 1
                tmpString = tmpString & Comp.NumLines(FirstFinal(), hn) & vbCrLf
            Next hn
        End If

        ' Carry-forward flags also cover finals, unlike the unit counts above. Booleans
        ' concatenate as True or False.
        For sn = 1 To NumSessions + NumSemiFinals + NumFinals Step 1  ' Lists if there is a carry foward in each session or semi-final
            tmpString = tmpString & hasCF(sn) & vbCrLf
        Next sn

        For sn = 1 To NumSessions + NumSemiFinals Step 1
            tmpString = tmpString & SessionDesc(sn, False, True) & vbCrLf
        Next sn

        For sn = NumSessions + NumSemiFinals + 1 To NumSessions + NumSemiFinals + NumFinals Step 1
            Dim tmpNumHeats As Integer = Comp.NumHeats(sn)
            For hn = 1 To tmpNumHeats Step 1
                tmpString = tmpString & HeatDesc(sn, hn, Comp.NumHeats(sn), True, False, True, False) & vbCrLf
            Next hn
        Next sn

        ' One unit label is written for each of the three known types. Any other Comp.Type writes
        ' none, which shifts every following line by one.
        If Comp.Type = "Ind" Then
            tmpString = tmpString & "Riders" & vbCrLf
        End If
        If Comp.Type = "Pair" Then
            tmpString = tmpString & "Pairs" & vbCrLf
        End If
        If Comp.Type = "Team" Then
            tmpString = tmpString & "Teams" & vbCrLf
        End If
        tmpString = tmpString & "Points" & vbCrLf
        tmpString = tmpString & "P" & vbCrLf
        tmpString = tmpString & "CF" & vbCrLf
        tmpString = tmpString & "GT" & vbCrLf

        ' The closed flags follow the layout of the earlier sections: one per session or
        ' semi-final, then one per final heat. A final heat counts as closed when its status is
        ' Closed or ClosedSorted.
        For sn = 1 To (NumSessions + NumSemiFinals) Step 1
            tmpString = tmpString & SessionClosed(sn) & vbCrLf
        Next

        For sn = NumSessions + NumSemiFinals + 1 To NumSessions + NumSemiFinals + NumFinals Step 1
            Dim tmpNumHeats As Integer = Comp.NumHeats(sn)
            For hn = 1 To tmpNumHeats Step 1
                If (Comp.OssHS(sn, hn) = HeatStatus.Closed) Or (Comp.OssHS(sn, hn) = HeatStatus.ClosedSorted) Then
                    tmpString = tmpString & "True" & vbCrLf
                Else
                    tmpString = tmpString & "False" & vbCrLf
                End If
            Next hn
        Next sn

        ' Result rows are written only for closed sessions, in preserved result order. Each unit
        ' gets its name and total, plus carry forward and grand total when the session has a carry
        ' forward, so it takes 2 or 4 lines. A reader needs the closed and carry-forward flags
        ' above to know which applies.
        For sn = 1 To NumSessions + NumSemiFinals Step 1
            If SessionClosed(sn) Then
                Dim ntpi As Integer = NumTPI(sn)
                For i = 1 To ntpi Step 1
                    tmpString = tmpString & Comp.UnitName(SesPreResUnitID(sn, i)) & vbCrLf
                    tmpString = tmpString & Comp.OssTotal(SesPreResUnitID(sn, i), sn) & vbCrLf
                    If hasCF(sn) Then
                        'need to also record carry forward points to use
                        tmpString = tmpString & Comp.OssCF(SesPreResUnitID(sn, i), sn) & vbCrLf
                        tmpString = tmpString & Comp.OssGT(SesPreResUnitID(sn, i), sn) & vbCrLf
                    End If
                Next i
            End If
        Next sn

        ' Final heats use the same row layout, but go by line within the heat, with the line count
        ' taken from Comp.NumLines.
        For sn = NumSessions + NumSemiFinals + 1 To NumSessions + NumSemiFinals + NumFinals Step 1
            Dim tmpNumHeats As Integer = Comp.NumHeats(sn)
            For hn = 1 To tmpNumHeats Step 1
                If (Comp.OssHS(sn, hn) = HeatStatus.Closed) Or (Comp.OssHS(sn, hn) = HeatStatus.ClosedSorted) Then
                    Dim ntpi As Integer = Comp.NumLines(sn, hn)
                    For i = 1 To ntpi Step 1
                        tmpString = tmpString & Comp.OssUnitName(sn, hn, i) & vbCrLf
                        tmpString = tmpString & Comp.OssTotal(sn, hn, i, False) & vbCrLf
                        If hasCF(sn) Then
                            'need to also record carry forward points to use
                            tmpString = tmpString & Comp.OssCF(sn, hn, i, False) & vbCrLf
                            tmpString = tmpString & Comp.OssGT(sn, hn, i, False) & vbCrLf
                        End If

                    Next i
                End If
            Next hn
        Next sn

        Return tmpString
    End Function

    Private Function CreateWebSummaryResults_OLD_v1() As String
        'NOT USED
        Dim tmpString As String = Nothing
        Return tmpString
    End Function

    ''' <summary>
    ''' Starts the live-stream upload in the background only when totals-only mode is off, assisted
    ''' live streaming is on and a country is set. A missing country is reported to the user
    ''' instead.
    ''' </summary>
    Private Sub UploadLiveStream1()
        'if assisted entry is not checked then exit this Sub
        'This whole sub works better with Assisted Entry
        If TotalsOnly Then
            Exit Sub
        End If
        If Not AssistLiveStream Then
            Exit Sub
        End If
        If GlobVar.Country = "" Then
            MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.")
            Exit Sub
        End If

        'raise the Async 'background worker'
        Try
            ' RunWorkerAsync throws InvalidOperationException while the worker is still busy, so a
            ' request made during a running upload is dropped. The message is printed only under
            ' tpAutoTest.
            bgw_UploadLiveStream1.RunWorkerAsync()
        Catch ex As Exception
            If tpAutoTest Then
                Debug.Print(ex.Message)
            End If
        End Try
    End Sub
End Class
