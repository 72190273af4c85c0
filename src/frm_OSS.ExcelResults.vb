Imports System.IO
Imports ElteLix.Comp
Imports ElteLix.M12
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Partial Public Class frm_OSS
    Inherits Form

    Dim FinalLetter() As String

    'All Sections
    Private Sub btn_PrintAllResultsExcel_Click(sender As Object, e As System.EventArgs) Handles btn_PrintAllResultsExcel.Click
        Dim s, h, l, o, p As Integer
        Dim xlWS() As ExcelWorksheet

        Dim sFname As String = "Race Results"

        'Will show some simple errors to user, but will keep rectho the same system, to maximise recuse and reduse new coding
        Dim fOut As FileInfo
        Dim ExtentioN As String

        Try
            ExtentioN = "xlsx"
            Dim fDir As DirectoryInfo
            ' CreateDirectory does nothing when the folder already exists.
            fDir = System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            ' The folder name is joined without a separator, so spFullPrintFolderName must end
            ' with one. If this block fails, the export stops.
            spFullPrintName = spFullPrintFolderName & sFname & "." & ExtentioN
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        fOut = New FileInfo(spFullPrintName)
        ' An existing file is deleted first because ExcelPackage would otherwise open it with its
        ' old sheets, and creating or renaming sheets to names already present fails. FileInfo
        ' caches Exists, so a fresh instance is taken after the delete.
        If fOut.Exists Then
            Try
                fOut.Delete()
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            fOut = New FileInfo(spFullPrintName)
        End If

        Using xlWB = New ExcelPackage(fOut)
            'Define the maximum Number of Sheet
            'In this case it will be just one more than the last Final OR last Plane 
            ReDim xlWS(LastFinal())
            ' The sheet array is indexed by stage number from 1, and element 0 stays unused.
            ' Sessions take 1 to LastSession, semifinals FirstSemiFinal to LastSemiFinal and
            ' finals FirstFinal to LastFinal, so LastFinal must be the highest stage number.
            For o = 1 To LastFinal()
                ' Each sheet gets its stage number as a temporary unique name, since EPPlus
                ' refuses duplicate sheet names; the stage loops below rename them. Tabs follow
                ' stage order.
                xlWS(o) = xlWB.Workbook.Worksheets.Add(CStr(o))
            Next o
            'Set the corect name for comp after its LOADED
            'in this case one or more sessions with two or more heats
            For s = 1 To LastSession()
                xlWS(s).Name = "Session " & s

                'set the white background
                xlWS(s).Cells.Style.Fill.PatternType = ExcelFillStyle.Solid
                ' A solid white fill over the whole sheet hides Excel's gridlines, so only drawn
                ' borders show.
                xlWS(s).Cells.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.White)

                With xlWS(s).Cells(2, 2, 2, 2)
                    .Value = Comp.Name
                    .Style.Font.Bold = True
                    .Style.Font.Italic = True
                    .Style.Font.Size = 24
                End With
                With xlWS(s).Cells(4, 2, 4, 2)
                    .Value = Comp.Location & ", " & Comp.Duration
                    .Style.Font.Bold = True
                    .Style.Font.Italic = True
                    .Style.Font.Size = 24
                End With

                'This page is always for Session
                o = 10

                'we have to jump from race to race but we will do most of the work in our custom print sub
                For h = 1 To NumHeats(s)
                    'Get Data from Competition Data for the Session and the Race
                    Print_All_Heading(xlWS(s), o, "Session " & s & ", Heat " & h)

                    'Names of der Partisipants               
                    o = o + 3
                    ' Layout per heat: heading at row o, race names two rows below, participants
                    ' from three rows below. With o = 10 and 8 participants, the heading is on 10,
                    ' race names on 12, names on 13 to 20, and the next heading on 25, leaving
                    ' four blank rows.
                    Print_All_Partisipants(xlWS(s), s, h, o, NumLines(s, h))

                    'Print Races Name
                    'Second loop for all races
                    o = o - 1
                    ' The race name row sits one row above the first participant, because
                    ' Print_All_One_Race draws its results box from the row after X.
                    For l = 1 To OsxNumRaces(s, h)
                        Print_All_One_Race(xlWS(s), s, h, l, o, NumLines(s, h))

                    Next l

                    ' Back on the first participant row, since results are written from X
                    ' downward.
                    o = o + 1
                    'Second loop for all races
                    For l = 1 To OsxNumRaces(s, h)
                        Print_All_Race_Results(xlWS(s), s, h, l, o, NumLines(s, h))

                    Next l
                    'Print the Nema of every Summeringkolonne 
                    o = o - 1
                    ' Summary headings share the race name row; p counts the summary columns
                    ' placed after the race columns.
                    p = 1
                    ' Penalty points are switched per heat, so heats on one sheet can have
                    ' different column counts.
                    If OssUsePP(s, h) Then
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, False, "Penalty Points", "XpointsX")
                        p = p + 1
                    End If
                    Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Total", "XTotalX")
                    p = p + 1
                    ' Only sessions after the first have points carried forward, so Carried
                    ' Forward and Grand Total appear from session 2 on.
                    If s > 1 Then
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Carried Forward", "XForwrdX")
                        p = p + 1
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Grand Total", "XTotalX")
                        p = p + 1
                    End If
                    Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Pos.", "XPos.X")
                    p = p + 1

                    ' The results pass restarts p at 1 and must test the same conditions in the
                    ' same order as the heading pass above, so each value lands under its own
                    ' heading. A new summary column has to be added to both passes.
                    p = 1
                    If OssUsePP(s, h) Then
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "PP")
                        p = p + 1
                    End If
                    Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Tot")
                    p = p + 1
                    If s > 1 Then
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "CF")
                        p = p + 1
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "GT")
                        p = p + 1
                    End If
                    Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Pos")
                    p = p + 1
                    'X=X+L++4 tor next heat (4 is the wiith of race results box)
                    o = o + NumLines(s, h) + 5
                Next h
            Next s
            'Now Semifinals
            'This will be all after the last section
            '------------------------------------------------------------------
            'Plane  /move the line number      
            For s = FirstSemiFinal() To LastSemiFinal() 'Page Numbers
                xlWS(s).Name = "Semifinal"

                'set the white background
                xlWS(s).Cells.Style.Fill.PatternType = ExcelFillStyle.Solid
                xlWS(s).Cells.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.White)

                With xlWS(s).Cells(2, 2, 2, 2)
                    .Value = Comp.Name
                    .Style.Font.Bold = True
                    .Style.Font.Italic = True
                    .Style.Font.Size = 24
                End With
                With xlWS(s).Cells(4, 2, 4, 2)
                    .Value = Comp.Location & ", " & Comp.Duration
                    .Style.Font.Bold = True
                    .Style.Font.Italic = True
                    .Style.Font.Size = 24
                End With

                'This page is always for Semifinals
                'Jump from HEAT to HEAT. SF has only one HEAT so the loop will run once!!!                    
                o = 10
                For h = 1 To NumHeats(s)
                    Print_All_Heading(xlWS(s), o, "Semifinal " & h)

                    'Names of Parcisipants
                    o = o + 3
                    Print_All_Partisipants(xlWS(s), s, h, o, NumLines(s, h))


                    o = o - 1
                    'Second loop for all races
                    For l = 1 To OsxNumRaces(s, h)
                        Print_All_One_Race(xlWS(s), s, h, l, o, NumLines(s, h))

                    Next l

                    o = o + 1
                    'Second loop for all races
                    For l = 1 To OsxNumRaces(s, h)
                        Print_All_Race_Results(xlWS(s), s, h, l, o, NumLines(s, h))

                    Next l
                    'Print the Nema of every Summeringkolonne 
                    o = o - 1
                    p = 1
                    If OssUsePP(s, h) Then
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, False, "Penalty Points", "XpointsX")
                        p = p + 1
                    End If
                    Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Total", "XTotalX")
                    p = p + 1

                    'Papa summerings colon as the last one
                    Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Pos.", "XPos.X")
                    p = p + 1



                    ' Same order as the heading pass. Semifinals have no Carried Forward or Grand
                    ' Total column.
                    p = 1
                    If OssUsePP(s, h) Then
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "PP")
                        p = p + 1
                    End If
                    Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Tot")
                    p = p + 1

                    'SF again has no CF i RN Sawn
                    Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Pos")
                    p = p + 1
                    'X=X+L++4 tor next heat (4 is the wiith of race results box)
                    o = o + NumLines(s, h) + 5
                Next h
            Next s
            'Now Finals 
            'This will be all after the last section
            'Both Finals normal or second finals of the doaublre round will be all processed here 
            '==============================================================================
            'Plane  /move the line number             
            For s = FirstFinal() To LastFinal()  'Page Numbers
                ' The sheet name depends on whether a double final exists and, if so, which half
                ' this stage is.
                If Not hasDoubleFinal() Then
                    xlWS(s).Name = "Finals"
                ElseIf isFirstDblFinal(s) Then
                    xlWS(s).Name = "1st finals"
                Else
                    xlWS(s).Name = "2nd finals"
                End If
                'set the white background
                xlWS(s).Cells.Style.Fill.PatternType = ExcelFillStyle.Solid
                xlWS(s).Cells.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.White)

                With xlWS(s).Cells(2, 2, 2, 2)
                    .Value = Comp.Name
                    .Style.Font.Bold = True
                    .Style.Font.Italic = True
                    .Style.Font.Size = 24
                End With
                With xlWS(s).Cells(4, 2, 4, 2)
                    .Value = Comp.Location & ", " & Comp.Duration
                    .Style.Font.Bold = True
                    .Style.Font.Italic = True
                    .Style.Font.Size = 24
                End With

                'This page is always for Finals
                'Jump from HEAT to HEAT. QF have no HEATS so the loop will run once for the first heat    

                'This is not for nested doubles
                'Every case is allone
                'One comp can have only one double final

                o = 10
                For h = 1 To NumHeats(s)
                    ' FinalLetter must hold an entry for every heat index up to NumHeats(s) before
                    ' export.
                    Print_All_Heading(xlWS(s), o, FinalLetter(h) & " Final")
                    o = o + 2
                    ' The note goes two rows under the heading, on the race name row but in the
                    ' name column. That row is 50 high, which leaves room for the wrapped text.
                    If LowerFinals = True And h = B_FinalNum Then
                        Print_DerivedFromSF(xlWS(s), o)
                    End If
                    ' Participants still start three rows below the heading, matching the other
                    ' stages.
                    o = o + 1
                    'Names of Parcisipants
                    Print_All_Partisipants(xlWS(s), s, h, o, NumLines(s, h))

                    o = o - 1
                    'Second loop for all races
                    For l = 1 To OsxNumRaces(s, h)
                        Print_All_One_Race(xlWS(s), s, h, l, o, NumLines(s, h))

                    Next l
                    o = o + 1
                    'Second loop for all races
                    For l = 1 To OsxNumRaces(s, h)
                        Print_All_Race_Results(xlWS(s), s, h, l, o, NumLines(s, h))

                    Next l

                    'Print the Nema of every Summeringkolonne 
                    'Here if we have double final we will break down
                    o = o - 1
                    ' A single final and the first of a double final show Carried Forward and
                    ' Grand Total only when hasCF and hasGT allow. The second double final below
                    ' always shows both.
                    If (isFinal(s) And Not hasDoubleFinal()) Or isFirstDblFinal(s) Then
                        p = 1
                        If OssUsePP(s, h) Then
                            Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, False, "Penalty Points", "XPointsX")
                            p = p + 1
                        End If
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Total", "XTotalX")
                        p = p + 1
                        If hasCF(s) Then
                            Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Carried Forward", "XForwrdX")
                            p = p + 1
                        End If
                        If hasGT(s) Then
                            Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Grand Total", "XTotalX")
                            p = p + 1
                        End If
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Pos.", "XPos.X")
                        p = p + 1
                        'Print the final results or first double final results
                        p = 1
                        If OssUsePP(s, h) Then
                            Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "PP")
                            p = p + 1
                        End If
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Tot")
                        p = p + 1
                        If hasCF(s) Then
                            Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "CF")
                            p = p + 1
                        End If
                        If hasGT(s) Then
                            Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "GT")
                            p = p + 1
                        End If
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Pos")
                        p = p + 1
                    End If
                    If isSecondDblFinal(s) Then
                        p = 1
                        If OssUsePP(s, h) Then
                            Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, False, "Penalty Points", "XPointsX")
                            p = p + 1
                        End If
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Total", "XTotalX")
                        p = p + 1
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Carried Forward", "XForwrdX")
                        p = p + 1
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Grand Total", "XTotalX")
                        p = p + 1
                        Print_All_Summerings_Kolonner(xlWS(s), s, o, NumLines(s, h), OsxNumRaces(s, h), p, True, "Pos.", "XPos.X")
                        p = p + 1
                        'Print the second double final results

                        p = 1
                        If OssUsePP(s, h) Then
                            Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "PP")
                            p = p + 1
                        End If
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Tot")
                        p = p + 1

                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "CF")
                        p = p + 1
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "GT")
                        p = p + 1
                        Print_All_Summerings_Results(xlWS(s), o, s, h, OsxNumRaces(s, h), NumLines(s, h), p, "Pos")
                        p = p + 1
                    End If
                    'X=X+L++4 tor next heat (4 is the wiith of race results box)
                    o = o + NumLines(s, h) + 5
                Next h
            Next s

            ' Save errors are shown to the user rather than raised; Using still disposes the
            ' package.
            Try
                xlWB.Save()
                MsgBox("The " & sFname & " has been printed to " & spFullPrintName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Using

    End Sub

    Private Sub Print_All_Heading(xlWS As ExcelWorksheet, X As Integer, Heading As String)

        With xlWS.Cells(X, 2, X, 2)
            .Value = Heading
            .Style.Font.Bold = True
            .Style.Font.Italic = True
            .Style.Font.Size = 20
        End With
    End Sub

    Private Sub Print_DerivedFromSF(xlWS As ExcelWorksheet, X As Integer)

        With xlWS.Cells(X, 2, X, 2)
            .Value = "Derived from the Semi-Finals"
            .Style.Font.Bold = True
            .Style.Font.Italic = True
            .Style.Font.Size = 14
            .Style.WrapText = True
            .Style.Font.Color.SetColor(System.Drawing.Color.Red)
        End With
    End Sub

    ''' <summary>
    ''' Writes participant names in column 2, one per row from X to X + L - 1. Borders, column width
    ''' and row heights are applied for one or more participants. With L of zero nothing is
    ''' written.
    ''' </summary>
    Private Sub Print_All_Partisipants(xlWS As ExcelWorksheet, S As Integer, H As Integer, X As Integer, L As Integer)

        'Names of der Partisipants 
        Dim Xf, i As Integer
        Dim xlR As ExcelRange
        'The lines will be only one but we need some space as well

        Xf = X + L - 1
        xlR = xlWS.Cells(X, 2, Xf, 2)
        If L >= 1 Then
            'We will set the line COLORS LINES and Text
            xlR.Style.Border.Left.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.Right.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.Top.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.Bottom.Style = ExcelBorderStyle.Thin
            ' Thin borders go on every cell, then a thick border around the whole block.
            xlR.Style.Border.BorderAround(ExcelBorderStyle.Thick)

            'The width of the line names will be 30
            xlWS.Column(2).Width = 30

            'Since we already printed Heading the X will be on the right place
            'We have to jump for next partisipant in the heat in X+1 till X+L

            If Not tpAutoTest Then
                ' Auto test uses taller rows and larger bold text.
                For i = X To Xf
                    xlWS.Row(i).Height = 15
                Next
                xlR.Style.Font.Size = 12
                xlR.Style.Font.Bold = False
            Else
                For i = X To Xf
                    xlWS.Row(i).Height = 20
                Next
                xlR.Style.Font.Size = 14
                xlR.Style.Font.Bold = True
            End If


        End If
        ' Names are written for any L, including one, after the styling.
        For j = 1 To L
            xlR = xlWS.Cells(X + j - 1, 2, X + j - 1, 2)
            xlR.Value = OssUnitName(S, H, j)
        Next
    End Sub

    ''' <summary>
    ''' Race R takes columns 2R+1 and 2R+2, so race 1 uses C and D and race 2 uses E and F, right of
    ''' the names in column 2. Row X holds the race name, and rows X+1 to X+L form its results box.
    ''' </summary>
    Private Sub Print_All_One_Race(xlWS As ExcelWorksheet, S As Integer, H As Integer, R As Integer, X As Integer, L As Integer)
        'Must do 'rint race by rece results for the specifix race from the start and immediately after it plases
        'Must not do the number row and the last cell - totalls!!!
        'Print Races Name
        Dim cR As Integer
        Dim xlR As ExcelRange
        'Starting Column
        cR = R + R
        'Now the Race Name
        xlR = xlWS.Cells(X, cR + 1, X, cR + 2)
        xlR.Style.Border.Left.Style = ExcelBorderStyle.Thin
        xlR.Style.Border.Right.Style = ExcelBorderStyle.Thin
        xlR.Style.Border.Top.Style = ExcelBorderStyle.Thin
        xlR.Style.Border.Bottom.Style = ExcelBorderStyle.Thin
        xlR.Style.Border.BorderAround(ExcelBorderStyle.Thick)
        xlR.Style.WrapText = True
        ' A fixed height with wrapping lets long race names break over lines. Every race sets the
        ' same row.
        xlWS.Row(X).Height = 50

        If Not tpAutoTest Then
            xlR.Style.Font.Size = 8
            xlR.Style.Font.Bold = False
        Else
            xlR.Style.Font.Size = 14
            xlR.Style.Font.Bold = True
        End If

        ' The value goes into the first cell before the two are merged, because a merged range
        ' shows only its top-left cell.
        xlR = xlWS.Cells(X, cR + 1, X, cR + 1)
        xlR.Value = OsxRaces(S, H, R)

        xlR = xlWS.Cells(X, cR + 1, X, cR + 2)
        xlR.Merge = True

        'Note that the range of merged cells BOTH cells and the range are merged!!!
        'If we enter data in one of them we have to use the FIRST of them
        'For the range of merged cells we will change the background to make the color beautiful yellowww

        If L >= 1 Then
            xlR = xlWS.Cells(X + 1, cR + 1, X + L + 0, cR + 2)
            'We will set the Border beautiful
            xlR.Style.Border.Left.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.Right.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.Top.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.Bottom.Style = ExcelBorderStyle.Thin
            xlR.Style.Border.BorderAround(ExcelBorderStyle.Thick)
            xlR.Style.HorizontalAlignment = ExcelHorizontalAlignment.Center

            xlWS.Column(cR + 2).Width = 6
            If Not tpAutoTest Then
                xlWS.Column(cR + 1).Width = 4
                xlR.Style.Font.Size = 8
                xlR.Style.Font.Bold = False
            Else
                xlWS.Column(cR + 1).Width = 6
                xlR.Style.Font.Size = 12
                xlR.Style.Font.Bold = True
            End If

        End If

        ' The second column of each race is tinted even with a single participant.
        xlR = xlWS.Cells(X + 1, cR + 2, X + L + 0, cR + 2)
        xlR.Style.Fill.PatternType = ExcelFillStyle.Solid
        xlR.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.LightYellow)
        'IN AUTO TEST WE WILL MAKE INVISIBLE ALL EXCEPT THE NAME THE RACE TIME RESULTS
        If tpAutoTest Then
            ' In auto test the second column becomes white on white, hiding its values while
            ' keeping them in the file.
            xlR.Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.White)
            xlR.Style.Font.Color.SetColor(System.Drawing.Color.White)
        End If

    End Sub

    ''' <summary>
    ''' The first column of race R gets OssRRE values and the second gets OssRRS, one row per
    ''' participant from X.
    ''' </summary>
    Private Sub Print_All_Race_Results(xlWS As ExcelWorksheet, S As Integer, H As Integer, R As Integer, X As Integer, L As Integer)

        Dim xlR As ExcelRange
        Dim d, i As Integer
        'Starting Column
        d = R + R

        For i = 1 To L 'Loop Partisipants
            'REV
            xlR = xlWS.Cells(X + i - 1, d + 1, X + i - 1, d + 1)
            ' An empty entry leaves the cell blank. Other entries are stored as Single so Excel
            ' treats them as numbers; CSng uses the current culture and throws on text it cannot
            ' parse.
            If OssRRE(S, H, R, i) <> "" Then xlR.Value = CSng(OssRRE(S, H, R, i))
        Next i

        For i = 1 To L 'Loop Partisipants
            'RRS
            xlR = xlWS.Cells(X + i - 1, d + 2, X + i - 1, d + 2)
            If OssRRS(S, H, R, i) <> "" Then xlR.Value = CSng(OssRRS(S, H, R, i))
        Next i
    End Sub

End Class
