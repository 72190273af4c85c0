''' <summary>
''' Shows a dialog explaining why a change function is unavailable, with its whole layout built in
''' code when the form loads. The constructor stores the change type, a 1-based array of rule texts
''' and the rule count. The Load handler then calls FormatText, which stacks the fixed heading and
''' rule labels from top to bottom, adds one new Label per specific rule, widens the form to fit the
''' widest label and places the OK button under the last rule. The form is centred over F0 only
''' after FormatText has set its size, and OK closes it.
''' </summary>
Public Class frm_ChOssMsg
    Dim ChangeType As Integer
    ''' <summary>
    ''' Read from index 1 up to NumSpecificRules, so index 0 is never read and callers fill the
    ''' array from 1.
    ''' </summary>
    Dim SpecificText As String()
    Dim NumSpecificRules As Integer
    ''' <summary>
    ''' Sized in FormatText to NumSpecificRules + 1 entries so each label shares its 1-based index
    ''' with SpecificText, and entry 0 stays Nothing.
    ''' </summary>
    Dim lbl_SpecificText() As Label

    ''' <summary>
    ''' The rule count must be at least 1 and no larger than the upper bound of newSpecificText,
    ''' because FormatText reads SpecificText(1) to SpecificText(count) and always places
    ''' lbl_SpecificText(1).
    ''' </summary>
    Public Sub New(ByVal newChangeType As Integer, ByVal newSpecificText As String(), ByVal newNumSpecificRules As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ChangeType = newChangeType
        SpecificText = newSpecificText
        NumSpecificRules = newNumSpecificRules

    End Sub

    Private Sub ChOssMsg_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' FormatText runs first because it sets Width and ClientSize, and centring before it would
        ' use the designer size.
        FormatText()

        ' For example, F0 at 1200 by 800 and a 750 by 500 dialog give a location of (225, 150).
        Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), CInt(F0.Height / 2) - CInt(Me.Height / 2))

    End Sub
    Private Sub FormatText()

        Dim HeadInfoSep As Integer = 10
        Dim x As Integer
        Dim LblPosX As Integer = 25
        Dim LblPosY As Integer = 25
        Dim LblTextSize As Integer
        Dim LblTextWidth As Integer = 0
        Dim FrmSizeX As Integer = 0

        Text = "This Function is Disabled"

        lbl_HeadInfo1.Location = New Point(LblPosX, LblPosY)
        lbl_HeadInfo1.Font = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)
        lbl_HeadInfo1.Text = "The function you tried to use has been disabled or is not yet enabled for this Session / Heat."
        lbl_HeadInfo1.AutoSize = True

        ' Reads lbl_HeadInfo1's Height after AutoSize has fitted it to its text, so Text and
        ' AutoSize must be set before the next label's Y is taken from it.
        lbl_HeadInfo2.Location = New Point(LblPosX, lbl_HeadInfo1.Location.Y + lbl_HeadInfo1.Height + HeadInfoSep)
        lbl_HeadInfo2.Font = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)
        lbl_HeadInfo2.Text = "Please verify that you have selected (displayed) the Session / Heat you intended to update."
        lbl_HeadInfo2.AutoSize = True

        lbl_HeadInfo3.Location = New Point(LblPosX, lbl_HeadInfo2.Location.Y + lbl_HeadInfo2.Height + HeadInfoSep)
        lbl_HeadInfo3.Font = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)
        lbl_HeadInfo3.Text = "There are several reasons for why a specific function may not be enabled."
        lbl_HeadInfo3.AutoSize = True

        lbl_OverallRules.Location = New Point(LblPosX, lbl_HeadInfo3.Location.Y + lbl_HeadInfo3.Height + 20)
        lbl_OverallRules.Font = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)
        lbl_OverallRules.Text = "The Overall Rules are:"
        lbl_OverallRules.AutoSize = True

        lbl_OverallRule1.Location = New Point(LblPosX, lbl_OverallRules.Location.Y + lbl_OverallRules.Height + 5)
        lbl_OverallRule1.Font = New Font("Arial", 12, FontStyle.Regular)
        lbl_OverallRule1.Text = "- No updates to the sessions can be done if the finals (or semi-finals if used) have started."
        lbl_OverallRule1.AutoSize = True

        lbl_OverallRule2.Location = New Point(LblPosX, lbl_OverallRule1.Location.Y + lbl_OverallRule1.Height + 5)
        lbl_OverallRule2.Font = New Font("Arial", 12, FontStyle.Regular)
        lbl_OverallRule2.Text = "- No updates to the semi-finals (if used) can be done if the finals have started."
        lbl_OverallRule2.AutoSize = True

        lbl_SpecificRules.Location = New Point(LblPosX, lbl_OverallRule2.Location.Y + lbl_OverallRule2.Height + 20)
        lbl_SpecificRules.Font = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)

        ' Only the values 1, 2 and 3 choose a heading, and any other value leaves the label's
        ' existing text.
        If ChangeType = 1 Then
            lbl_SpecificRules.Text = "Specific Rule(s) for Participant changes are:"
        ElseIf ChangeType = 2 Then
            lbl_SpecificRules.Text = "Specific Rule(s) for Race changes are:"
        ElseIf ChangeType = 3 Then
            lbl_SpecificRules.Text = "Specific Rule(s) for Point changes are:"
        End If
        lbl_SpecificRules.AutoSize = True

        ReDim lbl_SpecificText(NumSpecificRules)

        ' Each rule label is created and added to Controls here so it appears on the form, and its
        ' position is set in a second pass from the label above it.
        For x = 1 To NumSpecificRules
            lbl_SpecificText(x) = New Label()
            lbl_SpecificText(x).Font = New Font("Arial", 12, FontStyle.Regular)
            lbl_SpecificText(x).Text = SpecificText(x)
            lbl_SpecificText(x).AutoSize = True
            Me.Controls.Add(lbl_SpecificText(x))
        Next
        ' The first rule sits 5 px under the section heading, so three rules 19 px high starting
        ' at Y 300 land at 300, 324 and 348.
        lbl_SpecificText(1).Location = New Point(LblPosX, lbl_SpecificRules.Location.Y + lbl_SpecificRules.Height + 5)
        For x = 2 To NumSpecificRules
            lbl_SpecificText(x).Location = New Point(LblPosX, lbl_SpecificText(x - 1).Location.Y + lbl_SpecificText(x - 1).Height + 5)
        Next

        ' ----  Calculate the width of the widest Label
        LblTextWidth = ControlTextWidth(lbl_HeadInfo1)
        ' FrmSizeX keeps a running maximum of the value ControlTextWidth returns, starting at 0
        ' and covering every fixed and created label.
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        LblTextWidth = ControlTextWidth(lbl_HeadInfo2)
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        LblTextWidth = ControlTextWidth(lbl_HeadInfo3)
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        LblTextWidth = ControlTextWidth(lbl_OverallRules)
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        LblTextWidth = ControlTextWidth(lbl_OverallRule1)
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        LblTextWidth = ControlTextWidth(lbl_OverallRule2)
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        LblTextWidth = ControlTextWidth(lbl_SpecificRules)
        If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        For x = 1 To NumSpecificRules
            LblTextWidth = ControlTextWidth(lbl_SpecificText(x))
            If FrmSizeX < LblTextWidth Then FrmSizeX = LblTextWidth
        Next
        ' Gives equal 25 px margins on both sides, so a widest label of 700 gives a form width of
        ' 750.
        Me.Width = LblPosX + FrmSizeX + LblPosX

        ' Position the OK button
        btn_OK.Location = New Point(LblPosX, (lbl_SpecificText(NumSpecificRules).Location.Y + lbl_SpecificText(NumSpecificRules).Height) + 30)
        ' The button is as wide as the widest label and is placed 30 px below the bottom of the
        ' last rule label.
        btn_OK.Size = New Size(FrmSizeX, 50)
        btn_OK.Font = New Font("Arial", 16, FontStyle.Italic Or FontStyle.Bold)
        btn_OK.Text = "OK"

        ' Leaves 50 pixels of client area below the button; a button at Y 400 and 50 high gives 500.
        Me.ClientSize = New Size(Me.ClientSize.Width, btn_OK.Location.Y + btn_OK.Height + LblPosY + 20 + 5)

    End Sub


    ''' <summary>
    ''' No DialogResult is set here, so a caller of ShowDialog receives Cancel.
    ''' </summary>
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        Close()

    End Sub
End Class
