''' <summary>
''' The predefined (named) colours, rows 1 to spNumPreDefCols. "Config" edits the names, short codes
''' and colours and writes PreDefColors.dat on Save; a colour is picked with frm_NamedColors.
''' "Choose" returns the clicked colour in element 0 of the caller's three arrays with
''' DialogResult OK.
''' </summary>
Public Class frm_PreDefCols

    '   Form Save info
    Private ThisFormHaveSavedChanges As Boolean = False

    '   Form Constant
    Private lcMode As String

    '   The caller's arrays; only element 0 is written, and only in "Choose" mode.
    Private wrk_Name() As String
    Private wrk_ShortCode() As String
    Private wrk_Color() As System.Drawing.Color

    '   Form variables
    Private tbox_Name() As TextBox
    Private tbox_ShortCode() As TextBox
    Private tbox_Color() As TextBox

    Public Sub New(ByVal newMode As String, ByVal newName() As String, ByVal newShortCode() As String, ByVal newColor() As System.Drawing.Color)
        '   This call is required by the Windows Form Designer.
        InitializeComponent()

        '   Add any initialization after the InitializeComponent() call.
        lcMode = newMode
        wrk_Name = newName
        wrk_ShortCode = newShortCode
        wrk_Color = newColor

    End Sub

    Private Sub PreDefCols_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '   Positioning of the Form
        Me.Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), 30)

        If lcMode <> "Config" And lcMode <> "Choose" Then
            Call InternalError(20261214010101)
            Exit Sub
        End If

        Call ApplyLanguage()

        Me.lbl_Heading.Location = New Point(20, 20)
        Me.tbox_Info.Location = New Point(20, 60)
        Me.tbox_Info.Font = New System.Drawing.Font(spScreenFontName, spScreenFontSize, FontStyle.Regular)
        Me.tbox_Info.Width = 550
        Me.tbox_Info.Height = 100
        Me.tbox_Info.ReadOnly = True
        Me.tbox_Info.TabStop = False
        Me.tbox_Info.BorderStyle = BorderStyle.None

        ' Only the editor saves; a choice is returned by clicking a row.
        Me.btn_Save.Visible = (lcMode = "Config")

        Call CreateControls()

    End Sub

    Private Sub ApplyLanguage()

        Me.Text = txtF00T225
        Me.lbl_Heading.Text = txtF00T225
        Me.btn_Save.Text = txtComT001
        If lcMode = "Config" Then
            Me.btn_Close.Text = txtComT002
            Me.tbox_Info.Text = "Type a name and a short code for each colour, and click the colour box to choose its colour." & vbCrLf & vbCrLf &
                "A row with no name is not used." & vbCrLf & vbCrLf & "Press Save to keep the colours."
        Else
            Me.btn_Close.Text = txtComT011
            Me.tbox_Info.Text = "Click a colour to choose it."
        End If

    End Sub

    ''' <summary>
    ''' One row of name, colour and short code per predefined colour.
    ''' </summary>
    Private Sub CreateControls()

        Dim i As Integer
        Dim ypos As Integer

        '   X-Positions
        Dim xPos_Name As Integer = 20
        Dim xPos_Color As Integer = 250
        Dim xPos_ShortCode As Integer = 380

        Dim yPos_Start As Integer = 200

        ReDim tbox_Name(spNumPreDefCols)
        ReDim tbox_ShortCode(spNumPreDefCols)
        ReDim tbox_Color(spNumPreDefCols)

        ypos = yPos_Start
        For i = 1 To spNumPreDefCols

            '   Text name
            Me.tbox_Name(i) = New TextBox
            ' The three boxes of a row carry the row number as their Name.
            Me.tbox_Name(i).Name = CStr(i)
            Me.tbox_Name(i).Width = 210
            Me.tbox_Name(i).Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
            Me.tbox_Name(i).Location = New Point(xPos_Name, ypos)
            Me.tbox_Name(i).Text = spPreDefColName(i)
            Me.Controls.Add(Me.tbox_Name(i))

            '   Colour Panel
            Me.tbox_Color(i) = New TextBox
            Me.tbox_Color(i).Name = CStr(i)
            Me.tbox_Color(i).ReadOnly = True
            Me.tbox_Color(i).TabStop = False
            Me.tbox_Color(i).Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
            Me.tbox_Color(i).Location = New Point(xPos_Color, ypos)
            ' An empty name marks an unused slot, so its colour box takes the form's background.
            If spPreDefColName(i) = "" Then
                Me.tbox_Color(i).BackColor = Me.BackColor
            Else
                Me.tbox_Color(i).BackColor = spPreDefColColour(i)
            End If
            AddHandler Me.tbox_Color(i).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(Me.tbox_Color(i))

            '   Short Code
            Me.tbox_ShortCode(i) = New TextBox
            Me.tbox_ShortCode(i).Name = CStr(i)
            Me.tbox_ShortCode(i).Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
            Me.tbox_ShortCode(i).Location = New Point(xPos_ShortCode, ypos)
            Me.tbox_ShortCode(i).Text = spPreDefColShortCode(i)
            Me.Controls.Add(Me.tbox_ShortCode(i))

            If lcMode = "Config" Then
                AddHandler Me.tbox_Color(i).Click, AddressOf Handler_Color_Click
            Else
                ' In "Choose" mode the whole row is a read-only button.
                Me.tbox_Name(i).ReadOnly = True
                Me.tbox_Name(i).TabStop = False
                Me.tbox_ShortCode(i).ReadOnly = True
                Me.tbox_ShortCode(i).TabStop = False
                AddHandler Me.tbox_Name(i).Click, AddressOf Handler_Choose_Click
                AddHandler Me.tbox_Color(i).Click, AddressOf Handler_Choose_Click
                AddHandler Me.tbox_ShortCode(i).Click, AddressOf Handler_Choose_Click
                AddHandler Me.tbox_Name(i).MouseMove, AddressOf Handler_SetMouse
                AddHandler Me.tbox_ShortCode(i).MouseMove, AddressOf Handler_SetMouse
            End If

            ypos = ypos + 40

        Next

    End Sub

    '********************************************************************************************************************
    ' PURPOSE       "Choose" mode: a click on a used row returns that colour to the caller
    '
    Private Sub Handler_Choose_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim index As Integer = CInt(CType(Sender, TextBox).Name)

        ' An unused slot has nothing to return.
        If spPreDefColName(index) = "" Then Exit Sub

        wrk_Name(0) = spPreDefColName(index)
        wrk_ShortCode(0) = spPreDefColShortCode(index)
        wrk_Color(0) = spPreDefColColour(index)
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    '********************************************************************************************************************
    ' PURPOSE       "Config" mode: a click on a colour box lets the user pick a named colour for that row
    '
    Private Sub Handler_Color_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim index As Integer = CInt(CType(Sender, TextBox).Name)
        Dim NewName(0) As String
        Dim NewColor(0) As System.Drawing.Color

        Dim myForm As New frm_NamedColors(NewName, NewColor)
        If myForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            tbox_Color(index).BackColor = NewColor(0)
            ' A new row takes the colour's own name until the user types another.
            If tbox_Name(index).Text.Trim = "" Then tbox_Name(index).Text = NewName(0)
        End If
        myForm.Dispose()

    End Sub

    Private Sub Handler_SetMouse(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click

        Dim ErrorFlag As Boolean
        Dim i As Integer
        Dim xCol(spNumPreDefCols) As M13.xColors

        For i = 1 To spNumPreDefCols
            ' An unused slot is stored as no name and RGB 0,0,0, which the start-up reads back as
            ' unused.
            If tbox_Name(i).Text.Trim = "" Then
                spPreDefColName(i) = ""
                spPreDefColShortCode(i) = ""
                spPreDefColColour(i) = Color.FromArgb(255, 255, 255)
                xCol(i).ColorName = ""
                xCol(i).ColorShortCode = ""
                xCol(i).CompR = 0
                xCol(i).CompG = 0
                xCol(i).CompB = 0
                tbox_Color(i).BackColor = Me.BackColor
            Else
                spPreDefColName(i) = tbox_Name(i).Text.Trim
                spPreDefColShortCode(i) = tbox_ShortCode(i).Text.Trim
                spPreDefColColour(i) = Color.FromArgb(tbox_Color(i).BackColor.R, tbox_Color(i).BackColor.G, tbox_Color(i).BackColor.B)
                xCol(i).ColorName = spPreDefColName(i)
                xCol(i).ColorShortCode = spPreDefColShortCode(i)
                xCol(i).CompR = spPreDefColColour(i).R
                xCol(i).CompG = spPreDefColColour(i).G
                xCol(i).CompB = spPreDefColColour(i).B
            End If
        Next
        xWriteColorFile("PreDefColors.dat", xCol, ErrorFlag)

        '   Update the check-variable
        If ErrorFlag = False Then ThisFormHaveSavedChanges = True

    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click

        If ThisFormHaveSavedChanges = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub

End Class
