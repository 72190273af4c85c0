''' <summary>
''' Modal dialog that asks for a new position for one named TPI. The caller passes an integer array,
''' the TPI name and its current position. On load the form styles and fills its controls before
''' positioning them, because the layout reads the sizes those steps produce. The drop-down lists
''' every position except the current one. OK writes the chosen number into element 1 of the
''' caller's array and closes the form; an empty choice keeps it open.
''' </summary>
Public Class frm_MoveTPI
    ''' <summary>
    ''' The constructor replaces this with the caller's array; only element 1 is written here.
    ''' </summary>
    Dim wrk_SelectedValue(1) As Integer

    ' The Raiser form only passes the name of the TPI
    ' so can't send the Checkin directly.

    Dim wrk_TPI As String
    Dim wrk_CurrentPos As Integer


    Public Sub New(ByRef new_SelectedValue() As Integer, _
              ByVal new_TPI As String, _
              ByVal new_CurrentPos As Integer, _
              ByVal new_NumTPIs As Integer)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Arrays are reference types, so this holds the caller's own array, and the value stored
        ' in btn_OK_Click is visible to the caller.
        wrk_SelectedValue = new_SelectedValue
        wrk_TPI = new_TPI
        wrk_CurrentPos = new_CurrentPos

    End Sub


    Private Sub frm_MoveTPI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfigurePopupWindow(Me, 60, 0)
        ApplyLanguage()
        ConfigureControls()
        ' Runs last because it reads the widths and heights that ConfigureControls gives the
        ' auto-sized controls.
        PositionControls()

    End Sub


    Private Sub ApplyLanguage()
    End Sub


    Private Sub ConfigureControls()

        Dim F20B As New Font("Arial", 24, FontStyle.Bold Or FontStyle.Italic)
        Dim F12B As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim F12BI As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim F18BI As New Font("Arial", 18, FontStyle.Bold Or FontStyle.Italic)

        Dim wrk1 As String
        Dim wrk2 As String
        Dim wrk3 As String

        ' Label lbl_Heading - 
        With lbl_Heading
            .Text = "Move a " & DisplayTypeSingel(False) & " to a new Position"
            .Font = F20B
            .AutoSize = True
        End With

        ' RichTextBox rtbox_Info - 
        With rtbox_Info
            .Font = F12B
            .BackColor = Me.BackColor
            .ReadOnly = True
            .TabStop = False
            .BorderStyle = BorderStyle.None
            ' Leaves a 20-pixel margin on each side, matching the left offset of 20 used in
            ' PositionControls.
            .Width = Me.ClientSize.Width - 20 - 20
            .Height = 150

            wrk1 = "You have chosen to move '" & wrk_TPI & "' to a new position." & vbCrLf & vbCrLf
            wrk2 = "Please specify the new Position for '" & wrk_TPI & "'." & vbCrLf & vbCrLf
            wrk3 = "Press OK to move '" & wrk_TPI & "' or Cancel to NOT move '" & wrk_TPI & "'."
            .Text = wrk1 & wrk2 & wrk3
        End With

        ' Label lbl_TheNewPos and cbox_TheNewPos - 
        With lbl_TheNewPos
            .Font = F12BI
            .AutoSize = True
            .Text = "The new Position:"
        End With

        With cbox_TheNewPos
            .Font = F12BI
            .Width = 60
            .Items.Clear()
            Dim NumTPIs As Integer = TotNumTPIs()
            Dim z As Integer
            For z = 1 To NumTPIs
                ' With 5 TPIs and the current position 3, the list offers 1, 2, 4 and 5.
                If z <> wrk_CurrentPos Then
                    .Items.Add(z)
                End If
            Next z
        End With


        ' Button btn_OK - 
        With btn_OK
            .Text = "OK"
            .Font = F18BI
            .Size = New Size(200, 75)
            ApplyButtonStyle(btn_OK)
        End With

        ' Button btn_Cancel - 
        With btn_Cancel
            .Text = "Cancel"
            .Font = F18BI
            .Size = New Size(200, 75)
            ApplyButtonStyle(btn_Cancel)
        End With

    End Sub


    Private Sub PositionControls()

        ' Label lbl_Heading - left justified
        '                   - 20 pixels down
        lbl_Heading.Location = New System.Drawing.Point(20, 20)

        ' RichTextBox rtbox_Info - Left justified
        '                          20 pixels below lbl_Heading
        rtbox_Info.Location = New System.Drawing.Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)

        ' Label lbl_TheNewPos and cbox_TheNewPos - centred
        '                                        - 25 pixels below rtbox_Info
        Dim wrkLabelLeft1 As Integer = CInt((Me.ClientSize.Width - lbl_TheNewPos.Width - cbox_TheNewPos.Width) / 2)
        ' Centres the label and drop-down as one pair; a client width of 600, a label of 150 and a
        ' drop-down of 60 give a left edge of 195.
        lbl_TheNewPos.Location = New System.Drawing.Point(wrkLabelLeft1, rtbox_Info.Location.Y + rtbox_Info.Height + 25)
        ' The drop-down sits directly right of the label and 5 pixels higher, to line its text up
        ' with the label's text.
        cbox_TheNewPos.Location = New System.Drawing.Point(lbl_TheNewPos.Location.X + lbl_TheNewPos.Width, rtbox_Info.Location.Y + rtbox_Info.Height + 25 - 5)

        ' Buttons btn_OK and btn_Cancel - centred
        '                               - 30 pixels below lbl_TheNewPos and cbox_TheNewPos
        Dim wrkButtonLeft1 As Integer = CInt((Me.ClientSize.Width - btn_OK.Width - btn_Cancel.Width) / 3)
        btn_OK.Location = New System.Drawing.Point(wrkButtonLeft1, cbox_TheNewPos.Location.Y + cbox_TheNewPos.Height + 30)
        btn_Cancel.Location = New System.Drawing.Point(btn_OK.Location.X + btn_OK.Width + wrkButtonLeft1, cbox_TheNewPos.Location.Y + cbox_TheNewPos.Height + 30)

        Me.Height = 435
        ' Keeps the horizontal position and pins the top edge 100 pixels down.
        Me.Location = New System.Drawing.Point(Me.Location.X, 100)

    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' With nothing chosen, DialogResult is left unset, so the form stays open and shows the
        ' message instead.
        If cbox_TheNewPos.Text <> "" Then
            wrk_SelectedValue(1) = CInt(cbox_TheNewPos.Text)
            Me.DialogResult = DialogResult.OK
        Else
            Dim wrk1 As String = "The Position to move the " & DisplayTypeSingel(False) & " to is empty." & vbCrLf & vbCrLf
            Dim wrk2 As String = "Please select the new Position and then press OK."
            gpMsgBox(wrk1 & wrk2, "Missing Input", gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frm_MoveTPI_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Focus is set in Shown rather than Load, because a control can only take focus once the
        ' form is visible.
        cbox_TheNewPos.Focus()
    End Sub
End Class
