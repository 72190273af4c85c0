' Builds a "Master List" PDF of every rider and pony, sorts the units alphabetically by name,
' finds a free slot in the action table, and lays out the input controls for an individual
' competition. Printing walks AllUnitIDs and each rider slot in turn, drawing rows onto one
' XGraphics per page while a single vertical cursor moves down the page. Page headers and footers
' are added in a second pass, once the total page count is known. Sorting rebuilds the unit order
' through ResetUnitIDs, writes the competition file, and refocuses the button of the unit that was
' on screen. Panel creation branches on Comp.Type, and the individual branch fills
' pnl_FormDataInfo with the unit panel, the sub-panels and the nationality panel.
Option Strict Off
Option Explicit On

Imports GemBox.Spreadsheet
Imports GemBox.Spreadsheet.FileFormat
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    'The index of the TPI that is being displayed

    'Required to define the individual TPI numbers


    Private Sub btn_PrintMasterList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintMasterList.Click
        ' Used both as the caption passed to the page header writer and as the name handed to
        ' SavePdfDocument.
        Dim CapTextHead1 As String = "Master List"
        'Pdf-File  Objects:
        Dim pgIndex As Integer = 0, xGraphic() As XGraphics
        Dim page As PdfPage
        Dim doc As New PdfDocument
        'PrintPaper settings:
        Dim myPageMargin As Integer = spPaperMargin
        Dim myTopMargin As Integer, myBottomMargin As Integer
        Dim xPapHt, xPapWd As Integer
        Dim myPgSize As String = "Portrait"
        'Text Areas Horizontal Dimensions:
        Const BigFontSize As Integer = 14, SmallFontSize As Integer = 12

        ' Four fonts in two sizes: bold-italic 14 for the column captions, italic 12 for the
        ' header values, bold-italic 12 for the pony/rider line, and italic 10 for the pony
        ' details line.
        Dim NewFont As New XFont(spPaperFontName, BigFontSize, XFontStyle.BoldItalic)
        Dim NewFontTpi As New XFont(spPaperFontName, SmallFontSize, XFontStyle.Italic)
        Dim NewFontMini2 As New XFont(spPaperFontName, SmallFontSize, XFontStyle.BoldItalic)
        Dim NewFontMini3 As New XFont(spPaperFontName, SmallFontSize - 2, XFontStyle.Italic)

        ' Fixed x-positions of the five header columns (Host, Branch, Type, Event, Class); the
        ' names of these variables do not match the columns they position.
        Dim xLineStart As Integer = 150
        Dim xLineEnd As Integer = 270
        Dim xLineTpiNum As Integer = 360
        Dim xLineRemark As Integer = 480
        Dim xTpiStart As Integer = myPageMargin
        ' Rider text and pony details share this x-position, so both sit in one column to the
        ' right of the pony name.
        Dim xTpiName As Integer = 200
        Dim xMountCat As Integer = xTpiName

        Dim familyHt, pWndLine2Ht, nameplateHt, eventWndHt As Integer
        ' Extra gap added after each rider block, on top of the two measured line heights.
        Dim FamilySep As Integer = 4
        Dim expTPIMountBoxEnd As Integer
        Dim TpiSectionHt As Integer

        Dim jj As Integer
        Dim unID As String, nmplt As String

        ' Despite its name, this flag means "open a new page before the next row"; it is set again
        ' whenever a page fills up.
        Dim firstPage As Boolean = True

        ' Rider slots run 1 to NumRidersInUnit() for every unit, so each unit produces that many
        ' rows.
        For Each unID In AllUnitIDs()
            For jj = 1 To NumRidersInUnit()
                ' A new page is started only when a row is about to be drawn, so the document
                ' never ends with an empty page.
                If firstPage Then
                    'Start a new page
                    firstPage = False
                    page = doc.AddPage()
                    DefinePaper2(page, myPgSize, myTopMargin, myBottomMargin, xPapHt, xPapWd)
                    'Initialize the current vertical line at which to start entering text
                    expTPIMountBoxEnd = xPapHt
                    ' Pages are numbered from 1 and the graphics array is grown by one slot for
                    ' each added page.
                    pgIndex = pgIndex + 1
                    ReDim Preserve xGraphic(pgIndex)
                    xGraphic(pgIndex) = XGraphics.FromPdfPage(page)

                    'Small spacing to print the page header information
                    expTPIMountBoxEnd = expTPIMountBoxEnd + 10

                    'Section Above the Class and Divisions.  This occurs for every division and its class
                    If pgIndex = 1 Then 'Do it when the first TPI is started
                        ' Line heights are measured once, on page 1 only, and reused for every
                        ' page because they depend only on the fonts. TpiSectionHt is the height
                        ' of one rider block and is used to look ahead for page overflow.
                        familyHt = CInt(xGraphic(1).MeasureString("QWERTY", NewFont).Height)
                        pWndLine2Ht = CInt(xGraphic(1).MeasureString("QWERTY", NewFontTpi).Height)
                        nameplateHt = CInt(xGraphic(1).MeasureString("QWERTY", NewFontMini2).Height)
                        eventWndHt = CInt(xGraphic(1).MeasureString("QWERTY", NewFontMini3).Height)
                        TpiSectionHt = nameplateHt + eventWndHt + FamilySep
                    End If

                    'Section Above the Class and Divisions
                    'Print the common header info when page 1 is initialized
                    xGraphic(pgIndex).DrawString(ValPrtTxt("Host"), NewFont, XBrushes.Black, _
                                            myPageMargin, expTPIMountBoxEnd, XStringFormats.TopLeft)
                    ' Each new page repeats the caption row (Host, Branch, Type, Event, Class) and
                    ' then a second row with the current competition's values in the same columns.
                    xGraphic(pgIndex).DrawString(ValPrtTxt("Branch"), NewFont, XBrushes.Black, _
                                            xLineStart, expTPIMountBoxEnd, XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt("Type"), NewFont, XBrushes.Black, _
                                            xLineEnd, expTPIMountBoxEnd, XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt("Event"), NewFont, XBrushes.Black, _
                                            xLineTpiNum, expTPIMountBoxEnd, XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt("Class"), NewFont, XBrushes.Black, _
                                            xLineRemark, expTPIMountBoxEnd, XStringFormats.TopLeft)
                    ' Moves the cursor down one caption line so the value row prints directly
                    ' underneath.
                    expTPIMountBoxEnd = expTPIMountBoxEnd + familyHt


                    xGraphic(pgIndex).DrawString(ValPrtTxt(HostName), NewFontTpi, _
                                                    XBrushes.Black, myPageMargin, expTPIMountBoxEnd, _
                                                    XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt("Mounted Games"), _
                                                    NewFontTpi, XBrushes.Black, xLineStart, expTPIMountBoxEnd, _
                                                    XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt(DisplayTypeAsText(False)), _
                                                    NewFontTpi, XBrushes.Black, xLineEnd, expTPIMountBoxEnd, _
                                                    XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt(EventLevel), _
                                                    NewFontTpi, XBrushes.Black, xLineTpiNum, expTPIMountBoxEnd, _
                                                    XStringFormats.TopLeft)
                    xGraphic(pgIndex).DrawString(ValPrtTxt(ClassLevel), NewFontTpi, XBrushes.Black, _
                                                    xLineRemark, expTPIMountBoxEnd, XStringFormats.TopLeft)
                    ' Leaves 15 points of space between the page header block and the first rider
                    ' row.
                    expTPIMountBoxEnd = expTPIMountBoxEnd + pWndLine2Ht + 15
                End If

                'Print Pony and Rider Name.  Start with pony name because of alphabetic order in RidingClub
                xGraphic(pgIndex).DrawString(ValPrtTxt(PonyName(unID, jj)), NewFontMini2, XBrushes.Black, _
                        xTpiStart, expTPIMountBoxEnd, XStringFormats.TopLeft)
                ' Rider name, licence and club are joined with " / " into one line, drawn in the
                ' same font as the pony name at xTpiName.
                nmplt = RiderName(unID, jj) & " / " & RiderLicence(unID, jj) & " / " & RiderClub(unID, jj)
                xGraphic(pgIndex).DrawString(ValPrtTxt(nmplt), NewFontMini2, XBrushes.Black, _
                                            xTpiName, expTPIMountBoxEnd, XStringFormats.TopLeft)

                ' Each rider block moves the cursor by nameplateHt, then by eventWndHt +
                ' FamilySep, which together equal TpiSectionHt. For example, with heights of 14
                ' and 12 and the gap of 4, each rider takes 30 points.
                expTPIMountBoxEnd = expTPIMountBoxEnd + nameplateHt

                'Print the Event Window text.
                nmplt = PonySex(unID, jj) & " / " & PonyLicence(unID, jj) & " / " & PonyAge(unID, jj) _
                                            & " / " & PonyOwner(unID, jj)
                xGraphic(pgIndex).DrawString(ValPrtTxt(nmplt), NewFontMini3, XBrushes.Black, _
                                            xMountCat, expTPIMountBoxEnd, XStringFormats.TopLeft)

                expTPIMountBoxEnd = expTPIMountBoxEnd + eventWndHt + FamilySep
                ' Looks one block ahead: if another rider block would end past the xPapWd limit,
                ' the next row opens a new page. The current row has already been drawn, so it is
                ' never split across pages.
                If expTPIMountBoxEnd + TpiSectionHt > xPapWd Then
                    firstPage = True
                End If
            Next jj
        Next unID

        'Now write headers and footers on the applicable pages
        xPapHt = pgIndex 'Save the number of pages into a variable
        ' This second pass runs after all rows exist because WritePaperFooter2 receives both the
        ' page number and the total page count.
        For pgIndex = 1 To xPapHt 'Print the common header info for all pages
            WritePaperHeader5(xGraphic(pgIndex), CapTextHead1, True, True)
            WritePaperFooter2(xGraphic(pgIndex), pgIndex, xPapHt, myTopMargin, myBottomMargin)
        Next pgIndex
        ' The document is handed off to be saved only after every page has its header and footer.
        SavePdfDocument(doc, CapTextHead1, False)

        ' Gives focus back to the button of the TPI that is currently displayed.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

    ''' <summary>
    ''' Sorts the units, then writes the competition file so the new order is saved.
    ''' </summary>
    Private Sub btn_Sort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sort.Click
        SortAll2()
        WriteCompFile(sp_CompFileName)
        ' The button is disabled after a sort; nothing in this method enables it again.
        btn_Sort.Enabled = False
    End Sub

    'Sort the IDs by unit name
    Private Sub SortAll2()
        ' Sorts every unit by its upper-cased name, using a bubble sort on two parallel arrays of
        ' names and IDs, then applies the new order. The unit on display is remembered by ID so it
        ' can be refocused at its new index.
        Dim CurrentUnitID As String
        Dim tmpUnitIds() As String, tmpTpiNames() As String
        Dim jj As Integer, tmp1, tmp2 As String
        Dim sortComplete As Boolean

        ' With zero or one unit there is nothing to order, so no reordering, file-independent work
        ' or refocusing happens.
        If TotNumTPIs() >= 2 Then

            'Store the currently displayed TPI
            CurrentUnitID = UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)

            ReDim tmpUnitIds(TotNumTPIs() - 1)
            ReDim tmpTpiNames(TotNumTPIs() - 1)
            For jj = 0 To TotNumTPIs() - 1
                ' Names are upper-cased so that the ordering ignores letter case; the ID array is
                ' filled in the same index order so both arrays stay aligned.
                tmpUnitIds(jj) = UnitIdFromIndex(jj, 0)
                tmpTpiNames(jj) = UnitName(UnitIdFromIndex(jj, 0)).ToUpper
            Next jj

            sortComplete = False
            ' Passes repeat until one full pass makes no swap. For example, "beta","Alpha" becomes
            ' "BETA","ALPHA": the first pass swaps them and the second pass finds no swap, so the
            ' loop ends.
            While sortComplete = False
                sortComplete = True

                ' The loop stops at the second-last index because each step compares jj with jj +
                ' 1.
                For jj = 0 To TotNumTPIs() - 2
                    'If the name is greater than the following, then swap
                    If tmpTpiNames(jj) > tmpTpiNames(jj + 1) Then
                        sortComplete = False
                        'Swap the names
                        tmp1 = tmpTpiNames(jj)
                        tmp2 = tmpTpiNames(jj + 1)
                        tmpTpiNames(jj) = tmp2
                        tmpTpiNames(jj + 1) = tmp1
                        'Swap the UnitIDs
                        tmp1 = tmpUnitIds(jj)
                        tmp2 = tmpUnitIds(jj + 1)
                        tmpUnitIds(jj) = tmp2
                        tmpUnitIds(jj + 1) = tmp1
                    End If
                Next
            End While

            ' Hands the sorted ID list back as the new unit order; index lookups made after this
            ' point use that order.
            ResetUnitIDs(tmpUnitIds)

            'Focus on the newly sorted postion of the same unit
            btn_TpiNum(IndexFromUnitId(CurrentUnitID, 1)).Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first slot along the second dimension of sp_xAction whose Action is empty in row
    ''' 1, searching from index 1 upward, so index 0 is never returned. If every slot is filled, the
    ''' array is grown by one slot and the new last index is returned. For example, with bounds (1,
    ''' 5) and slot 3 empty the result is 3; with all five filled it is 6 and the bounds become (1,
    ''' 6).
    ''' </summary>
    Private Function GetNewActionIndex() As Integer
        Dim kk As Integer
        Dim foundNewIndex As Boolean = False
        Dim newIndex As Integer

        'Loop through the structure and find the first empty space
        For kk = 1 To sp_xAction.GetUpperBound(1)
            ' Only row 1 of the first dimension is checked for an empty slot.
            If sp_xAction(1, kk).Action = "" Then
                newIndex = kk
                foundNewIndex = True
                Exit For
            End If
        Next kk

        If Not foundNewIndex Then
            newIndex = sp_xAction.GetUpperBound(1) + 1
            ' ReDim Preserve may change only the last dimension, so the array's first upper bound
            ' must already be 1; otherwise this statement throws.
            ReDim Preserve sp_xAction(1, newIndex)
        End If

        GetNewActionIndex = newIndex

    End Function

    Private Sub CreateNationalityLabel(ByVal xPos As Integer, ByVal yPos As Integer, _
                                 ByVal width As Integer, ByVal height As Integer, ByVal fontSize As Integer)

    End Sub

    Private Sub CreateNationalityTextBox(ByVal x As Integer, ByVal xPos As Integer, _
                                 ByVal yPos As Integer, ByVal width As Integer)

    End Sub

    Private Sub CreateNationalFlagPictureBox(ByVal x As Integer, ByVal xPos As Integer, _
                                        ByVal yPos As Integer, ByVal width As Integer, ByVal height As Integer)

    End Sub

    Private Sub frm_TPI_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

    End Sub

    ''' <summary>
    ''' Creates the fonts shared by all the panels and passes them to the layout builder that
    ''' matches the competition type.
    ''' </summary>
    Private Sub CreateInputPanels()
        Dim myBorders As BorderStyle = BorderStyle.None
        Dim myBackColor As Color = Color.Beige
        Dim f1 As String = "Microsoft Sans Serif"

        Dim fontDefaultLeftHeaderLabel As New Font(f1, 16, FontStyle.Bold Or FontStyle.Italic)
        Dim fontUnitNameLabel As New Font(f1, 16, FontStyle.Bold Or FontStyle.Italic)
        Dim fontUnitNameTextBox As New Font(f1, 20, FontStyle.Bold Or FontStyle.Italic)
        Dim fontDefaultLabel As New Font(f1, 10, FontStyle.Bold Or FontStyle.Italic)
        Dim fontDefaultTextBox As New Font(f1, 12, FontStyle.Regular)

        ' Only "Ind", "Pair" and "Team" build any controls; any other Comp.Type leaves the form
        ' without input panels.
        Select Case Comp.Type
            Case "Ind" 'Determine if this is for Individual
                CreateControlsInd(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontUnitNameLabel, fontUnitNameTextBox, fontDefaultLabel, fontDefaultTextBox)
                Exit Select
            Case "Pair", "Team"
                CreateControlsPairTeam(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontUnitNameLabel, fontUnitNameTextBox, fontDefaultLabel, fontDefaultTextBox)
                Exit Select
        End Select

    End Sub 'CreateInputPanels

    ''' <summary>
    ''' Sets up the individual-competition layout: labels and editable boxes on pnl2_Unit, hidden
    ''' rider boxes on pnl2_Riders, a call to each sub-panel builder in turn, and finally the
    ''' nationality panel. Control arrays are filled at index 1, because an individual unit has a
    ''' single rider.
    ''' </summary>
    Private Sub CreateControlsInd(ByVal myBorders As System.Windows.Forms.BorderStyle, ByVal myBackColor As System.Drawing.Color, ByVal fontDefaultLeftHeaderLabel As System.Drawing.Font, ByVal fontUnitNameLabel As System.Drawing.Font, ByVal fontUnitNameTextBox As System.Drawing.Font, ByVal fontDefaultLabel As System.Drawing.Font, ByVal fontDefaultTextBox As System.Drawing.Font)
        Dim RiderStartNumWidth As Integer = 62 'Width of Start # text box in both Left and Right panels
        Dim LeftLabelWidthRiders As Integer = 150 'Width of labels in left rider panel
        Dim jj As Integer

        '################ IND #####################
        'Unit Table Setup
        pnl2_Unit.BorderStyle = myBorders
        ' Every panel built here uses the same border style and background colour from
        ' CreateInputPanels, so they look consistent.
        pnl2_Unit.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_Unit)

        'Unit Name
        lbl2_UnitName.Font = fontDefaultLeftHeaderLabel
        lbl2_UnitName.Text = "Rider:"
        ' Labels are AutoSize, so their Height is known once the font is set; the panel height and
        ' the name-label position below depend on that.
        lbl2_UnitName.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitName)

        'Unit Club
        lbl2_UnitClub.Font = fontDefaultLabel
        lbl2_UnitClub.Text = "Club:"
        lbl2_UnitClub.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitClub)

        'Unit Licence
        lbl2_RiderLicence.Font = fontDefaultLabel
        lbl2_RiderLicence.Text = "Licence:"
        lbl2_RiderLicence.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_RiderLicence)

        'Rider Born on
        lbl2_RiderAge.Font = fontDefaultLabel
        lbl2_RiderAge.Text = "Age/Born:"
        lbl2_RiderAge.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_RiderAge)

        'Unit Colour
        lbl2_UnitColor.Font = fontDefaultLabel
        lbl2_UnitColor.Text = "Riding Colour:"
        lbl2_UnitColor.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitColor)

        'Unit Phone
        lbl2_UnitPhone.Font = fontDefaultLabel
        lbl2_UnitPhone.Text = "Phone:"
        lbl2_UnitPhone.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitPhone)

        'Unit Email
        lbl2_UnitEmail.Font = fontDefaultLabel
        lbl2_UnitEmail.Text = "Email:"
        lbl2_UnitEmail.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitEmail)

        'Rider Height
        lbl2_RiderHeight.Font = fontDefaultLabel
        lbl2_RiderHeight.Text = "Height:"
        lbl2_RiderHeight.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_RiderHeight)

        'Rider Weight
        lbl2_RiderWeight.Font = fontDefaultLabel
        lbl2_RiderWeight.Text = "Weight:"
        lbl2_RiderWeight.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_RiderWeight)

        'Now create start # box
        'Start # Text Box

        tbox2_RiderStartNum(1) = New TextBox
        ' The start-number box is display-only: ReadOnly stops edits and TabStop = False keeps it
        ' out of keyboard navigation.
        tbox2_RiderStartNum(1).Font = fontUnitNameTextBox
        tbox2_RiderStartNum(1).Width = RiderStartNumWidth
        tbox2_RiderStartNum(1).ReadOnly = True
        tbox2_RiderStartNum(1).TabStop = False
        tbox2_RiderStartNum(1).TextAlign = HorizontalAlignment.Center
        pnl2_Unit.Controls.Add(tbox2_RiderStartNum(1))

        'Unit Name
        tbox2_UnitName.Name = "UnitName.1"
        tbox2_UnitName.Font = fontUnitNameTextBox
        AddHandler tbox2_UnitName.MouseDown, AddressOf Handler_tbox_Unit_MouseDown
        AddHandler tbox2_UnitName.KeyPress, AddressOf Handler_tbox_Unit_KeyPress
        pnl2_Unit.Controls.Add(tbox2_UnitName)

        'Unit Color
        tbox2_UnitColor.Name = "UnitColor.1"
        tbox2_UnitColor.Font = fontDefaultTextBox
        AddHandler tbox2_UnitColor.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitColor.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitColor.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitColor)

        'Unit Club
        tbox2_UnitClub.Name = "UnitClub.1"
        tbox2_UnitClub.Font = fontDefaultTextBox
        AddHandler tbox2_UnitClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitClub)

        'Unit Licence
        tbox2_RiderLicence(1) = New TextBox
        ' Here the "." & 1 concatenation yields the same "Field.1" form that the other boxes spell
        ' out literally.
        tbox2_RiderLicence(1).Name = "RiderLicence." & 1
        tbox2_RiderLicence(1).Font = fontDefaultTextBox
        AddHandler tbox2_RiderLicence(1).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderLicence(1).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderLicence(1).Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_RiderLicence(1))

        'Rider Age
        tbox2_RiderAge(1) = New TextBox
        tbox2_RiderAge(1).Name = "RiderAge." & 1
        tbox2_RiderAge(1).Font = fontDefaultTextBox
        AddHandler tbox2_RiderAge(1).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderAge(1).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderAge(1).Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_RiderAge(1))


        'Unit Phone
        tbox2_UnitPhone.Name = "UnitPhone.1"
        tbox2_UnitPhone.Font = fontDefaultTextBox
        AddHandler tbox2_UnitPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitPhone)

        'Unit Email
        tbox2_UnitEmail.Name = "UnitEmail.1"
        tbox2_UnitEmail.Font = fontDefaultTextBox
        AddHandler tbox2_UnitEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitEmail)

        'Rider Height
        tbox2_RiderHeight(1) = New TextBox()
        tbox2_RiderHeight(1).Name = "RiderHeight." & 1
        tbox2_RiderHeight(1).Font = fontDefaultTextBox
        AddHandler tbox2_RiderHeight(1).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderHeight(1).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderHeight(1).Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_RiderHeight(1))

        'Rider Weight
        tbox2_RiderWeight(1) = New TextBox()
        tbox2_RiderWeight(1).Name = "RiderWeight." & 1
        tbox2_RiderWeight(1).Font = fontDefaultTextBox
        AddHandler tbox2_RiderWeight(1).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderWeight(1).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderWeight(1).Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_RiderWeight(1))

        'Not on the UnitTable Tab
        tbox2_RiderName(1) = New TextBox()
        pnl2_Riders.Controls.Add(tbox2_RiderName(1))
        tbox2_RiderName(1).Visible = False

        tbox2_RiderClub(1) = New TextBox()
        pnl2_Riders.Controls.Add(tbox2_RiderClub(1))
        tbox2_RiderClub(1).Visible = False

        tbox2_RiderPhone(1) = New TextBox()
        pnl2_Riders.Controls.Add(tbox2_RiderPhone(1))
        tbox2_RiderPhone(1).Visible = False

        tbox2_RiderEmail(1) = New TextBox()
        pnl2_Riders.Controls.Add(tbox2_RiderEmail(1))
        tbox2_RiderEmail(1).Visible = False

        ' The unit panel is just tall enough for the name box, a 2-point gap, and one
        ' label-plus-box row, with 5 points of padding at top and bottom.
        pnl2_Unit.Height = 5 + tbox2_UnitName.Height + 2 + _
                                   lbl2_UnitColor.Height + tbox2_UnitColor.Height + 5

        ' Places the "Rider:" label so its bottom lines up 5 points above the end of the
        ' label-plus-box row. For example, with a colour label of 16, a colour box of 20 and a
        ' name label of 26, y = 2 + 16 + 25 - 26 - 5 = 12.
        lbl2_UnitName.Location = New Point(5, 2 + lbl2_UnitColor.Height + 1 * (tbox2_UnitColor.Height + 5) - lbl2_UnitName.Height - 5)

        ' The sub-panels are built in this fixed sequence, each with the same border, colour and
        ' fonts.
        CreateTrainerPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        CreatePoniesPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        CreateParentsPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        CreateGroomsPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        CreatePartyPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        CreateAssRefPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        CreateAddInfoPanel(myBorders, myBackColor, fontDefaultLeftHeaderLabel, fontDefaultLabel, fontDefaultTextBox)

        'Handles the Nationality
        pnl2_NationalFlag.BorderStyle = myBorders
        pnl2_NationalFlag.BackColor = myBackColor
        pnl_FormDataInfo.Controls.Add(pnl2_NationalFlag)

        ' Two flag picture/text pairs are created so both array slots are filled, although only
        ' pair 1 is positioned and shown below.
        For jj = 1 To 2
            pbox2_NationalFlag(jj) = New PictureBox()
            pbox2_NationalFlag(jj).Size = New Size(143, 84)
            pbox2_NationalFlag(jj).BorderStyle = BorderStyle.FixedSingle
            pbox2_NationalFlag(jj).SizeMode = PictureBoxSizeMode.StretchImage
            pnl2_NationalFlag.Controls.Add(pbox2_NationalFlag(jj))

            tbox2_NationalFlag(jj) = New TextBox()
            tbox2_NationalFlag(jj).Name = "Nationality." & jj
            tbox2_NationalFlag(jj).Font = fontDefaultTextBox
            ' This width of 150 stays only on box 2; box 1 is resized to match its picture below.
            tbox2_NationalFlag(jj).Width = LeftLabelWidthRiders

            AddHandler tbox2_NationalFlag(jj).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_NationalFlag(jj).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_NationalFlag(jj).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_NationalFlag.Controls.Add(tbox2_NationalFlag(jj))
        Next

        lbl2_NationalFlag.Visible = False
        pbox2_NationalFlag(1).Location = New Point(5, 5)
        ' Puts the nationality box 5 points under its flag, so with the flag at (5, 5) and a
        ' height of 84 the box starts at y = 94.
        tbox2_NationalFlag(1).Location = New Point(pbox2_NationalFlag(1).Location.X, _
                                                   pbox2_NationalFlag(1).Location.Y + _
                                                   pbox2_NationalFlag(1).Height + 5)
        tbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width

        pbox2_NationalFlag(2).Visible = False
        tbox2_NationalFlag(2).Visible = False
        ' The panel is sized around pair 1 with 5 points of padding: a flag width of 143 gives a
        ' panel width of 153.
        pnl2_NationalFlag.Width = tbox2_NationalFlag(1).Location.X + tbox2_NationalFlag(1).Width + 5
        pnl2_NationalFlag.Height = tbox2_NationalFlag(1).Location.Y + _
                                            tbox2_NationalFlag(1).Height + 5
        ' The whole nationality panel is created and sized but left hidden.
        pnl2_NationalFlag.Visible = False

    End Sub

End Class
