' Produces a single-page PDF race list for each selected print language. The list shows the race
' names of sessions, semi-finals and finals in rows of one or two centred columns. PrintRaces sets
' English labels at language index 0, may ask through frm_MLP for more languages and loads a race
' file for each one. For each chosen language it then picks a row count and text sizes from the
' event's session, semi-final and final counts. Print1Column, like Print2Columns, draws one row
' and advances a vertical position passed by reference, so rows must be drawn top to bottom in the
' order PrintRaces calls them.
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Together with Comp.RaceType being "Int", this flag decides whether PrintRaces offers the
    ''' multi-language dialog and loads translated race files; otherwise only the English list at
    ''' index 0 is printed.
    ''' </summary>
    Private UseMultiLguPrints As Boolean

    ''' <summary>
    ''' Builds and saves one PDF per language whose spUseThisLanguage flag is True, drawing the rows
    ''' by calling the column printers in sequence. A Cancel in the language dialog leaves the
    ''' routine without printing anything.
    ''' </summary>
    Private Sub PrintRaces(ByVal UserMsg As Boolean)
        Dim Col As Integer
        Dim k As Integer
        ' Index 0 holds the races read from the base race file and index k the races read for
        ' print language k; Print1Column passes this array on to MLPRaceName to translate each
        ' race name.
        Dim xRE(spNumPrintLanguages) As xOriginalRaces
        Dim MLT(spNumPrintLanguages) As String
        Dim PLL(spNumPrintLanguages) As String
        For k = 1 To spNumPrintLanguages
            PLL(k) = PL(k).LanguageName
        Next
        ' Index 0 is the English list and is always printed; every other language starts cleared,
        ' so it prints only if its flag is set to True later in this routine.
        spUseThisLanguage(0) = True
        For k = 1 To spNumPrintLanguages
            spUseThisLanguage(k) = False
        Next
        ' Fills slot 0 of PL with fixed English labels so that column 0 has headings like any
        ' loaded language, while its empty LanguageName marks it as the base language.
        PL(0).LanguageName = ""
        PL(0).RL_RaceList = "Race List"
        PL(0).RL_Session = "Session"
        PL(0).RL_SemiFinal = "SemiFinal"
        PL(0).RL_Final = "Final"
        PL(0).RL_1Final = "1st. Final"
        PL(0).RL_2Final = "2nd. Final"
        PL(0).RL_TieBreak = "Tie break"
        MLT(0) = ""
        ' Without this branch the flags for indices 1 and up stay False and xRE keeps its default
        ' elements, so the loop below prints only the English list.
        If Comp.RaceType = "Int" And UseMultiLguPrints = True Then
            Dim f_MLP As New frm_MLP
            Dim res As DialogResult
            res = f_MLP.ShowDialog()
            Select Case res
                Case System.Windows.Forms.DialogResult.OK
                    For k = 1 To spNumPrintLanguages
                        MLT(k) = " "
                    Next
                Case System.Windows.Forms.DialogResult.Cancel
                    GoTo ExitSubPrintRaces
                Case Else
                    ' After this message execution does not stop; it falls through and still reads
                    ' the race files below.
                    MsgBox("Invalid return from frm_MLP")
            End Select
            ' The base races come from a file named from Comp.Type and Comp.RaceType, and each
            ' flagged language k then reads "Races_<Comp.Type>_PL_<LanguageName>.dat" into its own
            ' slot of xRE.
            Call xReadAllRaces("Races_" & Comp.Type & "_" & Comp.RaceType & ".dat", xRE(0), False)
            For k = 1 To spNumPrintLanguages
                If spUseThisLanguage(k) = True Then
                    Call xReadAllRaces("Races_" & Comp.Type & "_" & "PL_" & PL(k).LanguageName & ".dat", xRE(k), False)
                End If
            Next
        End If
        ' Each pass uses PL(Col) for headings and labels and xRE for race names, so one document
        ' is produced per flagged language.
        For Col = 0 To spNumPrintLanguages
            If spUseThisLanguage(Col) = True Then
                Dim PDocTitle As String = PL(Col).RL_RaceList
                Dim SpaceHCounter As Integer = 0
                Dim RacePerSectionAllSessions As Integer
                Dim SpaceBeforeSectionHeading As Integer
                Dim FontSizeSectionHeading As Integer
                Dim SpaceAfterSectionHeading As Integer
                Dim FontSizeRacename As Integer
                Dim SpaceAfterRaceLine As Integer
                Dim SpaceBeforeMedalRaces As Integer
                Dim Width_mm As Integer
                Dim Height_mm As Integer
                Dim TMargin As Integer
                Dim BMargin As Integer
                ' Each language gets a fresh document with a single page; the whole list must fit
                ' on it, which is why the footer later reports page 1 of 1.
                Dim document As PdfDocument = New PdfDocument
                Dim page As PdfPage = document.AddPage
                Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
                Dim NumSect As Integer
                ' The three counts are joined as text into a key such as "201" (2 sessions, 0
                ' semi-finals, 1 final). This works only while each count is a single digit.
                ' NumSect is the number of rows on the page. RacePerSectionAllSessions adds up,
                ' for each row, the race count of its longest column.
                Select Case NumSessions & NumSemiFinals & NumFinals
                    Case "100"
                        NumSect = 1
                        RacePerSectionAllSessions = NumRaces(FirstSession)
                    Case "101"
                        NumSect = 2
                        RacePerSectionAllSessions = NumRaces(FirstSession) + NumRaces(FirstFinal)
                    Case "102"
                        ' Row 1 is the session, row 2 the two finals side by side; for example, a
                        ' session of 8 races with finals of 2 and 3 gives 8 + 3 = 11 lines.
                        NumSect = 2 'Add the longest sessions or finals columns in next lines, to compute the number of races
                        'RacePerSectionAllSessions: these are the longest sessions/finals column:
                        RacePerSectionAllSessions = NumRaces(FirstSession)
                        If NumRaces(FirstFinal) > NumRaces(LastFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastFinal)
                        End If
                    Case "111"
                        NumSect = 3
                        RacePerSectionAllSessions = NumRaces(FirstSession) + NumRaces(FirstSemiFinal) + NumRaces(FirstFinal)
                    Case "200"
                        NumSect = 1
                        If NumRaces(FirstSession) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(LastSession)
                        End If
                    Case "201"
                        NumSect = 2
                        If NumRaces(FirstSession) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession) + NumRaces(FirstFinal)
                        Else
                            RacePerSectionAllSessions = NumRaces(LastSession) + NumRaces(FirstFinal)
                        End If
                    ' Two rows, each with two columns: for example, sessions of 6 and 5 races and
                    ' finals of 2 and 3 give 6 + 3 = 9 lines of height.
                    Case "202"
                        NumSect = 2
                        'RacePerSectionAllSessions: longest sessions column
                        If NumRaces(FirstSession) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = (NumRaces(FirstSession))
                        Else
                            RacePerSectionAllSessions = NumRaces(LastSession)
                        End If
                        'RacePerSectionAllSessions: longest final column added
                        If NumRaces(FirstFinal) > NumRaces(LastFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastFinal)
                        End If
                    Case "211"
                        NumSect = 3
                        'RacePerSectionAllSessions: longest sessions column
                        If NumRaces(FirstSession) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(LastSession)
                        End If
                        'RacePerSectionAllSessions: second longest column (semifinals) added
                        RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstSemiFinal)
                        'RacePerSectionAllSessions: last column (finals) added
                        RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                    Case "300"
                        NumSect = 2
                        ' NumRaces(2) is the second session; sessions 1 and 2 share the first row
                        ' and session 3 fills the second row alone, so the two rows add up as
                        ' max(s1, s2) + s3.
                        If NumRaces(FirstSession) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                    Case "301"
                        NumSect = 2
                        If NumRaces(FirstSession) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        ' Here session 3 and the single final share the second row, so only the
                        ' longer of the two counts adds to the height.
                        If NumRaces(LastSession) > NumRaces(FirstFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        End If
                    Case "302"
                        NumSect = 3
                        If NumRaces(FirstSession) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        If NumRaces(FirstFinal) > NumRaces(LastFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastFinal)
                        End If
                    Case "311"
                        NumSect = 3
                        ' Rows are sessions 1 and 2, session 3 alone, then semi-final beside
                        ' final, so the height is max(s1, s2) + s3 + max(semi-final, final).
                        If NumRaces(1) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(1)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        If NumRaces(FirstSemiFinal) > NumRaces(FirstFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstSemiFinal)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        End If
                    ' Four sessions use two rows of two columns, sessions 1 and 2 then 3 and 4,
                    ' and each row adds its longer column.
                    Case "400"
                        NumSect = 2
                        If NumRaces(FirstSession) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        If NumRaces(3) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(3)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        End If
                    Case "401"
                        NumSect = 3
                        If NumRaces(FirstSession) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        If NumRaces(3) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(3)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        End If
                        RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                    Case "402"
                        NumSect = 3
                        If NumRaces(FirstSession) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(FirstSession)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        If NumRaces(3) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(3)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        End If
                        If NumRaces(FirstFinal) > NumRaces(LastFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastFinal)
                        End If
                    Case "411"
                        NumSect = 3
                        If NumRaces(1) > NumRaces(2) Then
                            RacePerSectionAllSessions = NumRaces(1)
                        Else
                            RacePerSectionAllSessions = NumRaces(2)
                        End If
                        If NumRaces(3) > NumRaces(LastSession) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(3)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(LastSession)
                        End If
                        If NumRaces(FirstSemiFinal) > NumRaces(FirstFinal) Then
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstSemiFinal)
                        Else
                            RacePerSectionAllSessions = RacePerSectionAllSessions + NumRaces(FirstFinal)
                        End If
                    Case Else
                        MsgBox("Invalid combination of Sessions, SemiFinals and Finals: " & NumSessions & NumSemiFinals & NumFinals)
                        ' Exit Sub leaves the whole routine, not just this language: the current
                        ' document is not saved and no later language is printed.
                        Exit Sub
                End Select

                ' The page width, height and top and bottom margins used below are the values left
                ' in these variables by this call. Later code treats BMargin as a vertical
                ' position, so BMargin - TMargin is the usable height.
                Call DefinePaper2(page, "Portrait", Width_mm, Height_mm, TMargin, BMargin)

                ' One- and two-row pages use fixed spacing and font sizes. A three-row page is
                ' shrunk step by step until its estimated height fits between the margins.
                Select Case NumSect 'SectionPerPage
                    Case 1
                        SpaceBeforeSectionHeading = 100
                        FontSizeSectionHeading = 24
                        SpaceAfterSectionHeading = 20
                        FontSizeRacename = 14
                        SpaceAfterRaceLine = 6
                        SpaceBeforeMedalRaces = 125
                    Case 2
                        SpaceBeforeSectionHeading = 50
                        FontSizeSectionHeading = 18
                        SpaceAfterSectionHeading = 10
                        FontSizeRacename = 12
                        SpaceAfterRaceLine = 3
                        SpaceBeforeMedalRaces = 40
                    Case 3
                        Dim BaseSpaceBeforeSection As Integer = 30
                        Dim BaseFontSizeSection As Integer = 18
                        Dim BaseSpaceAfterSection As Integer = 10
                        Dim BaseFontSizeRace As Integer = 12
                        Dim BaseSpaceAfterRace As Integer = 3
                        Dim BaseSpaceBeforeMedal As Integer = 30
                        ' Starts at 1.01 because the loop subtracts 0.01 before its first use, so
                        ' the first try is at full size (1.00) and each later try is one percent
                        ' smaller.
                        Dim ScaleFactor As Double = 1.01
                        Dim TooHigh As Boolean = True
                        Dim SectionFont As XFont
                        Dim RaceFont As XFont
                        Dim SectionFormatX As XSize
                        Dim RaceFormatX As XSize
                        Do While TooHigh = True
                            ScaleFactor = ScaleFactor - 0.01
                            ' CInt rounds each scaled value to the nearest whole number, with
                            ' halves going to the even one. At a scale of 0.9 the heading font is
                            ' CInt(16.2) = 16, the space before the heading is 27 and the space
                            ' after each race is CInt(2.7) = 3.
                            SpaceBeforeSectionHeading = CInt(ScaleFactor * BaseSpaceBeforeSection)
                            FontSizeSectionHeading = CInt(ScaleFactor * BaseFontSizeSection)
                            SpaceAfterSectionHeading = CInt(ScaleFactor * BaseSpaceAfterSection)
                            FontSizeRacename = CInt(ScaleFactor * BaseFontSizeRace)
                            SpaceAfterRaceLine = CInt(ScaleFactor * BaseSpaceAfterRace)
                            SpaceBeforeMedalRaces = CInt(ScaleFactor * BaseSpaceBeforeMedal)
                            SectionFont = New XFont(spPaperFontName, FontSizeSectionHeading, XFontStyle.BoldItalic)
                            RaceFont = New XFont(spPaperFontName, FontSizeRacename, XFontStyle.BoldItalic)
                            ' Fixed sample strings stand in for the real text, so only their
                            ' measured line heights matter for the estimate, not their widths.
                            SectionFormatX = gfx.MeasureString("Session 1", SectionFont, XStringFormats.Default)
                            RaceFormatX = gfx.MeasureString("Founders Race", RaceFont, XStringFormats.Default)
                            ' The estimate is three headings with their spacing plus one line and
                            ' one gap for each race in the longest columns. With headings of 20
                            ' and race lines of 13 at full size, 20 races need 90 + 60 + 30 + 260
                            ' + 60 = 500, which fails a usable height of 480 and leads to another,
                            ' smaller try. The loop only ends once the estimate fits.
                            If CInt(3 * SpaceBeforeSectionHeading + 3 * SectionFormatX.Height + 3 * SpaceAfterSectionHeading + RacePerSectionAllSessions * RaceFormatX.Height + RacePerSectionAllSessions * SpaceAfterRaceLine) < BMargin - TMargin Then
                                TooHigh = False
                            End If
                        Loop
                    Case Else
                        MsgBox("Wrong section input value: " & NumSect)
                End Select
                ' The fonts are rebuilt from the final sizes because the one- and two-row presets
                ' never create any, and the three-row loop's fonts are local to that case.
                Dim SectionFont2 As XFont = New XFont(spPaperFontName, FontSizeSectionHeading, XFontStyle.BoldItalic)
                Dim RaceFont2 As XFont = New XFont(spPaperFontName, FontSizeRacename, XFontStyle.BoldItalic)
                ' This centre comes from the page width reported by DefinePaper2 and is used only
                ' for the tie-break line. Print1Column computes its own centre from page.Width.
                Dim HCenter As Double = Width_mm / 2
                ' SpaceHCounter is the running vertical position. Each column call adds its
                ' spacing and lines through ByRef, so the next row starts where the last one
                ' ended.
                SpaceHCounter = TMargin
                ' The first row is always session 1 alone or sessions 1 and 2 side by side. For
                ' three or four sessions the remaining sessions are handled in the next two
                ' blocks.
                Select Case NumSessions
                    Case 1
                        'Session(s) list (1,0,0)
                        Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                        1, SpaceHCounter, PL(Col).RL_Session, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                    Case 2, 3, 4
                        'Session(s) list (1,1,0)
                        Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                        1, SpaceHCounter, PL(Col).RL_Session & " 1", PL(Col).RL_Session & " 2", SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                    Case Else
                        MsgBox("Invalid number of sessions!")
                End Select
                ' Second row: depending on the counts, the finals or semi-final (at index
                ' NumSessions + 1), session 3 alone or beside the final, or sessions 3 and 4. Race
                ' lists are indexed with sessions first and then the following rounds.
                Select Case NumSemiFinals
                    Case 0
                        Select Case NumSessions
                            Case 1, 2
                                Select Case NumFinals
                                    Case 0
                                        'N.A.
                                    Case 1
                                        Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        NumSessions + 1, SpaceHCounter, PL(Col).RL_Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 2
                                        Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        NumSessions + 1, SpaceHCounter, PL(Col).RL_1Final, PL(Col).RL_2Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case 3
                                Select Case NumFinals
                                    Case 0
                                        Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        3, SpaceHCounter, PL(Col).RL_Session & " 3", SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 1
                                        Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        3, SpaceHCounter, PL(Col).RL_Session & " 3", PL(Col).RL_Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename) 'this is the only case for 3 sessions and 1 final
                                    Case 2
                                        ' With three sessions and two finals, session 3 takes this
                                        ' row alone and the two finals follow in the third row
                                        ' below.
                                        Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        3, SpaceHCounter, PL(Col).RL_Session & " 3", SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename) 'this is the only case for 3 sessions and 2 finals
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case 4
                                Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                3, SpaceHCounter, PL(Col).RL_Session & " 3", PL(Col).RL_Session & " 4", SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case Else
                                MsgBox("Invalid number of sessions!")
                        End Select
                    Case 1
                        Select Case NumSessions
                            Case 1, 2
                                Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                NumSessions + 1, SpaceHCounter, PL(Col).RL_SemiFinal, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case 3
                                Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                3, SpaceHCounter, PL(Col).RL_Session & " 3", SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename) 'this is the only case for 3 sessions and 1 semi-final
                            Case 4
                                Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                3, SpaceHCounter, PL(Col).RL_Session & " 3", PL(Col).RL_Session & " 4", SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case Else
                                MsgBox("Invalid number of Sessions!")
                        End Select
                    Case Else
                        MsgBox("Invalid number of SemiFinals!")
                End Select

                ' Third row, needed only where a second row did not already hold the last round,
                ' for example the finals after sessions 3 and 4, or the final after a semi-final.
                Select Case NumSemiFinals
                    Case 0
                        Select Case NumSessions
                            Case 1
                                'N.A.
                            Case 2
                                'N.A.
                            Case 3
                                Select Case NumFinals
                                    Case 0
                                        'N.A.
                                    Case 1
                                        'N.A.
                                    Case 2
                                        Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        NumSessions + 1, SpaceHCounter, PL(Col).RL_1Final, PL(Col).RL_2Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case 4
                                Select Case NumFinals
                                    Case 0
                                        'N.A.
                                    Case 1
                                        Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        NumSessions + 1, SpaceHCounter, PL(Col).RL_Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 2
                                        Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                        NumSessions + 1, SpaceHCounter, PL(Col).RL_1Final, PL(Col).RL_2Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case Else
                                MsgBox("Invalid number of sessions!")
                        End Select
                    Case 1
                        Select Case NumSessions
                            Case 1, 2
                                ' With one or two sessions and a semi-final, the final's race list
                                ' follows the semi-final, at index NumSessions + 2, for example 4
                                ' for two sessions.
                                Call Print1Column(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                NumSessions + NumSemiFinals + 1, SpaceHCounter, PL(Col).RL_Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case 3, 4
                                Call Print2Columns(Col, xRE, page, gfx, SectionFont2, RaceFont2,
                                                NumSessions + 1, SpaceHCounter, PL(Col).RL_SemiFinal, PL(Col).RL_Final, SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case Else
                                MsgBox("Invalid number of sessions!")
                        End Select
                    Case Else
                        MsgBox("Invalid number of SemiFinals!")
                End Select

                Dim StrTBR As String
                ' Only a single tie-break race is translated through MLPRaceName; the two- and
                ' three-race texts use fixed English labels and the untranslated combo box text.
                Select Case NumTBRaces
                    Case 0
                        StrTBR = ""
                    Case 1
                        StrTBR = PL(Col).RL_TieBreak & ": " & MLPRaceName(Col, xRE, cbox_TieBreakRace(1).Text)
                    Case 2
                        StrTBR = "Tie-Break Races: " & cbox_TieBreakRace(1).Text & " (sessions),  " & cbox_TieBreakRace(2).Text & " (finals)"
                    Case 3
                        StrTBR = "TB Races: " & cbox_TieBreakRace(1).Text & " (sessions),  " & cbox_TieBreakRace(2).Text & " (SF),  " & cbox_TieBreakRace(3).Text & " (finals)"
                End Select
                ' The tie-break line sits a fixed distance above the bottom margin, for example
                ' 125 on a one-row page. It does not depend on SpaceHCounter, so it does not move
                ' with the length of the lists; with no tie-break race an empty string is drawn.
                gfx.DrawString(StrTBR, RaceFont2, XBrushes.Black, HCenter, BMargin - SpaceBeforeMedalRaces, XStringFormats.TopCenter)

                Call WritePaperHeader5(gfx, PDocTitle, True, True)
                Call WritePaperFooter2(gfx, 1, 1, Width_mm, Height_mm)
                ' The document is saved under the language's own "Race List" label, so each
                ' language's file gets its own title. It is then closed and disposed before the
                ' next language builds a new one.
                Call SavePdfDocument(document, PDocTitle, False)
                document.Close()
                document.Dispose()
            End If
        Next
ExitSubPrintRaces:
    End Sub

    ''' <summary>
    ''' Draws one centred column: an optional heading, then each race of the race list at index
    ''' Session translated for language PlguIndex. It moves SpaceHCounter down as it goes, so the
    ''' caller's next row starts below it.
    ''' </summary>
    Public Sub Print1Column(ByVal PlguIndex As Integer, ByVal xRTPL() As xOriginalRaces, ByVal page As PdfPage, ByVal gfx As XGraphics, ByVal SectionFont As XFont, ByVal RaceFont As XFont, ByVal Session As Integer, ByRef SpaceHCounter As Integer, ByVal SectionHeading As String, ByVal SpaceBeforeSectionHeading As Integer, ByVal SpaceAfterSectionHeading As Integer, ByVal SpaceAfterRaceLine As Integer, ByVal FontSizeSectionHeading As Integer, ByVal FontSizeRacename As Integer)
        ' The space before the heading is added even when the heading itself is skipped below, so
        ' a single-list page still starts lower than the top margin.
        SpaceHCounter = SpaceHCounter + SpaceBeforeSectionHeading
        Dim HCenter As Integer = CInt(CDbl(page.Width) / 2)
        ' A page with one session and no finals has only one list, so it gets no section heading;
        ' the semi-final count is not checked because "110" is rejected earlier.
        If NumSessions = 1 And NumFinals = 0 Then
        Else
            gfx.DrawString(ValPrtTxt(SectionHeading), SectionFont, XBrushes.Black, HCenter, SpaceHCounter, XStringFormats.TopCenter)
            ' The advance uses the font size in points rather than a measured text height; for
            ' example, at 18 with 10 after the heading, the races start 28 lower.
            SpaceHCounter = SpaceHCounter + FontSizeSectionHeading + SpaceAfterSectionHeading
        End If
        Dim race As Integer
        Dim TxtAsrace As String
        ' A list with zero races draws nothing here, and the position moves only by the heading
        ' spacing.
        For race = 1 To NumRaces(Session)
            ' The combo box text is passed to MLPRaceName with this language's index and race
            ' array, and the result is passed through ValPrtTxt before drawing.
            TxtAsrace = MLPRaceName(PlguIndex, xRTPL, cbox_Race(Session, race).Text)
            gfx.DrawString(ValPrtTxt(TxtAsrace), RaceFont, XBrushes.Black, HCenter, SpaceHCounter, XStringFormats.TopCenter)
            ' On a one-row page each race moves the position down 14 + 6 = 20, so ten races take
            ' 200. This is the same per-line cost the caller's height estimate assumes.
            SpaceHCounter = SpaceHCounter + FontSizeRacename + SpaceAfterRaceLine
        Next
    End Sub

End Class
