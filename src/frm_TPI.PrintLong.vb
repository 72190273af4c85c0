' Builds a PDF contact list of the competition's entries, one block per unit, and hands it to
' SavePdfDocument. Both routines follow the same path: pick a file name, fonts and spacing from
' Comp.Type and GlobVar.PaperType, walk the entries 1 to Comp.TotNumTPIs, and add a portrait page
' whenever the per-page record count is reached. Each page's XGraphics is kept in an array.
' Headers and footers are drawn only after the last page exists, since each footer is given the
' total page count. The routines differ in the team block: PrintPDFLongNew fills six rider slots,
' the first on the Trainer line, while PrintPDFLongOld draws the trainer from its own fields and
' then five rider slots; with tpAutoTest set, both also write a text list of unit names.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_TPI
    Inherits Form
#Region "PDF Print Long"
    ''' <summary>
    ''' Lays out every entry of the current competition as a block on portrait pages, then stamps
    ''' headers and footers and saves. The layout state (x, y, row, anotherPage) carries over from
    ''' record to record, so each block starts where the previous one ended. For teams, six rider
    ''' slots are printed and slot 1 sits on the Trainer line.
    ''' </summary>
    Private Sub PrintPDFLongNew()
        '=========================================================================================
        ' Adapting PrintPDFLong for the modular structure
        '
        ' using 12 lines per page instead of 8 with smaller fonts and spacing
        ' moving the global definitions to M1.initialize
        ' replacing all print line coordinates with relative coordinates
        '   for the absolute coordinate dynamic change after every line or record
        '       say x=x+lineBetwnFonts then writing the next line
        '   for the horizontal coordinate y a different way for every line
        '       assigning the absolute value to y directly
        ' Rethingthe need of re-defining y for every line on top (and abandoning x normalization)
        '
        '=========================================================================================
        Dim i, j, xNormal As Integer
        ' row counts records on the current page; each type branch sets it to 999, so the first
        ' record always forces a page to be added.
        Dim row As Integer = 0
        Dim t, UnitHeaderY, UnitHeaderForSpacing, x, y, lineBetwnFonts, lineBetwnBlocks, nextBlockX1, nextBlockX2, indent1, indent2 As Integer
        Dim paperHeight, paperWidth, anotherPageFooterY As Integer
        ' Index of the current page in gr; it stays 0 until the first page is added, so gr(1) is
        ' the first page and gr(0) is never assigned.
        Dim anotherPage As Integer = 0
        Dim pdfFontSize1 As Integer = 20 ' 14 special for riders and certain teams
        Dim pdfFontSize2 As Integer = 16 ' 12
        Dim pdfFontSize3 As Integer = 12 ' typo=11 fro riders and certain teams
        Dim fname As String
        ' blankLines is extra space under the unit name line; lastPageIndex keeps the page count
        ' for the header and footer pass.
        Dim blankLines, lastPageIndex As Integer
        ' One XGraphics per page, kept until the end so headers and footers can be drawn on every
        ' page once the total is known.
        Dim gr() As PdfSharp.Drawing.XGraphics
        '========================================================================

        Dim pdfDocument As PdfSharp.Pdf.PdfDocument = New PdfSharp.Pdf.PdfDocument
        ' Holds only the most recently added page; earlier pages are reached through gr.
        Dim xPdfPage As PdfSharp.Pdf.PdfPage
        ' These fonts start at the sizes 20, 16 and 12 and are built again once the sizes for the
        ' entry type and paper have been chosen below.
        Dim fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
        '=========================================================================================================
        ' Determine print format for different TPI types
        '=========================================================================================================
        Dim tpType As String = Comp.Type
        ' Each branch sets the output name, the records-per-page limit and the fonts and spacing
        ' for its entry type. A paper type other than A4 or Letter matches no inner case, so the
        ' spacing values stay 0 and the font sizes keep 20, 16 and 12.
        Select Case tpType
            Case "Ind"
                fname = "Riders"
                anotherPage = 0
                row = 999
                ' Worked spacing: on A4 each individual record moves y by 12 + 14 + 0 + 12 + 7 =
                ' 45, so 14 records take 630 units; on Letter it is 8 + 14 + 0 + 11 + 4 = 37, or
                ' 518 for a full page.
                Select Case GlobVar.PaperType
                    Case "A4"
                        pdfFontSize1 = 14 ' special for riders and certain teams
                        pdfFontSize2 = 12 ' typo=12 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        ' The gap before each unit line is tied to the column font size here, 12
                        ' on A4.
                        lineBetwnFonts = pdfFontSize3
                        lineBetwnBlocks = 7
                        blankLines = 0
                    Case "Letter"
                        pdfFontSize1 = 14 ' special for riders and certain teams
                        pdfFontSize2 = 12 ' typo=11 fro riders and certain teams
                        pdfFontSize3 = 11 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 8
                        lineBetwnBlocks = 4
                        blankLines = 0
                End Select
                fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
                ' Entries are visited by position and mapped to unit ids with UnitIdFromIndex;
                ' with TotNumTPIs at 0, no page is added here.
                For i = 1 To (Comp.TotNumTPIs)
                    ' A new page starts after 14 records; the 999 start value makes this true for
                    ' the first record as well.
                    If row >= 14 Then
                        xPdfPage = pdfDocument.AddPage
                        ' The new page is passed along with paperWidth, paperHeight, y and the
                        ' footer position. The block layout continues from the y present after
                        ' this call, and paperWidth fixes the right-hand phone column.
                        Call DefinePaper2(xPdfPage, "Portrait", paperWidth, paperHeight, y, anotherPageFooterY)
                        row = 0
                        anotherPage = anotherPage + 1
                        ' ReDim Preserve grows gr by one slot and keeps the earlier pages'
                        ' graphics, which the header and footer pass still needs.
                        ReDim Preserve gr(anotherPage)
                        gr(anotherPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(xPdfPage)
                    End If
                    ' y is only ever advanced, so a record's position is the sum of all spacing
                    ' since its page began.
                    y = y + lineBetwnFonts
                    x = spPaperMargin
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.UnitName(UnitIdFromIndex(i))), fontAdmin, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' Moves past the drawn unit name by its measured width plus 30, so the riding
                    ' color follows on the same line. For example, with a margin of 50 and a name
                    ' 120 wide, the color starts at x = 200.
                    x = x + FindPrintLineXSize(Comp.UnitName(UnitIdFromIndex(i)), fontAdmin).Width + 30
                    gr(anotherPage).DrawString("(" & Comp.RidingColor(UnitIdFromIndex(i)) & ")", fontEvtName, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    '=================================================================================================
                    y = y + pdfFontSize1 + blankLines
                    ' The detail line sits pdfFontSize1 + blankLines below the unit line, starting
                    ' back at the margin.
                    x = spPaperMargin
                    indent1 = 30
                    indent2 = 100
                    ' The phone column is placed 200 units in from the right paper edge, so it
                    ' follows the paper width rather than the text to its left.
                    nextBlockX1 = paperWidth - 200
                    ' Individuals get one detail line: slot 1's pony name at margin + 100 and slot
                    ' 1's phone in the right column.
                    x = x + indent2
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.PonyName(UnitIdFromIndex(i), 1)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                    x = nextBlockX1
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderPhone(UnitIdFromIndex(i), 1)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' Leaves pdfFontSize3 + lineBetwnBlocks under the detail line before the next
                    ' record's lineBetwnFonts gap.
                    y = y + pdfFontSize3 + lineBetwnBlocks
                    '=====================================================
                    row = row + 1 'increment record count
                Next i

            Case "Pair"
                fname = "Pairs"
                anotherPage = 0
                row = 999
                ' Worked spacing: on A4 a pair record takes 15 + 18 + 2 + 2 × (12 + 3) = 65, so 10
                ' records use 650 units; on Letter it is 10 + 16 + 2 + 30 = 58, or 580.
                Select Case GlobVar.PaperType
                    Case "A4"
                        pdfFontSize1 = 18 ' special for riders and certain teams
                        pdfFontSize2 = 14 ' typo=13 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 15
                        lineBetwnBlocks = 3
                        blankLines = 2
                    Case "Letter"
                        pdfFontSize1 = 16 ' special for riders and certain teams
                        pdfFontSize2 = 14 ' typo=12 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 10
                        lineBetwnBlocks = 3
                        blankLines = 2
                End Select
                fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
                For i = 1 To (Comp.TotNumTPIs)
                    ' Pairs fit 10 records to a page.
                    If row >= 10 Then
                        xPdfPage = pdfDocument.AddPage
                        Call DefinePaper2(xPdfPage, "Portrait", paperWidth, paperHeight, y, anotherPageFooterY)
                        row = 0
                        anotherPage = anotherPage + 1
                        ReDim Preserve gr(anotherPage)
                        gr(anotherPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(xPdfPage)
                    End If
                    y = y + lineBetwnFonts
                    x = spPaperMargin
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.UnitName(UnitIdFromIndex(i))), fontAdmin, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' As for individuals, the color is placed 30 units past the measured unit
                    ' name.
                    x = x + FindPrintLineXSize(Comp.UnitName(UnitIdFromIndex(i)), fontAdmin).Width + 30
                    gr(anotherPage).DrawString("(" & Comp.RidingColor(UnitIdFromIndex(i)) & ")", fontEvtName, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    '=================================================================================================
                    y = y + pdfFontSize1 + blankLines
                    x = spPaperMargin
                    indent1 = 30
                    indent2 = 170
                    ' Pair columns: rider at margin + 30, pony 170 further right, phone 170 in
                    ' from the right edge.
                    nextBlockX1 = paperWidth - 170
                    ' One line for each pair slot, 1 and 2, each moving y down by the column font
                    ' size plus lineBetwnBlocks.
                    For j = 1 To 2
                        x = spPaperMargin + indent1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                        x = x + indent2
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.PonyName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        x = nextBlockX1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderPhone(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        y = y + pdfFontSize3 + lineBetwnBlocks
                    Next j
                    '=====================================================
                    row = row + 1 'increment record count
                Next i

            Case "Team"
                fname = "Teams"
                anotherPage = 0
                row = 999
                ' Worked spacing for this team layout: on A4 a record takes 15 + 20 + 3 + 6 × (12
                ' + 4) = 134, so 5 records use 670 units; on Letter it is 10 + 16 + 2 + 6 × (12 +
                ' 3) = 118, or 590.
                Select Case GlobVar.PaperType
                    Case "A4"
                        pdfFontSize1 = 20 ' special for riders and certain teams
                        pdfFontSize2 = 16 ' typo=15 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 15
                        lineBetwnBlocks = 4
                        blankLines = 3
                    Case "Letter"
                        pdfFontSize1 = 16 ' special for riders and certain teams
                        pdfFontSize2 = 14 ' typo=12 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 10
                        lineBetwnBlocks = 3
                        blankLines = 2
                End Select
                fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
                For i = 1 To (Comp.TotNumTPIs)
                    ' Team blocks are tall, so only 5 go on a page.
                    If row >= 5 Then
                        xPdfPage = pdfDocument.AddPage
                        Call DefinePaper2(xPdfPage, "Portrait", paperWidth, paperHeight, y, anotherPageFooterY)
                        row = 0
                        anotherPage = anotherPage + 1
                        ReDim Preserve gr(anotherPage)
                        gr(anotherPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(xPdfPage)
                    End If
                    y = y + lineBetwnFonts
                    x = spPaperMargin
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.UnitName(UnitIdFromIndex(i))), fontAdmin, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    x = x + FindPrintLineXSize(Comp.UnitName(UnitIdFromIndex(i)), fontAdmin).Width + 30
                    gr(anotherPage).DrawString("(" & Comp.RidingColor(UnitIdFromIndex(i)) & ")", fontEvtName, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    '===============================================================================
                    y = y + pdfFontSize1 + blankLines
                    x = spPaperMargin
                    ' The Trainer: and Riders: labels are stacked at the margin one column-font
                    ' line apart. y is then stepped back so the first slot row prints level with
                    ' Trainer:.
                    gr(anotherPage).DrawString("Trainer:", fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    y = y + pdfFontSize3
                    gr(anotherPage).DrawString("Riders:", fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                    y = y - pdfFontSize3
                    ' Slot columns start at margin + 60 to clear the labels, pony names 170
                    ' further right, phones 170 in from the right edge.
                    indent1 = 60
                    indent2 = 170
                    nextBlockX1 = paperWidth - 170
                    ' Six slots per team. Slot 1 lands on the Trainer line and is drawn with name
                    ' and phone but no pony; slots 2 to 6 carry all three columns.
                    For j = 1 To 6

                        x = spPaperMargin + indent1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                        x = x + indent2
                        If j <> 1 Then gr(anotherPage).DrawString(ValPrtTxt(Comp.PonyName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        x = nextBlockX1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderPhone(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        y = y + pdfFontSize3 + lineBetwnBlocks
                    Next j
                    'https://stackoverflow.com/questions/28978394/vb-net-how-to-align-print-text-to-the-middle
                    '=====================================================
                    row = row + 1 'increment record count
                Next i
        End Select
        '=================================================================================================================


        lastPageIndex = anotherPage
        ' Headers and footers are drawn only now, when lastPageIndex holds the final count, so
        ' each footer gets its page number and the total. anotherPage is reused as the loop index,
        ' and with no pages added the loop body never runs.
        For anotherPage = 1 To lastPageIndex
            Call WritePaperHeader5(gr(anotherPage), fname, True, True)
            Call WritePaperFooter2(gr(anotherPage), anotherPage, lastPageIndex, paperWidth, paperHeight)
        Next

        ' Saved under Riders, Pairs or Teams, as set by the type branch.
        Call SavePdfDocument(pdfDocument, fname, False)

        ' In auto-test mode a text snapshot of the entry list is also written.
        If tpAutoTest = True Then
            ' ======================================================
            '   Create Test file containing the TPI name list
            ' ======================================================
            Try
                ' A failure to create the folder is only reported in a message box; the method
                ' goes on and still opens the file below.
                Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            '=============================================
            Dim tw As StreamWriter = File.CreateText(spFullPrintFolderName & "03TPI_Info.txt")
            ' The file name is appended directly to spFullPrintFolderName, so that folder string
            ' must already end with a path separator. File.CreateText replaces any earlier file of
            ' that name.
            tw.WriteLine("This file containes a snapshot of the current partisipant list.")
            ' One line per entry holding its unit name. All three types write the same text, and
            ' any other type leaves only the heading line.
            For i = 1 To (Comp.TotNumTPIs)
                Select Case Comp.Type
                    Case "Ind"
                        tw.WriteLine($"{Comp.UnitName(UnitIdFromIndex(i))}")
                    Case "Pair"
                        tw.WriteLine($"{Comp.UnitName(UnitIdFromIndex(i))}")
                    Case "Team"
                        tw.WriteLine($"{Comp.UnitName(UnitIdFromIndex(i))}")
                End Select
            Next i
            ' Closing the writer flushes the buffered lines to the file.
            tw.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same page flow, fonts and spacing as PrintPDFLongNew for individuals and pairs. The team
    ''' block differs: it prints the trainer from TrainerName and TrainerPhone on the Trainer line,
    ''' then five rider slots with rider, pony and phone each.
    ''' </summary>
    Private Sub PrintPDFLongOld()
        '=========================================================================================
        ' Adapting PrintPDFLong for the modular structure
        '
        ' using 12 lines per page instead of 8 with smaller fonts and spacing
        ' moving the global definitions to M1.initialize
        ' replacing all print line coordinates with relative coordinates
        '   for the absolute coordinate dynamic change after every line or record
        '       say x=x+lineBetwnFonts then writing the next line
        '   for the horizontal coordinate y a different way for every line
        '       assigning the absolute value to y directly
        ' Rethingthe need of re-defining y for every line on top (and abandoning x normalization)
        '
        '=========================================================================================
        Dim i, j, xNormal As Integer
        ' Records on the current page; each branch sets it to 999 so the first record opens a
        ' page.
        Dim row As Integer = 0
        Dim t, UnitHeaderY, UnitHeaderForSpacing, x, y, lineBetwnFonts, lineBetwnBlocks, nextBlockX1, nextBlockX2, indent1, indent2 As Integer
        Dim paperHeight, paperWidth, anotherPageFooterY As Integer
        ' Index of the current page in gr; the first added page becomes gr(1), leaving gr(0)
        ' unassigned.
        Dim anotherPage As Integer = 0
        Dim pdfFontSize1 As Integer = 20 ' 14 special for riders and certain teams
        Dim pdfFontSize2 As Integer = 16 ' 12
        Dim pdfFontSize3 As Integer = 12 ' typo=11 fro riders and certain teams
        Dim fname As String
        Dim blankLines, lastPageIndex As Integer
        '========================================================================
        Dim gr() As PdfSharp.Drawing.XGraphics
        ' Pages are added to this document one at a time as the record limits are reached. gr
        ' keeps a drawing surface for each page until headers and footers are done.
        Dim pdfDocument As PdfSharp.Pdf.PdfDocument = New PdfSharp.Pdf.PdfDocument
        Dim xPdfPage As PdfSharp.Pdf.PdfPage
        ' These fonts start at the sizes 20, 16 and 12 and are built again from the per-type sizes
        ' chosen below.
        Dim fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
        '=========================================================================================================
        ' Determine print format for different TPI types
        '=========================================================================================================
        Dim tpType As String = Comp.Type
        ' Any Comp.Type other than Ind, Pair or Team adds no pages, so nothing is drawn before
        ' saving.
        Select Case tpType
            Case "Ind"
                fname = "Riders"
                anotherPage = 0
                row = 999
                ' On A4 an individual record moves y by 12 + 14 + 0 + 12 + 7 = 45 units; on Letter
                ' by 8 + 14 + 0 + 11 + 4 = 37. An unmatched paper type leaves all spacing at 0.
                Select Case GlobVar.PaperType
                    Case "A4"
                        pdfFontSize1 = 14 ' special for riders and certain teams
                        pdfFontSize2 = 12 ' typo=12 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = pdfFontSize3
                        lineBetwnBlocks = 7
                        blankLines = 0
                    Case "Letter"
                        pdfFontSize1 = 14 ' special for riders and certain teams
                        pdfFontSize2 = 12 ' typo=11 fro riders and certain teams
                        pdfFontSize3 = 11 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 8
                        lineBetwnBlocks = 4
                        blankLines = 0
                End Select
                fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
                For i = 1 To (Comp.TotNumTPIs)
                    ' 14 individual records per page; row resets to 0 on each new page.
                    If row >= 14 Then
                        xPdfPage = pdfDocument.AddPage
                        ' The page size, y and footer position are passed with the new page;
                        ' records continue from the y present after the call.
                        Call DefinePaper2(xPdfPage, "Portrait", paperWidth, paperHeight, y, anotherPageFooterY)
                        row = 0
                        anotherPage = anotherPage + 1
                        ' Grows gr by one and keeps the earlier pages' graphics for the final
                        ' header and footer pass.
                        ReDim Preserve gr(anotherPage)
                        gr(anotherPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(xPdfPage)
                    End If
                    y = y + lineBetwnFonts
                    x = spPaperMargin
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.UnitName(UnitIdFromIndex(i))), fontAdmin, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' The riding color follows the unit name at its measured width plus a 30-unit
                    ' gap. The name is measured with the large font, which is the font it is drawn
                    ' in.
                    x = x + FindPrintLineXSize(Comp.UnitName(UnitIdFromIndex(i)), fontAdmin).Width + 30
                    gr(anotherPage).DrawString("(" & Comp.RidingColor(UnitIdFromIndex(i)) & ")", fontEvtName, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    '=================================================================================================
                    y = y + pdfFontSize1 + blankLines
                    x = spPaperMargin
                    indent1 = 30
                    indent2 = 100
                    ' The phone column is anchored 200 units from the right edge; the pony name
                    ' starts 100 in from the margin.
                    nextBlockX1 = paperWidth - 200
                    x = x + indent2
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.PonyName(UnitIdFromIndex(i), 1)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                    x = nextBlockX1
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderPhone(UnitIdFromIndex(i), 1)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    y = y + pdfFontSize3 + lineBetwnBlocks
                    '=====================================================
                    row = row + 1 'increment record count
                Next i

            Case "Pair"
                fname = "Pairs"
                anotherPage = 0
                row = 999
                ' Pairs on A4 take 15 + 18 + 2 + 2 × 15 = 65 per record, or 650 for the 10 that
                ' fit a page; on Letter, 58 per record and 580 a page.
                Select Case GlobVar.PaperType
                    Case "A4"
                        pdfFontSize1 = 18 ' special for riders and certain teams
                        pdfFontSize2 = 14 ' typo=13 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 15
                        lineBetwnBlocks = 3
                        blankLines = 2
                    Case "Letter"
                        pdfFontSize1 = 16 ' special for riders and certain teams
                        pdfFontSize2 = 14 ' typo=12 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 10
                        lineBetwnBlocks = 3
                        blankLines = 2
                End Select
                fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
                For i = 1 To (Comp.TotNumTPIs)
                    ' Ten pair records per page.
                    If row >= 10 Then
                        xPdfPage = pdfDocument.AddPage
                        Call DefinePaper2(xPdfPage, "Portrait", paperWidth, paperHeight, y, anotherPageFooterY)
                        row = 0
                        anotherPage = anotherPage + 1
                        ReDim Preserve gr(anotherPage)
                        gr(anotherPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(xPdfPage)
                    End If
                    y = y + lineBetwnFonts
                    x = spPaperMargin
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.UnitName(UnitIdFromIndex(i))), fontAdmin, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    x = x + FindPrintLineXSize(Comp.UnitName(UnitIdFromIndex(i)), fontAdmin).Width + 30
                    gr(anotherPage).DrawString("(" & Comp.RidingColor(UnitIdFromIndex(i)) & ")", fontEvtName, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    '=================================================================================================
                    y = y + pdfFontSize1 + blankLines
                    x = spPaperMargin
                    indent1 = 30
                    indent2 = 170
                    nextBlockX1 = paperWidth - 170
                    ' Slots 1 and 2 each get a row of rider, pony and phone, stepping y by
                    ' pdfFontSize3 + lineBetwnBlocks.
                    For j = 1 To 2
                        x = spPaperMargin + indent1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                        x = x + indent2
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.PonyName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        x = nextBlockX1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderPhone(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        y = y + pdfFontSize3 + lineBetwnBlocks
                    Next j
                    '=====================================================
                    row = row + 1 'increment record count
                Next i

            Case "Team"
                fname = "Teams"
                anotherPage = 0
                row = 999
                ' Teams on A4 take 15 + 20 + 3 for the name line, then one trainer row and five
                ' rider rows of 12 + 4 each, 134 in all. On Letter it is 10 + 16 + 2 + 6 × 15 =
                ' 118.
                Select Case GlobVar.PaperType
                    Case "A4"
                        pdfFontSize1 = 20 ' special for riders and certain teams
                        pdfFontSize2 = 16 ' typo=15 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 15
                        lineBetwnBlocks = 4
                        blankLines = 3
                    Case "Letter"
                        pdfFontSize1 = 16 ' special for riders and certain teams
                        pdfFontSize2 = 14 ' typo=12 fro riders and certain teams
                        pdfFontSize3 = 12 ' typo=11 fro riders and certain teams
                        lineBetwnFonts = 10
                        lineBetwnBlocks = 3
                        blankLines = 2
                End Select
                fontAdmin = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize1, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontEvtName = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize2, PdfSharp.Drawing.XFontStyle.BoldItalic)
                fontColumns = New PdfSharp.Drawing.XFont(spPaperFontName, pdfFontSize3, PdfSharp.Drawing.XFontStyle.BoldItalic)
                For i = 1 To (Comp.TotNumTPIs)
                    ' Five team records per page.
                    If row >= 5 Then
                        xPdfPage = pdfDocument.AddPage
                        Call DefinePaper2(xPdfPage, "Portrait", paperWidth, paperHeight, y, anotherPageFooterY)
                        row = 0
                        anotherPage = anotherPage + 1
                        ReDim Preserve gr(anotherPage)
                        gr(anotherPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(xPdfPage)
                    End If
                    y = y + lineBetwnFonts
                    x = spPaperMargin
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.UnitName(UnitIdFromIndex(i))), fontAdmin, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    x = x + FindPrintLineXSize(Comp.UnitName(UnitIdFromIndex(i)), fontAdmin).Width + 30
                    gr(anotherPage).DrawString("(" & Comp.RidingColor(UnitIdFromIndex(i)) & ")", fontEvtName, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    '===============================================================================
                    y = y + pdfFontSize1 + blankLines
                    x = spPaperMargin
                    ' Labels sit at the margin, with Riders: one column-font line below Trainer:.
                    ' y then returns to the Trainer: line so the trainer details print beside it.
                    gr(anotherPage).DrawString("Trainer:", fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    y = y + pdfFontSize3
                    gr(anotherPage).DrawString("Riders:", fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                    y = y - pdfFontSize3
                    indent1 = 60
                    indent2 = 170
                    nextBlockX1 = paperWidth - 170
                    x = spPaperMargin + indent1
                    ' Trainer name at margin + 60 and trainer phone 170 in from the right edge,
                    ' then y moves down one slot row.
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.TrainerName(UnitIdFromIndex(i))), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    x = nextBlockX1
                    gr(anotherPage).DrawString(ValPrtTxt(Comp.TrainerPhone(UnitIdFromIndex(i))), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    y = y + pdfFontSize3 + lineBetwnBlocks
                    ' Rider slots 1 to 5, each with rider, pony and phone. On A4 the Riders: label
                    ' is 12 below the trainer row and slot 1 is 12 + 4 = 16 below it.
                    For j = 1 To 5

                        x = spPaperMargin + indent1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft) '+3
                        x = x + indent2
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.PonyName(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        x = nextBlockX1
                        gr(anotherPage).DrawString(ValPrtTxt(Comp.RiderPhone(UnitIdFromIndex(i), j)), fontColumns, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        y = y + pdfFontSize3 + lineBetwnBlocks
                    Next j
                    'https://stackoverflow.com/questions/28978394/vb-net-how-to-align-print-text-to-the-middle
                    '=====================================================
                    row = row + 1 'increment record count
                Next i
        End Select
        '=================================================================================================================


        lastPageIndex = anotherPage
        ' Header and footer pass after all pages exist, so each footer receives both its page
        ' index and lastPageIndex.
        For anotherPage = 1 To lastPageIndex
            Call WritePaperHeader5(gr(anotherPage), fname, True, True)
            Call WritePaperFooter2(gr(anotherPage), anotherPage, lastPageIndex, paperWidth, paperHeight)
        Next

        ' Saved under the name set by the type branch.
        Call SavePdfDocument(pdfDocument, fname, False)

        ' Auto-test mode also writes the entry names to 03TPI_Info.txt in the print folder,
        ' replacing any earlier copy.
        If tpAutoTest = True Then
            ' ======================================================
            '   Create Test file containing the TPI name list
            ' ======================================================
            Try
                Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                ' An error creating the folder is only shown; the file is still created
                ' afterwards.
                MsgBox(ex.Message)
            End Try
            '=============================================
            Dim tw As StreamWriter = File.CreateText(spFullPrintFolderName & "03TPI_Info.txt")
            tw.WriteLine("This file containes a snapshot of the current partisipant list.")
            ' A heading line first, then one unit name per entry in index order.
            For i = 1 To (Comp.TotNumTPIs)
                Select Case Comp.Type
                    Case "Ind"
                        tw.WriteLine($"{Comp.UnitName(UnitIdFromIndex(i))}")
                    Case "Pair"
                        tw.WriteLine($"{Comp.UnitName(UnitIdFromIndex(i))}")
                    Case "Team"
                        tw.WriteLine($"{Comp.UnitName(UnitIdFromIndex(i))}")
                End Select
            Next i
            ' Closes the writer so the lines reach the file.
            tw.Close()
        End If
    End Sub
#End Region
End Class
