''' <summary>
''' Shows a confirmation dialog whose title, warning and body all come from the string array passed
''' to the constructor. Element 0 becomes the caption, element 1 the warning label, and elements 2
''' onward are joined without separators into a read-only text box. Load sizes the form to F0's
''' client area less a 10 percent margin on each side, and Shown fills in the texts and clears the
''' checkbox. OK returns DialogResult.OK only while the checkbox is ticked, and Cancel returns
''' Cancel.
''' </summary>
Public Class frm_ChOssMsg2
    Dim wrkMsgLine As String()

    Public Sub New(ByVal newMsgLine As String())

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrkMsgLine = newMsgLine

    End Sub

    Private Sub frm_ChOssMsg2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ScreenMargin As Integer = 10
        Dim ScreenMarginX As Integer
        Dim ScreenMarginY As Integer

        ' For example, a client width of 1000 gives a 100 px margin, so the form is placed 100 px
        ' in and made 800 wide.
        ScreenMarginX = CInt(F0.ClientRectangle.Width * ScreenMargin / 100)
        ScreenMarginY = CInt(F0.ClientRectangle.Height * ScreenMargin / 100)

        WindowState = FormWindowState.Normal
        AutoScroll = True
        Location = New Point(ScreenMarginX, ScreenMarginY)
        Me.Width = F0.ClientRectangle.Width - (2 * ScreenMarginX)
        Text = wrkMsgLine(0)
        ControlBox = False

        rtbox_MsgText.Location = New Point(20, 100)
        rtbox_MsgText.Width = Me.ClientRectangle.Width - (20 * 2)
        rtbox_MsgText.ReadOnly = True
        rtbox_MsgText.TabStop = False
        rtbox_MsgText.Font = New Font(rtbox_MsgText.Font.FontFamily, 12, FontStyle.Bold Or FontStyle.Italic)
        rtbox_MsgText.BackColor = BackColor
    End Sub

    Private Sub frm_ChOssMsg2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim wrkMsg As String = ""
        Dim i As Integer

        ' The checkbox is cleared on every showing, so approval has to be given again each time.
        chbox_Approved.Checked = False
        lbl_Warning.Text = wrkMsgLine(1)
        For i = 2 To wrkMsgLine.Count - 1
            wrkMsg += wrkMsgLine(i)
        Next
        chbox_Approved.Text = "I want to perform this action"
        rtbox_MsgText.Text = wrkMsg

        ' Focus starts on Cancel, so activating the focused button from the keyboard cancels
        ' rather than approves.
        btn_Cancel.Focus()
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click

        If chbox_Approved.Checked Then
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Else
            MessageBox.Show("Please Select the CheckBox before pressing OK", "Missing CheckBox", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If


    End Sub


    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()

    End Sub
End Class
