Imports System.Drawing.Imaging

Public Class frm_LogoAdmin3

    ' variables
    Dim pboxMaxAllowedWidth As Integer = 200
    Dim pboxMaxAllowedHeight As Integer = 200


#Region "     OnLoad"

    Private Sub frm_LogoAdmin3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'set some properties
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        ' The image is stretched to the box, so the box itself is resized to the image's aspect
        ' ratio to avoid distortion.
        pbox_NewLogo.SizeMode = PictureBoxSizeMode.StretchImage

        ' set the lbl_Heading texts
        lbl_Heading.Text = "Import a New Logo"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(30, 25)

        ' configure the info box
        Call ConfigureInfoBox()

        ' configure the save and close button
        Call ConfigureButtons()

        'calc the form size
        Me.Width = btn_SaveClose.Location.X + btn_SaveClose.Width + 40
        ' Both sizes use positions set by ConfigureButtons, so this must stay after that call.
        Me.Height = tbox_NewLogoName.Location.Y + tbox_NewLogoName.Height + 50

    End Sub

    Private Sub ConfigureInfoBox()

        ' define the textbox rtb_InfoText properties [set all, one is overwritten by properties editor]
        rtb_InfoText.ReadOnly = True
        rtb_InfoText.TabStop = False
        rtb_InfoText.BackColor = Me.BackColor
        rtb_InfoText.BorderStyle = BorderStyle.None

        ' fonts
        Dim rtb_Fetter As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim rtb_Normal As New Font("Arial", 10, FontStyle.Regular)

        ' set some texts
        Dim textHead As String = ""           ' define an empty string
        textHead &= "Instructions" & vbNewLine & vbNewLine
        ' This is measured before the numbered steps are appended, so it marks where the heading
        ' ends and the normal text starts.
        Dim lenTextHead As Integer = Len(textHead)
        textHead &= "1) Obtain a Image file with your Logo." & vbNewLine & vbNewLine
        textHead &= "2) Save the Image file somewhere inside your 'My Documents' folder." & vbNewLine & vbNewLine
        textHead &= "3) Select the Image file using the button labelled 'Select your new Logo'." & vbNewLine
        textHead &= "   The new Logo will be assigned the same name the Image file has." & vbNewLine & vbNewLine
        textHead &= "4) Save and Close." & vbNewLine & vbNewLine
        textHead &= "5) You will now be able to select the new Logo as it is displayed together with all the other Logos." & vbNewLine & vbNewLine & vbNewLine
        textHead &= "Please Note!" & vbNewLine
        textHead &= "If you are not able to see your Image file in the file list then you may have to convert it to a supported file format." & vbNewLine
        textHead &= "Supported Image formats are BMP, GIF, JPG, PNG & TIFF."
        rtb_InfoText.Text = textHead         ' define the text in the text box

        ' set the properties of the different parts of the text
        rtb_InfoText.Select(0, lenTextHead - 2)  ' define the text selection
        rtb_InfoText.SelectionFont = rtb_Fetter  ' fettemize
        ' This selection starts right after the heading and is given the whole text length, so it
        ' reaches the end of the text.
        rtb_InfoText.Select(lenTextHead, Len(rtb_InfoText.Text)) ' define the text selection
        rtb_InfoText.SelectionFont = rtb_Normal  ' normal font for the rest of the text

    End Sub

    Private Sub ConfigureButtons()

        Dim btn_font As New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim btn_size As New Size(200, 50)

        ' Configure all the buttons
        btn_SaveClose.Font = btn_font
        btn_SaveClose.Size = btn_size
        ' Every later control is placed relative to the one before it, so the order of these
        ' blocks matters.
        btn_SaveClose.Location = New Point(rtb_InfoText.Location.X + rtb_InfoText.Width + 50, 20)

        btn_CancelClose.Font = btn_font
        btn_CancelClose.Size = btn_size
        btn_CancelClose.Location = New Point(btn_SaveClose.Location.X, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)

        btn_OpenFileDialog.Font = btn_font
        btn_OpenFileDialog.Size = btn_size
        btn_OpenFileDialog.Location = New Point(btn_CancelClose.Location.X, btn_CancelClose.Location.Y + btn_CancelClose.Height + 20)

        pbox_NewLogo.BorderStyle = BorderStyle.FixedSingle
        ' The box starts at the full maximum size and is shrunk when a picture is loaded.
        pbox_NewLogo.Size = New Size(pboxMaxAllowedWidth, pboxMaxAllowedHeight)
        pbox_NewLogo.Location = New Point(btn_OpenFileDialog.Location.X, btn_OpenFileDialog.Location.Y + btn_OpenFileDialog.Height + 20)

        ' Stays empty until a picture loads; it shows the name the new logo will get.
        tbox_NewLogoName.Text = Nothing
        tbox_NewLogoName.ReadOnly = True
        tbox_NewLogoName.TabStop = False
        tbox_NewLogoName.Location = New Point(pbox_NewLogo.Location.X, pbox_NewLogo.Location.Y + pbox_NewLogo.Height + 20)
        ' Matches the widest possible preview so the name lines up with the picture.
        tbox_NewLogoName.Width = pboxMaxAllowedWidth

    End Sub

#End Region

#Region "     Buttons"

    Private Sub btn_OpenFileDialog_Click(sender As Object, e As EventArgs) Handles btn_OpenFileDialog.Click

        ' http://vb.net-informations.com/communications/vb-open-file-dialog.htm
        ' http://vb.net-informations.com/communications/vb-open-file-dialog-multiple.htm

        ' set the right filter and display the directory
        Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
        Dim sCodecs As String = ""
        Dim codec As ImageCodecInfo
        For Each codec In codecs
            ' Each FilenameExtension is already a ';'-separated pattern list, so joining them
            ' gives one filter. Only formats that have an installed encoder are offered.
            sCodecs &= codec.FilenameExtension.ToLower & ";"
        Next
        ofd_SelectFile.FileName = ""    ' clear the dialog box text box
        ofd_SelectFile.Filter = "All Commen Picture files|" & sCodecs

        ' define the initial dir to be displayed, default = MyDocs
        ofd_SelectFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' autotest
        If tpAutoTest = True Then
            ofd_SelectFile.InitialDirectory = "D:\MyData\Documents\2 Autotest\" & sp_thisGP_VersionReleaseFix & "\6 Input"
        End If

        ' display the open file dialog and check that one is selected
        If ofd_SelectFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' store the selected Image file's with path, keeping the one shown until this one is read
            Dim previousFile As String = Me.AccessibleDescription
            Me.AccessibleDescription = ofd_SelectFile.FileName
            ' try to display the selected Image file as Bitmap
            Try
                ' create a new bitmap from the selected file
                Dim bm As New Bitmap(Me.AccessibleDescription)

                ' calculate the ratios of the image sizes and max allowed sizes
                Dim ratioWidth As Double = pboxMaxAllowedWidth / bm.Width
                ' Both ratios scale the image into the 200 x 200 box, and a small image is scaled
                ' up.
                Dim ratioHeigth As Double = pboxMaxAllowedHeight / bm.Height

                ' find the smallest ratio
                Dim ratio As Double
                ' The smaller ratio keeps both sides inside the box. For example, a 400 x 100
                ' image gives 0.5 and 2.0; with 0.5 the preview becomes 200 x 50.
                If ratioWidth < ratioHeigth Then
                    ratio = ratioWidth
                Else
                    ratio = ratioHeigth
                End If

                ' calculate the new picturebox size
                pbox_NewLogo.Size = New Size(CInt(bm.Width * ratio), CInt(bm.Height * ratio))

                ' set bm as the new picture for the picture box
                Dim oldImage As Image = pbox_NewLogo.Image
                pbox_NewLogo.Image = bm
                If oldImage IsNot Nothing Then oldImage.Dispose()

                ' save the file name to the text box
                tbox_NewLogoName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.AccessibleDescription)

            Catch ex As Exception
                Me.AccessibleDescription = previousFile
                Dim MsgTitle As String = "Invalid Picture File"
                Dim MsgText1 As String = "The File you selected does not contain a valid Picture or its extension is either wrong or missing." & vbNewLine & vbNewLine
                Dim MsgText2 As String = "Please select another Picture File before Saving, or press Cancel."
                gpMsgBox(MsgText1 & MsgText2, MsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            End Try
        End If

    End Sub

    Private Sub btn_SaveClose_Click(sender As Object, e As EventArgs) Handles btn_SaveClose.Click

        ' first some initial error handling
        If String.IsNullOrEmpty(Me.AccessibleDescription) Then
            Dim MsgTitle As String = "No Logo Selected"
            Dim MsgText1 As String = "You have not selected a Picture File." & vbNewLine & vbNewLine
            Dim MsgText2 As String = "Please select a Picture File before Saving, or press Cancel."
            gpMsgBox(MsgText1 & MsgText2, MsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        Dim imported As Boolean = False
        ' Matches on the exact full path string, so the same picture stored under another path
        ' counts as new.
        For i As Integer = 0 To ImportedLogos.NumImportedLogos - 1
            If Me.AccessibleDescription = ImportedLogos.Logo(i) Then
                imported = True
                Exit For
            End If
        Next

        If imported = True Then
            ' this logo is already Imported
            Dim MsgTitle As String = "Logo already Imported"
            Dim MsgLine1 As String = "This Logo is already imported." & vbNewLine & vbNewLine
            Dim MsgLine2 As String = "Please select another one, or press Cancel."
            gpMsgBox(MsgLine1 & MsgLine2, MsgTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        ' insert the new imported logo into the ImportedLogos variables and file
        ImportedLogos.InsertAsFirstLogo(Me.AccessibleDescription)
        ' The in-memory list is updated first, so the file is written with the new logo included.
        ImportedLogos.SaveToFile()

        ' save and close Me
        Me.Close()

    End Sub

    Private Sub btn_CancelClose_Click(sender As Object, e As EventArgs) Handles btn_CancelClose.Click

        ' clear the accessible name
        Me.AccessibleName = Nothing
        ' clear the selected file
        Me.AccessibleDescription = Nothing

        ' close the form
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

#End Region



End Class
