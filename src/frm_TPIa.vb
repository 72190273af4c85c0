''' <summary>
''' Dialog to add a new participant name or rename an existing one, with the title and help text
''' worded by DisplayTypeSingel and Comp.Type. The caller passes a string array whose element 1
''' holds the mode ("Add" or "Rename") and whose element 2 holds the unit key for Rename, plus the
''' list of names already in use. Load checks the mode, sets fonts and texts, and then lays the
''' controls out from top to bottom, ending with the form height. OK trims the entry, rejects an
''' empty or duplicate name, writes the result into element 2 of the caller's array and returns
''' DialogResult.OK. Cancel returns DialogResult.Cancel and leaves the array untouched.
''' </summary>
Public Class frm_TPIa
    '==========================================================================================================================================
    '
    ' Description : Enter or rename a participant.
    '
    ' Parameter   : ByRef new_Parameter - contains the following parameters:
    '                                     new_Parameter(1) = wrk_Function - "Rename" or "Add"
    '                                     new_Parameter(2) = wrk_UnitName - only required for "Rename"
    '
    '==========================================================================================================================================

    Dim wrk_Parameter() As String
    ''' <summary>
    ''' Names already in use; the uniqueness check reads it from index 1, so element 0 is never
    ''' compared.
    ''' </summary>
    Dim wrk_AllCurrentTPIs() As String

    Public Sub New(ByRef new_Parameter() As String, ByVal new_AllCurrentTPIs() As String)
        ' The InitializeComponent() call is required by the designer
        InitializeComponent()

        wrk_AllCurrentTPIs = new_AllCurrentTPIs
        ' Arrays are reference types, so this field and the caller refer to the same array, and
        ' the name written in btn_OK_Click is visible to the caller.
        wrk_Parameter = new_Parameter

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frm_TPIa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An unknown mode only shows a message, and loading continues; the Select Case below then
        ' sets neither the title nor the text box.
        If wrk_Parameter(1) <> "Rename" And wrk_Parameter(1) <> "Add" Then
            MsgBox("Invalied parameter (" & wrk_Parameter(1) & ") in frm_TPIa_Load")
        End If

        ConfigurePopupWindow(Me, 0, 0)
        Call ConfigureControls()
        Positioncontrols()
    End Sub

    Private Sub ConfigureControls()
        Dim wrkHeaderFont As New System.Drawing.Font(spScreenFontName, 16, FontStyle.Bold Or FontStyle.Italic)
        Dim wrkEntryFont As New System.Drawing.Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
        Dim wrkHTF As New System.Drawing.Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)

        ' Header
        lbl_Header.Font = spPopupWindowHeaderFont


        Me.rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.ReadOnly = True
        rtbox_Info.TabStop = False
        rtbox_Info.Font = wrkHTF
        rtbox_Info.BorderStyle = BorderStyle.None
        Dim text1 As String = "Add the Name of the new " & DisplayTypeSingel(False) & " in the Textbox below." & vbNewLine
        Dim text2 As String = "Then press OK to save." & vbNewLine & vbNewLine
        Dim text3 As String = "If you intend to use both riders name as the Pair Name " &
                      "it is recommenced to only use the rider’s first names (e.g. Peter & John)." & vbNewLine
        Dim text4 As String = "Using their full names will often result in names that are too long to be viewed correctly both online and in documents."
        ' Only "Pair" competitions get the extra advice about using first names; any other type
        ' leaves the designer text in place.
        If Comp.Type = "Ind" Or Comp.Type = "Team" Then
            rtbox_Info.Text = text1 & text2
        ElseIf Comp.Type = "Pair" Then
            rtbox_Info.Text = text1 & text2 & text3 & text4
        End If


        ' Entry
        tbox_TPI.Font = wrkEntryFont


        Select Case wrk_Parameter(1)
            Case "Rename"
                Me.Text = "Rename a " & DisplayTypeSingel(False)
                lbl_Header.Text = "Remane a " & DisplayTypeSingel(False)
                ' In Rename mode element 2 is a key passed to UnitName, and the box is prefilled
                ' with the current name it returns.
                tbox_TPI.Text = UnitName(wrk_Parameter(2))

            Case "Add"
                Me.Text = "Add a " & DisplayTypeSingel(False)
                lbl_Header.Text = "Add a " & DisplayTypeSingel(False)
                tbox_TPI.Text = ""

        End Select

        tbox_TPI.SelectionLength = 0

        ' Buttons
        btn_OK.Font = wrkHeaderFont
        btn_Cancel.Font = wrkHeaderFont

        ApplyButtonStyle(btn_OK)
        ApplyButtonStyle(btn_Cancel)

        btn_OK.Size = New Size(200, 75)
        btn_Cancel.Size = New Size(200, 75)
    End Sub

    Private Sub Positioncontrols()
        ' Heading
        lbl_Header.Location = New System.Drawing.Point(20, 20)

        ' Question
        rtbox_Info.Location = New System.Drawing.Point(20, lbl_Header.Location.Y + lbl_Header.Height + 20)
        ' Setting the width re-wraps the text already set, and the ContentsResized handler updates
        ' the box height before the text box below is positioned from it.
        rtbox_Info.Width = Me.ClientSize.Width - 20 - 20

        ' Text Box
        tbox_TPI.Width = Me.ClientSize.Width / 2
        ' The entry is half the client width and starts at a quarter, so it is centred; e.g.
        ' client width 800 gives width 400 at X 200.
        tbox_TPI.Location = New System.Drawing.Point(Me.ClientSize.Width / 4, rtbox_Info.Location.Y + rtbox_Info.Height + 20)

        ' Buttons
        Dim wrkSpacing As Integer = (Me.ClientSize.Width - btn_OK.Width - btn_Cancel.Width) / 3

        btn_OK.Location = New System.Drawing.Point(wrkSpacing, tbox_TPI.Location.Y + tbox_TPI.Height + 40)
        btn_Cancel.Location = New System.Drawing.Point(Me.ClientSize.Width - wrkSpacing - btn_Cancel.Width, tbox_TPI.Location.Y + tbox_TPI.Height + 40)

        ' Set the hight of this form.
        Dim wrkBorderHight As Integer = SystemInformation.FrameBorderSize.Width
        Dim wrkCaptionHight As Integer = SystemInformation.CaptionHeight

        ' Same formula as the layout above: borders, caption and the bottom of the buttons plus a
        ' 20 px margin.
        Me.Height = wrkBorderHight + wrkCaptionHight + btn_OK.Location.Y + btn_OK.Height + 20 + wrkBorderHight
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' Check that the textbox is not emty.
        If LTrim(RTrim(tbox_TPI.Text)) = "" Then
            Dim wrkTitle As String = "Name Field is Empty"
            Dim wrkText As String = "The name field can not be empty." & vbNewLine & vbNewLine
            Dim wrkfText As String = "Please enter a name or press Cancel."
            gpMsgBox(wrkText & wrkfText, wrkTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
            Exit Sub
        End If

        ' Check that the new name is unique.
        For wrkD = 1 To wrk_AllCurrentTPIs.GetUpperBound(0)
            ' Compared against the trimmed entry.
            If LTrim(RTrim(tbox_TPI.Text)) = wrk_AllCurrentTPIs(wrkD) Then
                Dim wrkTitle As String = "New Name is not Unique"
                Dim wrkText As String = "The new Name must be unique." & vbNewLine & vbNewLine
                Dim wrkfText As String = "Please enter an unique name or press Cancel."
                gpMsgBox(wrkText & wrkfText, wrkTitle, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
                Exit Sub
            End If
        Next

        ' The stored name is the trimmed text.
        wrk_Parameter(2) = LTrim(RTrim(tbox_TPI.Text))
        ' On a modal form, setting DialogResult closes it; the caller should read element 2 only
        ' when OK is returned.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Keeps the height between one font line and the space left above the client bottom minus 10,
    ''' then adds the non-client border difference and 1 px so the text fits without scrolling.
    ''' </summary>
    Private Sub rtbox_Info_ContentsResized(sender As Object, e As ContentsResizedEventArgs) Handles rtbox_Info.ContentsResized
        Dim rtb As RichTextBox = sender
        Dim W As Integer = e.NewRectangle.Width
        Dim H As Integer = e.NewRectangle.Height

        H = Math.Max(H, rtb.Font.Height)
        H = Math.Min(H, Me.ClientSize.Height - 10 - rtb.Top)
        H = H + (rtb.Height - rtb.ClientSize.Height + 1)

        rtb.Height = H
    End Sub
End Class
