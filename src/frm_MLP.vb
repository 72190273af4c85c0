''' <summary>
''' Dialog for choosing which print languages to use: on load it builds one checkbox per language,
''' and ticking a box writes straight into the shared spUseThisLanguage flag at that language's
''' index, while OK and Cancel only set the dialog result.
''' </summary>
Public Class frm_MLP
    Dim chbox_PrintThisLanguage() As CheckBox
    Dim FontType As String = "Microsoft Sans Serif"
    Dim FontSize As Integer = 12
    Private Sub frm_MLP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Z As Integer
        ApplyLanguage()

        Dim XPos As Integer = 150
        Dim YPos As Integer = 100
        Dim YDifference As Integer = 30

        ' Slot 0 stays empty because languages are numbered from 1, matching PL and
        ' spUseThisLanguage.
        ReDim chbox_PrintThisLanguage(spNumPrintLanguages)
        Dim L1 As Integer = XPos
        Dim L2 As Integer = YPos
        For Z = 1 To spNumPrintLanguages
            chbox_PrintThisLanguage(Z) = New CheckBox
            With chbox_PrintThisLanguage(Z)
                ' The index is kept in Name so the shared CheckedChanged handler can find which
                ' language changed.
                .Name = CStr(Z)
                .Parent = Me
                .Text = PL(Z).LanguageName
                .AutoSize = True
                .Font = New System.Drawing.Font(FontType, FontSize, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' X stays at 100 while Y starts at 150 and steps by 30, giving a single column at
                ' 150, 180, 210 and so on.
                .Location = New System.Drawing.Point(L2, L1)
            End With
            AddHandler chbox_PrintThisLanguage(Z).CheckedChanged, AddressOf Handler_chbox_PrintThisLanguage_CheckedChanged
            L1 += YDifference
        Next Z
    End Sub
    Private Sub ApplyLanguage()
        Me.Text = txtF50T101
        lbl_Heading.Text = txtF50T102
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
        tbox_Info.Text = txtF50T111
    End Sub
    Sub Handler_chbox_PrintThisLanguage_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' The flag changes as soon as a box is toggled, before OK or Cancel is pressed.
        Dim Index As Integer = CInt(CType(Sender, CheckBox).Name)
        spUseThisLanguage(Index) = chbox_PrintThisLanguage(Index).Checked
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
