''' <summary>
''' A modal dialog that asks where one line of a heat should move and writes the chosen heat and
''' line back into the integer array the caller passes in. The constructor stores the caller's array
''' and the current session, heat, line and per-heat line counts. On load, the heat box is filled,
''' with the current heat shown as "Same Heat". Choosing a heat refills the line box from the line
''' count of that heat. OK checks the choices, writes index 1 (heat) and index 2 (line) of the
''' shared array, and sets DialogResult, which closes the form when it is shown with ShowDialog.
''' </summary>
Public Class frm_DrawNewLine

#Region "VARIABLES"

    ''' <summary>
    ''' Declared with indexes 0 to 2, but the constructor replaces it with the caller's array, so
    ''' writes made in btn_OK_Click reach the caller. Index 0 is never touched here.
    ''' </summary>
    Private wrk_SelectedValues(2) As Integer

    Private wrk_CurrentSession As Integer
    Private wrk_CurrentHeat As Integer
    Private wrk_CurrentLine As Integer
    Private wrk_NumHeats As Integer
    ''' <summary>
    ''' Indexed directly by heat number, so it must have an element at every index from 1 to
    ''' wrk_NumHeats.
    ''' </summary>
    Private wrk_NumLines() As Integer
    ''' <summary>
    ''' Heat number that appears as "Same Heat" in the heat box. It stays 0 if the current heat is
    ''' outside 1 to wrk_NumHeats.
    ''' </summary>
    Private SameHeat As Integer

#End Region

#Region "CONSTRUCTOR"

    Public Sub New(ByRef new_SelectedValues() As Integer, _
                    ByVal new_CurrentSession As Integer, _
                    ByVal new_CurrentHeat As Integer, _
                    ByVal new_CurrentLine As Integer, _
                    ByVal new_NumHeats As Integer, _
                    ByVal new_NumLines() As Integer)

        InitializeComponent()

        ' Arrays are reference types, so this keeps the caller's array itself rather than a copy.
        wrk_SelectedValues = new_SelectedValues

        wrk_CurrentSession = new_CurrentSession
        wrk_CurrentHeat = new_CurrentHeat
        wrk_CurrentLine = new_CurrentLine
        wrk_NumHeats = new_NumHeats
        wrk_NumLines = new_NumLines

    End Sub

#End Region

#Region "EVENT HANDLERS"

    Private Sub DrawNewLine_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplyLanguage()

        Dim wrk_Counter As Integer

        ' Called again at the end of this handler, after the form size has been derived from the
        ' Cancel button.
        M4.ConfigurePopupWindow(Me, 0, 0)

        'SET STYLE FOR INFO TEXTBOX

        rtbox_Info.BackColor = Me.BackColor

        rtbox_Info.BorderStyle = BorderStyle.None

        'LOAD CONTENT IN COMBO BOXES

        For wrk_Counter = 1 To wrk_NumHeats

            ' Every heat from 1 to wrk_NumHeats is listed. If wrk_NumHeats is 0 or less, the box
            ' stays empty.
            If Not wrk_Counter = wrk_CurrentHeat Then

                cbox_TheNewHeat.Items.Add(wrk_Counter)

            Else

                cbox_TheNewHeat.Items.Add("Same Heat")

                SameHeat = wrk_Counter

            End If

        Next

        'CONFIGURE CONTROLS
        ConfigureControls()

        ' The Cancel button's right edge plus a 100 margin. With OK at x 100 and 200 wide, Cancel
        ' sits at 400, so the width becomes 700.
        Me.Width = btn_Cancel.Location.X + btn_Cancel.Width + 100
        Me.Height = btn_Cancel.Location.Y + btn_Cancel.Height + 100

        M4.ConfigurePopupWindow(Me, 0, 0)

        cbox_TheNewHeat.Focus()

    End Sub

    Private Sub ApplyLanguage()

        'SET WINDOW TITLE

        Me.Text = "Move a Line"

        lbl_Heading.Text = "Move Line " & wrk_CurrentLine & " in Heat " & wrk_CurrentHeat & " in Session " & wrk_CurrentSession
        Dim wrk_Line1 As String
        Dim wrk_Line2 As String
        Dim wrk_Line3 As String
        Dim wrk_Line4 As String

        wrk_Line1 = "You have chosen to move this Line to a new Position within the same Heat or to a different Heat." & vbCrLf & vbCrLf
        wrk_Line2 = "Please specify the new Heat and Position for this Line." & vbCrLf & vbCrLf
        wrk_Line3 = "If you only want to move the Line to another Position inside the same Heat then select 'Same Heat' in the 'New Heat' box." & vbCrLf & vbCrLf
        wrk_Line4 = "Press OK to move the Line or Cancel to NOT move the Line."

        rtbox_Info.Text = wrk_Line1 & wrk_Line2 & wrk_Line3 & wrk_Line4

    End Sub

    ''' <summary>
    ''' Sets fonts and sizes before positions, because each position below is computed from the
    ''' location and height of the control above it.
    ''' </summary>
    Private Sub ConfigureControls()

        Dim font_Heading As New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        Dim font_LabelDeclaration As New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        Dim font_Control As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim font_InfoTextbox As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)


        Dim size_Button As New Size(200, 80)

        'ASSIGN FONTS

        lbl_Heading.Font = font_Heading
        rtbox_Info.Font = font_InfoTextbox

        lbl_TheNewHeat.Text = "The new Heat:"
        lbl_TheNewHeat.Font = font_Control

        lbl_TheNewLine.Text = "The new Line:"
        lbl_TheNewLine.Font = font_Control

        cbox_TheNewHeat.Font = font_Control
        cbox_TheNewLine.Font = font_Control

        cbox_TheNewHeat.Width = 150
        cbox_TheNewLine.Width = 150

        btn_OK.Font = font_LabelDeclaration
        btn_Cancel.Font = font_LabelDeclaration

        btn_OK.Size = size_Button
        btn_Cancel.Size = size_Button
        M4.ApplyButtonStyle(btn_OK)
        M4.ApplyButtonStyle(btn_Cancel)

        'CONFIGURE LOCATION OF CONTROLS
        lbl_Heading.Location = New System.Drawing.Point(20, 20)
        rtbox_Info.Location = New System.Drawing.Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 30)
        rtbox_Info.Width = 600
        rtbox_Info.Height = 180
        lbl_TheNewHeat.Location = New System.Drawing.Point(100, rtbox_Info.Location.Y + rtbox_Info.Height + 50)
        cbox_TheNewHeat.Location = New System.Drawing.Point(100, lbl_TheNewHeat.Location.Y + lbl_TheNewHeat.Height)
        lbl_TheNewLine.Location = New System.Drawing.Point(400, rtbox_Info.Location.Y + rtbox_Info.Height + 50)
        cbox_TheNewLine.Location = New System.Drawing.Point(400, lbl_TheNewLine.Location.Y + lbl_TheNewLine.Height)
        btn_OK.Location = New System.Drawing.Point(100, cbox_TheNewHeat.Location.Y + cbox_TheNewHeat.Height + 50)
        btn_Cancel.Location = New System.Drawing.Point(btn_OK.Location.X + btn_OK.Width + 100, btn_OK.Location.Y)

    End Sub

    Private Sub cbox_TheNewHeat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_TheNewHeat.SelectedIndexChanged

        'LOAD LINE NUMBERS BASED ON VALUE SELECTED IN COMBO BOX 'CBOX_THENEWHEAT'

        Dim wrk_NewHeat As Integer

        Dim wrk_Counter As Integer

        If cbox_TheNewHeat.Text = "Same Heat" Then

            wrk_NewHeat = SameHeat

        Else

            ' Implicit String-to-Integer conversion of the heat number shown in the box.
            wrk_NewHeat = cbox_TheNewHeat.Text

        End If

        cbox_TheNewLine.Items.Clear()

        If cbox_TheNewHeat.Text = "Same Heat" Then

            For wrk_Counter = 1 To wrk_NumLines(wrk_NewHeat)

                If Not wrk_Counter = wrk_CurrentLine Then

                    cbox_TheNewLine.Items.Add(wrk_Counter)

                End If

            Next

        Else

            For wrk_Counter = 1 To wrk_NumLines(wrk_NewHeat)

                cbox_TheNewLine.Items.Add(wrk_Counter)

            Next

            ' After the loop, wrk_Counter is one past the last line, so another heat with 3 lines
            ' offers 1, 2, 3 and 4, where 4 is a new position at the end.
            cbox_TheNewLine.Items.Add(wrk_Counter)

        End If

        ' Moves focus away from the combo box once a heat is chosen.
        lbl_Heading.Focus()

    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Both boxes must hold a choice before anything is written or the dialog can close.
        If Not (cbox_TheNewHeat.Text = "" Or cbox_TheNewLine.Text = "") Then

            If cbox_TheNewHeat.Text = "Same Heat" Then
                ' "Same Heat" is stored as the real heat number, so the caller always gets a
                ' number at index 1.
                wrk_SelectedValues(1) = wrk_CurrentHeat
            Else
                wrk_SelectedValues(1) = cbox_TheNewHeat.Text
            End If
            wrk_SelectedValues(2) = cbox_TheNewLine.Text
            ' Moving into another heat that already has 8 lines is refused. The form stays open,
            ' but indexes 1 and 2 of the caller's array have already been written.
            If cbox_TheNewHeat.Text <> "Same Heat" AndAlso wrk_NumLines(wrk_SelectedValues(1)) = 8 Then
                ' M12 fields hold the caption and message lines that are shown together below.
                M12.LineC = "Exceeding Max number of lines"
                M12.Line1 = "It is not possible to add more lines to Heat " & wrk_SelectedValues(1) & "." & vbCrLf & vbCrLf
                M12.Line2 = "This version of SyveVel does only support 8 lines per heat."
                MessageBox.Show(M12.Line1 & M12.Line2, M12.LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Setting DialogResult is what ends the dialog. The caller reads indexes 1 and 2
                ' only after this.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            M12.LineC = "Missing Value(s)"
            M12.Line1 = "The fields specifying the new position and/or Heat for the Line to be moved is empty." & vbNewLine & vbNewLine
            M12.Line2 = "Please specify a new Position and/or Heat."
            MessageBox.Show(M12.Line1 & M12.Line2, M12.LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If


    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' Leaves the caller's array unchanged, unless an earlier OK press was refused by the
        ' 8-line check.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cbox_TheNewLine_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox_TheNewLine.SelectedIndexChanged

        ' Moves focus to the heading after a line is chosen, as the heat box handler does.
        lbl_Heading.Focus()

    End Sub

#End Region


End Class
