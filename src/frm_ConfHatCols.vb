''' <summary>
''' Lets the user edit a numbered list of hat colour rows, each with a name, a short code and a
''' colour, for either the predefined list ("Default" mode) or the current Comp's list ("ThisComp"
''' mode). The constructor stores the mode and a row count. Load checks the mode, fills the heading
''' and info texts, decides how many rows to show, and then CreateControls builds and fills three
''' read-back textboxes per row. Clicking any box in a row opens frm_PreDefCols to pick a
''' replacement entry for that row. Save copies every row back to its source, and Close reports OK
''' if Save was pressed at least once.
''' </summary>
Public Class frm_ConfHatCols


    '   Used to global store number of which controls have been created for the current scenario
    Private NumUsedControls As Integer

    '   Form Save info
    Private ThisFormHaveSavedChanges As Boolean = False

    '   Form Constant
    Private lcMode As String
    ''' <summary>
    ''' Row count used only in "ThisComp" mode; "Default" mode always shows GlobVar.MaxNumLines
    ''' rows.
    ''' </summary>
    Private lcMaxUsedLines As Integer

    '   Form variables
    Private tbox_Name() As TextBox
    ''' <summary>
    ''' These arrays are sized to GlobVar.MaxNumLines + 1 in CreateControls and used from index 1,
    ''' so element 0 stays Nothing.
    ''' </summary>
    Private tbox_ShortCode() As TextBox
    Private tbox_Color() As TextBox

    ''' <summary>
    ''' newMode must be "Default" or "ThisComp", but it is not checked until the form loads.
    ''' </summary>
    Public Sub New(ByVal newMode As String, ByVal newMaxUsedLines As Integer)
        '   This call is required by the Windows Form Designer.
        InitializeComponent()

        '   Add any initialization after the InitializeComponent() call.

        lcMode = newMode
        If lcMode = "ThisComp" Then

        End If

        lcMaxUsedLines = newMaxUsedLines

    End Sub

    ''' <summary>
    ''' NumUsedControls must be set before CreateControls runs, because it bounds that method's row
    ''' loop.
    ''' </summary>
    Private Sub ConfHatCols_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '   Positioning of the Form
        Me.Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), 30)
        ' Lets the form grow to fit the row controls that CreateControls adds later.
        Me.AutoSize = True

        '   Error control: if data is missing, function will be terminated with error message
        If lcMode <> "Default" And lcMode <> "ThisComp" Then
            ' Any other mode stops setup here, so the form shows no rows and no texts.
            Call InternalError(20200428010101)
            Exit Sub
        End If

        '   Apply language
        Call ApplyLanguage()

        '   Position the label
        Me.lbl_Heading.Location = New Point(20, 20)
        Me.tbox_Info.Location = New Point(20, 60)
        ' The info box uses the program-wide screen font settings instead of the fixed Arial used
        ' for the rows.
        Me.tbox_Info.Font = New System.Drawing.Font(spScreenFontName, spScreenFontSize, FontStyle.Regular)
        Me.tbox_Info.Width = 550
        Me.tbox_Info.Height = 100
        Me.tbox_Info.ReadOnly = True
        Me.tbox_Info.TabStop = False
        Me.tbox_Info.BorderStyle = BorderStyle.None

        Select Case lcMode
            Case "Default"
                Call ConfigLeadTextsDafault()
            Case "ThisComp"
                Call ConfigLeadTextsThisComp()
        End Select

        ' In "ThisComp" mode the row count must not exceed GlobVar.MaxNumLines, because the row
        ' arrays are sized by that value. A count of zero creates no rows.
        Select Case lcMode
            Case "Default"
                NumUsedControls = GlobVar.MaxNumLines
            Case "ThisComp"
                NumUsedControls = lcMaxUsedLines
        End Select

        '   Make Controls
        Call CreateControls()

    End Sub

    ''' <summary>
    ''' Function is loading the language
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplyLanguage()

        Me.btn_Save.Text = txtComT001
        Me.btn_Close.Text = txtComT002

    End Sub

    Private Sub ConfigLeadTextsDafault()

        '   Setting the Heading
        Me.Text = txtF31T311
        Me.lbl_Heading.Text = txtF31T312
        Dim Line1 As String = txtF31T313 & vbCrLf & vbCrLf
        Dim Line2 As String = txtF31T301 & vbCrLf & vbCrLf
        Dim Line3 As String = txtF31T302
        Me.tbox_Info.Text = Line1 & Line2 & Line3

    End Sub

    Private Sub ConfigLeadTextsThisComp()

        '   Setting the Heading
        Me.Text = txtF31T321
        Me.lbl_Heading.Text = txtF31T321
        Dim Line1 As String = txtF31T321 & vbCrLf & vbCrLf
        Dim Line2 As String = txtF31T301 & vbCrLf & vbCrLf
        Dim Line3 As String = txtF31T302
        Me.tbox_Info.Text = Line1 & Line2 & Line3

    End Sub

    ''' <summary>
    ''' Creating all controls needed
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateControls()

        Dim i As Integer
        Dim ypos As Integer

        '   X-Positions
        Dim xPos_Name As Integer = 20
        Dim xPos_Color As Integer = 120
        Dim xPos_ShortCode As Integer = 250

        Dim yPos_Start As Integer = 200

        ' ReDim x(N) gives elements 0..N, so MaxNumLines = 10 allows rows 1 to 10 in either mode.
        ReDim tbox_Name(GlobVar.MaxNumLines)
        ReDim tbox_ShortCode(GlobVar.MaxNumLines)
        ReDim tbox_Color(GlobVar.MaxNumLines)


        ypos = yPos_Start
        For i = 1 To NumUsedControls

            '   Text name
            Me.tbox_Name(i) = New TextBox
            ' The row number is stored as text in Name, and Handler_Color_Click parses it back, so
            ' all three boxes of a row carry the same Name.
            Me.tbox_Name(i).Name = CStr(i)
            Me.tbox_Name(i).ReadOnly = True
            Me.tbox_Name(i).TabStop = False
            Me.tbox_Name(i).Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
            Me.tbox_Name(i).Location = New Point(xPos_Name, ypos)
            ' All three boxes share one click handler, so clicking anywhere in a row opens the
            ' chooser for that row.
            AddHandler Me.tbox_Name(i).Click, AddressOf Handler_Color_Click
            AddHandler Me.tbox_Name(i).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(Me.tbox_Name(i))

            '   Colour Panel
            Me.tbox_Color(i) = New TextBox
            Me.tbox_Color(i).Name = CStr(i)
            Me.tbox_Color(i).Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
            Me.tbox_Color(i).Location = New Point(xPos_Color, ypos)
            AddHandler Me.tbox_Color(i).Click, AddressOf Handler_Color_Click
            AddHandler Me.tbox_Color(i).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(Me.tbox_Color(i))

            '   Short Code
            Me.tbox_ShortCode(i) = New TextBox
            Me.tbox_ShortCode(i).Name = CStr(i)
            Me.tbox_ShortCode(i).ReadOnly = True
            Me.tbox_ShortCode(i).TabStop = False
            Me.tbox_ShortCode(i).Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
            Me.tbox_ShortCode(i).Location = New Point(xPos_ShortCode, ypos)
            AddHandler Me.tbox_ShortCode(i).Click, AddressOf Handler_Color_Click
            AddHandler Me.tbox_ShortCode(i).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(Me.tbox_ShortCode(i))

            ' Rows are 50 pixels apart, starting at y = 200.
            ypos = ypos + 50

        Next

        ' With 3 rows at y = 200, 250 and 300, ypos ends at 350 and the height becomes 390.
        Me.Height = ypos + 40

        '   Update the controls with the values
        Select Case lcMode
            Case "Default"
                For i = 1 To NumUsedControls
                    Me.tbox_Name(i).Text = spPreDefHatColSeqName(i)
                    Me.tbox_ShortCode(i).Text = spPreDefHatColSeqShortCode(i)
                    ' A row with an empty name counts as unset, so its colour box takes the form's
                    ' background instead of a stored colour.
                    If spPreDefHatColSeqName(i) = "" Then
                        Me.tbox_Color(i).BackColor = Me.BackColor
                    Else
                        Me.tbox_Color(i).BackColor = spPreDefHatColSeqColour(i)
                    End If
                Next
            Case "ThisComp"
                For i = 1 To NumUsedControls
                    Me.tbox_Name(i).Text = Comp.OSSTPIHatColName(i)
                    Me.tbox_ShortCode(i).Text = Comp.OSSTPIHatColShortCode(i)
                    If Comp.OSSTPIHatColName(i) = "" Then
                        Me.tbox_Color(i).BackColor = Me.BackColor
                    Else
                        Me.tbox_Color(i).BackColor = Comp.OSSTPIHatColor(i)
                    End If
                Next
        End Select

    End Sub

    '********************************************************************************************************************
    ' PURPOSE       Handler for Mouse clicking on a colored textbox
    ' DESCRIPTION
    '               A color dialog is shown to the user, to change color
    '
    Private Sub Handler_Color_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim myForm As frm_PreDefCols
        Dim txt_Name As TextBox
        Dim index As Integer
        Dim NewName(0) As String
        Dim NewShortcode(0) As String
        Dim NewColor(0) As System.Drawing.Color

        ' The sender is always one of the row textboxes, and its Name gives the row index.
        txt_Name = Sender
        index = CInt(txt_Name.Name)

        ' One-element arrays are passed to the chooser, and their first elements are read back
        ' only when it returns OK; otherwise the row is left unchanged.
        myForm = New frm_PreDefCols("Choose", NewName, NewShortcode, NewColor)
        If myForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            tbox_Name(index).Text = NewName(0)
            tbox_ShortCode(index).Text = NewShortcode(0)
            tbox_Color(index).BackColor = NewColor(0)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        myForm.Dispose()

    End Sub

    '********************************************************************************************************************
    ' PURPOSE       Handler for setting mouse-cursor
    ' DESCRIPTION
    '               The procedure is executed when the mouse moves over one of the textboxes
    '
    Private Sub Handler_SetMouse(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        ' Sets the arrow cursor whenever the mouse moves over any row box, including the editable
        ' colour box.
        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click

        Dim ErrorFlag As Boolean
        Dim i As Integer


        ' Only the displayed rows are written back; rows above NumUsedControls keep their previous
        ' values.
        Select Case lcMode
            Case "Default"
                '   Set the values in the Prog-array
                For i = 1 To NumUsedControls
                    spPreDefHatColSeqName(i) = tbox_Name(i).Text
                    spPreDefHatColSeqShortCode(i) = tbox_ShortCode(i).Text
                    spPreDefHatColSeqColour(i) = tbox_Color(i).BackColor
                Next

                '   Save the values
                ReDim xGPColors(NumUsedControls)
                For i = 1 To NumUsedControls
                    xGPColors(i).ColorName = spPreDefHatColSeqName(i)
                    xGPColors(i).ColorShortCode = spPreDefHatColSeqShortCode(i)
                    xGPColors(i).CompR = spPreDefHatColSeqColour(i).R
                    xGPColors(i).CompG = spPreDefHatColSeqColour(i).G
                    xGPColors(i).CompB = spPreDefHatColSeqColour(i).B
                Next
                xWriteColorFile("PreDefHatColSeq.dat", xGPColors, ErrorFlag)

            ' In this mode the values change only in memory on Comp, and nothing is written to a
            ' file here.
            Case "ThisComp"
                '   Set the values in the Prog-array
                For i = 1 To NumUsedControls
                    Comp.OSSTPIHatColName(i) = tbox_Name(i).Text
                    Comp.OSSTPIHatColShortCode(i) = tbox_ShortCode(i).Text
                    Comp.OSSTPIHatColor(i) = tbox_Color(i).BackColor
                Next
        End Select


        '   Update the check-variable
        ThisFormHaveSavedChanges = True

    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click

        ' Setting DialogResult closes the modal form, so the caller gets OK if Save was pressed at
        ' any time during the session and Cancel otherwise.
        If ThisFormHaveSavedChanges = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub

End Class
