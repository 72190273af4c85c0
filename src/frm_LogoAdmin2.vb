Imports System.IO

Public Class frm_LogoAdmin2

    ' Object Arrays and Variables, which are filled in and used throughout the program
    Dim lbl_LogoGroupHeader(3) As Label

    ''' <summary>
    ''' Parallel arrays indexed by the running logo counter j across all three groups.
    ''' </summary>
    Dim gbox_Logo() As GroupBox
    Dim pbox_Logo() As PictureBox

    Dim btn_DelLogo() As Button

    Dim LogoName() As String
    Dim LogoFileName() As String


    ' General Constants for numbers of coulumns, sizes to be used, margins of controls etc.
    Dim NumColumns As Integer = 6   '' Will alsways show NumColumn columnns of Logos.


    ''' <summary>
    ''' The resulting group box is 5 + 150 + 5 = 160 wide and 40 + 150 + 5 = 195 high. Imported
    ''' logos get 35 px more for the delete button.
    ''' </summary>
    Dim gboxLogoWidth As Integer = 150
    Dim gboxLogoHeight As Integer = 150
    Dim gboxDelButtonHeight As Integer = 30

    Dim gboxMarginLeftInside As Integer = 5
    Dim gboxMarginRightInside As Integer = 5
    Dim gboxMarginTopInside As Integer = 40
    Dim gboxMarginBottomInside As Integer = 5
    Dim gboxMarginMiddleInside As Integer = 5

    Dim pnlMarginBetweenCols As Integer = 20
    Dim pnlMarginBetweenRows As Integer = 20

    Private Sub frm_LogoAdmin2_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Main form to be displayed at 100% of the screen space. So users that later increase Windows Text Size will be
        ' able to see this forma at 100%. (Also means the from must be freisizable.
        '
        Me.AutoScroll = True            '' Display AutoSCroll bars if form is bigger than available space
        Me.MinimizeBox = False          '' No maximzie or minimize buttons
        Me.MaximizeBox = False

        ' Adjust the main 'Logos - panel'
        Me.pnl_Logos.AutoScroll = True
        Me.pnl_Logos.BackColor = Color.Azure


        ' Main Heading for this form. It will be adjusted to determine the remainign space there is on the from to display the logos

        ' Heading:
        Me.lbl_Heading.Text = "Select a Logo"
        Me.lbl_Heading.Font = New Drawing.Font("Microsoft Sans Serif", 20, FontStyle.Bold Or FontStyle.Italic)
        Me.lbl_Heading.Location = New Point(20, 20)

        ' Info text

        Me.lbl_InfoText.Text = "Please select a Logo below by clicking on it. It will then be assigned to the PDF document header."
        Me.lbl_InfoText.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        ' Placed 10 px below the heading, whose height follows the 20 pt font set above.
        Me.lbl_InfoText.Location = New Point(20, Me.lbl_Heading.Location.Y + Me.lbl_Heading.Height + 10)


        ' Call procedure to Create all necessary dynamic controls.

        CreateControls()


        ' Adjust teh 'Logos' panel, which is like a container for all the image boxes. 
        ' It is to start at the top left position of the Form always.

        Me.pnl_Logos.Location = New Point(20, 20 + 80)

        ' A logo's group box is as wide as CreateControls makes it, also when there is no logo at
        ' all. Example: 20 + 6 * (160 + 20) + 30 = 1130 px, so the form becomes 1180 px wide.
        Me.pnl_Logos.Width = pnlMarginBetweenCols + (NumColumns) * (gboxMarginLeftInside + gboxLogoWidth + gboxMarginRightInside + pnlMarginBetweenCols) + 30


        ' The Form is to always start in the top left of the screen

        Me.Location = New Point(50, 50)

        ' The form to be as wide as the 'pnlLogos' panel
        Me.Width = Me.pnl_Logos.Width + 50

        ' The 'pnlLogos' panel to be as high as the form is high. But allowing for other controls located on ti befor this panel
        ' 
        Me.pnl_Logos.Height = Me.Height - Me.lbl_InfoText.Location.Y - Me.lbl_InfoText.Height - 80 - 20

        ' Cancel Button
        Me.btn_Cancel.Size = New Size(100, 60)
        ' Right-aligned 40 px in from the form's outer edge.
        Me.btn_Cancel.Location = New Point(Me.Width - Me.btn_Cancel.Width - 40, 20)
        Me.btn_Cancel.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)


    End Sub

    Private Sub frm_LogoAdmin2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Uses index 1 because header 0 does not exist.
        Me.lbl_LogoGroupHeader(1).Focus()

    End Sub

    Private Sub CreateControls()

        ' local Variables:

        Dim j, g As Integer

        Dim NumAllLogos As Integer


        Dim NewLeft As Integer
        Dim NewTop As Integer

        Dim ImageExists As Boolean

        Dim Files As String()

        Dim MissingImportedLogoWasFound As Boolean = False


        ' Always create three. One for each group of logos:
        '
        ' First one: IMGA Official Logos
        ' Second:   Secondary Official Logos
        ' Third:    Importede Logos

        For i As Integer = 1 To 3
            ' Groups are numbered 1 to 3. Slot 0 of lbl_LogoGroupHeader and NumLogos is never
            ' filled.
            lbl_LogoGroupHeader(i) = New Label
            lbl_LogoGroupHeader(i).Font = New Font("Arial", 24, FontStyle.Bold Or FontStyle.Italic)
            lbl_LogoGroupHeader(i).AutoSize = True
            pnl_Logos.Controls.Add(lbl_LogoGroupHeader(i))
        Next

        lbl_LogoGroupHeader(1).Text = "IMGA Official Logos:"
        lbl_LogoGroupHeader(2).Text = "Secondary Official Logos:"
        lbl_LogoGroupHeader(3).Text = "Imported Logos:"


        ' Establish number of Logos in each Directory


        Dim NumLogos(3) As Integer
        Dim Logos() As String

        ' spOfficialLogosFolder is joined without a separator, so it must end with one. GetFiles
        ' throws if the folder is missing, and gives an empty array, not Nothing, for an empty
        ' folder. Only picture files are logos; a folder may also hold others, such as Thumbs.db.
        Logos = Directory.GetFiles(spOfficialLogosFolder + "ImgaOfficialLogos", "*.*").Where(AddressOf IsPicture).ToArray()
        If Logos IsNot Nothing Then
            NumLogos(1) = Logos.Count
        Else
            NumLogos(1) = 0
        End If

        Dim SecondaryLogos() As String

        SecondaryLogos = Directory.GetFiles(spOfficialLogosFolder + "SecondaryOfficialLogos", "*.*").Where(AddressOf IsPicture).ToArray()
        If SecondaryLogos IsNot Nothing Then
            NumLogos(2) = SecondaryLogos.Count
        Else
            NumLogos(2) = 0
        End If

        ' 3. Imported Logos

        Dim ImportedLogoFiles() As String = Nothing
        Dim OneLogo As String = Nothing

        ' ImportedLogoFiles stays Nothing when there are no imported logos, which is why it is
        ' checked for Nothing below.
        For x As Integer = 0 To ImportedLogos.NumImportedLogos - 1
            OneLogo = ImportedLogos.Logo(x)
            ReDim Preserve ImportedLogoFiles(x)
            ImportedLogoFiles(x) = OneLogo
        Next


        If ImportedLogoFiles IsNot Nothing Then
            NumLogos(3) = ImportedLogoFiles.Count
        Else
            NumLogos(3) = 0
        End If


        '' Instantiate dynamic Controls

        NumAllLogos = NumLogos(1) + NumLogos(2) + NumLogos(3)

        ReDim gbox_Logo(NumAllLogos)
        ReDim pbox_Logo(NumAllLogos)
        ReDim btn_DelLogo(NumAllLogos)

        ReDim LogoName(NumAllLogos)
        ReDim LogoFileName(NumAllLogos)


        
        ' We start in upper left corners of the panel
        NewLeft = pnlMarginBetweenCols
        NewTop = pnlMarginBetweenRows

        Files = Nothing

        ' Using For... Next loop, create Groupboxes, which contain the Logos as picture Boxes
        ' In each Group Box we also insert for the third group:
        ' - A delete button
        ' Other buttons can be added depending on need.


        j = 0                       ' Counter for all dynamic controls as we add it.
        g = 0                       ' Counter for Columns

        For i As Integer = 1 To 3

            ' Add each Logo to one of the three different groups:
            If i = 1 Then Files = Logos
            If i = 2 Then Files = SecondaryLogos

            If i = 3 Then Files = ImportedLogoFiles

            NewLeft = pnlMarginBetweenRows

            ' The extra 100 px leaves room above each later group header.
            If i > 1 Then NewTop = NewTop + 100 '' Increase 2nd, 3rd... group header by 100 px, as more instructiosn are to be disaplayed.

            lbl_LogoGroupHeader(i).Location = New Point(NewLeft, NewTop)

            ' Adjust Top for each belwo control to go below the Label
            NewTop = NewTop + lbl_LogoGroupHeader(i).Height + pnlMarginBetweenRows

            ' This guard also keeps the For Each from running over a Nothing Files array in group
            ' 3.
            If NumLogos(i) > 0 Then
                For Each FileName As String In Files

                    ' g is the column number, from 1 to NumColumns. The 7th logo of a group wraps
                    ' to column 1 of the next row, 40 + 150 + 5 + 20 = 215 px lower.
                    g = g + 1   '' Increament Column

                    If g > NumColumns Then
                        g = 1   '' New coulmn begins
                        NewLeft = pnlMarginBetweenCols
                        NewTop = NewTop + gboxMarginTopInside + gboxLogoHeight + gboxMarginBottomInside + pnlMarginBetweenRows
                    End If

                    ' Hyphens in the file name become spaces for the display name. The full path
                    ' is kept separately for selection and deletion.
                    LogoName(j) = Replace(IO.Path.GetFileNameWithoutExtension(FileName), "-", " ")

                    LogoFileName(j) = FileName


                    ' Official logos come straight from a directory listing. Imported logos come
                    ' from a stored list and may point to files that are gone or hold no picture.
                    If File.Exists(FileName) AndAlso IsPicture(FileName) Then
                        ImageExists = True
                    Else
                        ImageExists = False

                    End If

                    ' Keep track of at least one MissingLogo from the Imported Logos, which has no longer 
                    ' a linked image file with it.
                    If (i = 3) Then
                        If ImageExists = False Then
                            MissingImportedLogoWasFound = True
                        End If
                    End If
                    gbox_Logo(j) = New GroupBox
                    ' The index j is stored as text in AccessibleName and parsed back by the click
                    ' handlers. It indexes gbox_Logo, pbox_Logo, btn_DelLogo, LogoName and
                    ' LogoFileName together, so it must stay equal to the slot used in all five
                    ' arrays.
                    gbox_Logo(j).AccessibleName = j
                    gbox_Logo(j).Size = New Size(gboxMarginLeftInside + gboxLogoWidth + gboxMarginRightInside, gboxMarginTopInside + gboxLogoHeight + gboxMarginBottomInside)


                    ' For the 3rd group the group box's height must be increased to allow room for a Delte Button
                    ' to be placed inside the groupbox near it's lower,left corner.

                    If (i = 3) Then gbox_Logo(j).Height = gbox_Logo(j).Height + (gboxMarginMiddleInside + gboxDelButtonHeight)

                    gbox_Logo(j).Location = New Point(NewLeft, NewTop)
                    gbox_Logo(j).BackColor = Color.Azure
                    gbox_Logo(j).TabIndex = j + 1000
                    gbox_Logo(j).Text = LogoName(j)
                    gbox_Logo(j).Font = New Drawing.Font(gbox_Logo(j).Font.FontFamily, 11, FontStyle.Bold Or FontStyle.Italic)

                    ' assign it's Click Procedure, so we know which logo has been selected.

                    If ImageExists Then
                        ' Click handlers are attached only when the image file exists, so a
                        ' missing logo cannot be selected. Its delete button is still wired, so it
                        ' can be removed.
                        AddHandler gbox_Logo(j).Click, AddressOf Handler_gbox_Logo_Click
                    End If
                    ' Add it to the Panel:"pnl_Logos'
                    pnl_Logos.Controls.Add(gbox_Logo(j))

                    ' Create Picturebox and add to the groupbox
                    pbox_Logo(j) = New PictureBox
                    pbox_Logo(j).AccessibleName = j
                    pbox_Logo(j).Location = New Point(gboxMarginLeftInside, gboxMarginTopInside)

                    If ImageExists Then
                        ' A Bitmap loaded from a file keeps that file open while the Bitmap is
                        ' alive.
                        pbox_Logo(j).Size = NewPictureBoxSize2(New Bitmap(IO.Path.GetFullPath(FileName)), New Size(gboxLogoWidth, gboxLogoHeight))
                        pbox_Logo(j).Image = New Bitmap(IO.Path.GetFullPath(FileName))
                    Else
                        pbox_Logo(j).Size = NewPictureBoxSize2(My.Resources.Logo_Not_Found, New Size(gboxLogoWidth, gboxLogoHeight))
                        pbox_Logo(j).Image = My.Resources.Logo_Not_Found
                    End If

                    pbox_Logo(j).BorderStyle = BorderStyle.FixedSingle
                    ' StretchImage does not distort here, because the box was already sized to the
                    ' image's aspect ratio.
                    pbox_Logo(j).SizeMode = PictureBoxSizeMode.StretchImage

                    pbox_Logo(j).TabIndex = j

                    If ImageExists Then
                        AddHandler pbox_Logo(j).Click, AddressOf Handler_pbox_Logo_Click
                    End If
                    gbox_Logo(j).Controls.Add(pbox_Logo(j))


                    ' For 3rd Group: Add the delete button to the group box

                    If i = 3 Then

                        btn_DelLogo(j) = New Button
                        btn_DelLogo(j).AccessibleName = j
                        btn_DelLogo(j).Size = New Drawing.Size(gboxLogoWidth, gboxDelButtonHeight)
                        btn_DelLogo(j).Text = "Delete this Logo"
                        btn_DelLogo(j).Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)

                        ' Apply the standard look, feel and behavior.
                        ApplyButtonStyle(btn_DelLogo(j))

                        ' This puts the button just under the picture area. Example: group box
                        ' height 195 + 35 = 230, and 230 - 5 - 30 = 195 = 40 + 150 + 5.
                        btn_DelLogo(j).Location = New Point(gboxMarginLeftInside, gbox_Logo(j).Height - gboxMarginBottomInside - gboxDelButtonHeight)
                        AddHandler btn_DelLogo(j).Click, AddressOf Handler_btn_DelLogo_Click
                        gbox_Logo(j).Controls.Add(btn_DelLogo(j))

                    End If

                    ' Adjust Left for the control which is the next column from what previous control was located in 
                    ' new Column:
                    NewLeft = NewLeft + gbox_Logo(0).Width + pnlMarginBetweenCols

                    j = j + 1   '' Increament For.... next counter.

                Next
                ' Resetting g makes each group start in its first column.
                g = 0

                NewTop = NewTop + gboxMarginTopInside + gboxLogoHeight + gboxMarginBottomInside + pnlMarginBetweenRows '' go one Row Down.

            Else

                ' Display Message that no logos are around

                lbl_NoLogosFound.Text = "There are currently no imported Logos to display."
                lbl_NoLogosFound.Font = New Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold Or FontStyle.Italic)
                ' A single label serves every group, so it ends up under the last group found
                ' empty.
                lbl_NoLogosFound.Location = New Point(lbl_LogoGroupHeader(i).Location.X, lbl_LogoGroupHeader(i).Location.Y + 50)
                lbl_NoLogosFound.Visible = True

            End If

        Next

        ' Reported once after the loop, however many imported logos are missing.
        If MissingImportedLogoWasFound Then
            Dim Heading As String = "Imported Logos not found"

            Dim MainMsg As String = "One or more previously imported Logos where not found on this computer:" + vbCrLf + vbCrLf
            Dim AdditionalMsg1 As String = "The Imported Logos that where not found are replace with a 'Logo Not Found' symbol." + vbCrLf
            Dim AdditionalMsg2 As String = "The missing Logos must be manually re-imported later again before they can be used."

            gpMsgBox(MainMsg + AdditionalMsg1 + AdditionalMsg2, Heading, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

        End If
    End Sub

    ''' <summary>
    ''' Both the group box and its picture box need this handler, because a click on the picture
    ''' does not reach the group box beneath it.
    ''' </summary>
    Private Sub Handler_gbox_Logo_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim cX As Integer = CType(CType(Sender, GroupBox).AccessibleName, Integer)
        AssignSelectedLogo(cX)

    End Sub

    Private Sub Handler_pbox_Logo_Click(ByVal Sender As Object, ByVal e As EventArgs)

        Dim cX As Integer = CType(CType(Sender, PictureBox).AccessibleName, Integer)
        AssignSelectedLogo(cX)
    End Sub

    Private Sub Handler_btn_DelLogo_Click(sender As Object, e As EventArgs)

        Dim cX As Integer = CInt(CType(sender, Button).AccessibleName)

        Dim Heading As String
        Dim MainMsg As String

        Dim AdditionalMsg1 As String
        Dim AdditionalMsg2 As String
        Dim AdditionalMsg3 As String
        Dim AdditionalMsg4 As String
        Dim AdditionalMsg5 As String

        Heading = "Deleting an Imported Logo"

        MainMsg = "You are about to delete a previously imported Logo." + vbCr + vbCr
        AdditionalMsg1 = "The logo that is to be deleted is called <" + LogoName(cX) + ">." + vbCr + vbCr
        AdditionalMsg2 = "The Logo will only be deleted from SyveVel. The Picture file with the Logo (if it still exists) will not be deleted." + vbCr + vbCr
        AdditionalMsg3 = "If it is needed again it must be re-imported." + vbCr + vbCr
        AdditionalMsg4 = "The Logo's full file name is/was <" + LogoFileName(cX) + ">." + vbCr + vbCr
        AdditionalMsg5 = "Do you want to Delete this Logo? Press Yes or No."


        Dim Ans As DialogResult

        Ans = gpMsgBox(MainMsg + AdditionalMsg1 + AdditionalMsg2 + AdditionalMsg3 + AdditionalMsg4 + AdditionalMsg5, Heading, gpMsgBoxButtons.YesNo, gpMsgBoxIcon.Question, 2)

        If Ans = Windows.Forms.DialogResult.Yes Then
            ' The controls stay in place with a 'deleted' image rather than being removed, so the
            ' indices stored in every other AccessibleName stay valid.
            ImportedLogos.DeleteLogo(LogoFileName(cX))
            Me.pbox_Logo(cX).Size = NewPictureBoxSize2(My.Resources.Logo_Deleted, New Size(gboxLogoWidth, gboxLogoHeight))
            Me.pbox_Logo(cX).Image = My.Resources.Logo_Deleted


            ' Hiding the button prevents the same logo from being deleted twice.
            Me.btn_DelLogo(cX).Visible = False

            ' Removing a handler that was never added, as for a missing logo, does nothing in
            ' .NET, so this is harmless for those entries.
            RemoveHandler Me.gbox_Logo(cX).Click, AddressOf Handler_gbox_Logo_Click
            RemoveHandler Me.pbox_Logo(cX).Click, AddressOf Handler_pbox_Logo_Click

        End If


    End Sub


    Private Sub AssignSelectedLogo(ByVal cX As Integer)

        ' The chosen file name is handed back to the caller through the form's own AccessibleName.
        Me.AccessibleName = LogoFileName(cX)

        ' Write the Logo's file name to the .txt file. 
        ImportedLogos.SaveToFile()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ImportedLogos.SaveToFile()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function NewPictureBoxSize(ByVal pictureFile As String, ByVal maxAllowedSize As Size) As Size
        Dim maxWidth As Integer = maxAllowedSize.Width
        Dim maxHeight As Integer = maxAllowedSize.Height
        '
        Dim bm As Bitmap = New Bitmap(pictureFile)
        bm = My.Resources.Logo_Not_Found
        '
        Dim scaleWidth As Double = maxWidth / bm.Width
        Dim scaleHeight As Double = maxHeight / bm.Height
        Dim scale As Double

        If scaleWidth < scaleHeight Then
            scale = scaleWidth
        Else
            scale = scaleHeight
        End If

        Return New Size(bm.Width * scale, bm.Height * scale)
    End Function

    ''' <summary>
    ''' Returns the largest size that fits maxAllowedSize and keeps the bitmap's aspect ratio, using
    ''' the smaller of the two scale factors. Small images are enlarged too. Example: 300x100 into
    ''' 150x150 gives factors 0.5 and 1.5, so 150x50. A 50x50 image gives 150x150.
    ''' </summary>
    Private Function NewPictureBoxSize2(ByVal _bitmap As Bitmap, ByVal maxAllowedSize As Size) As Size
        Dim maxWidth As Integer = maxAllowedSize.Width
        Dim maxHeight As Integer = maxAllowedSize.Height
        '

        Dim scaleWidth As Double = maxWidth / _bitmap.Width
        Dim scaleHeight As Double = maxHeight / _bitmap.Height
        Dim scale As Double

        If scaleWidth < scaleHeight Then
            scale = scaleWidth
        Else
            scale = scaleHeight
        End If

        Return New Size(_bitmap.Width * scale, _bitmap.Height * scale)
    End Function

    ''' <summary>
    ''' A file is a picture when a Bitmap can be made from it, as frm_LogoAdmin3 tells on import.
    ''' </summary>
    Private Function IsPicture(ByVal FileName As String) As Boolean
        Try
            Using bm As New Bitmap(IO.Path.GetFullPath(FileName))
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
