''' <summary>
''' Column mapping for the bulk read of one Excel sheet (frm_TPI.btn_ReadUKForm_Click). Each info type has a check box
''' and one column box, or one per rider for rider-level types. OK fills the caller's arrays in
''' place: Fields(code) and ColumnLetter(code), where a rider-level code ends in the rider number
''' (211 is rider 1's name, 212 rider 2's), and FirstDataRow(1 to 3) with the rows to read. The
''' mapping is kept in Comp.F3BulkReadConfig and offered again the next time.
''' </summary>
Public Class frm_03TPIBulkRead
    Private wrk_Fields() As Boolean
    Private wrk_ColumnLetter() As String
    Private wrk_FirstDataRow() As Integer

    ' One entry per info type, in screen order. cbox_Column(idx) is indexed 1 to the number of
    ' boxes in that row; index 0 is not used.
    Private FieldCode As New List(Of Integer)
    Private chbox_Field As New List(Of CheckBox)
    Private cbox_Column As New List(Of ComboBox())

    Private NumRiders As Integer
    Private RowY As Integer

    Public Sub New(ByVal new_Fields() As Boolean, _
                   ByVal new_ColumnLetter() As String, _
                   ByVal new_FirstDataRow() As Integer)

        InitializeComponent()
        wrk_Fields = new_Fields
        wrk_ColumnLetter = new_ColumnLetter
        wrk_FirstDataRow = new_FirstDataRow

    End Sub

    Private Sub frm_03TPIBulkRead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Rows() As String

        NumRiders = Comp.NumRidersInUnit()
        ApplyLanguage()

        ' The codes are the ones frm_TPI.btn_ReadUKForm_Click reads. For Ind, 141 to 191 belong to the rider; for Pair
        ' and Team, 141 and 151 are the unit's phone and email.
        RowY = 5
        Select Case Comp.Type
            Case "Ind"
                AddGroup(txtComT021, False)
            Case "Pair"
                AddGroup(txtComT022, False)
            Case "Team"
                AddGroup(txtComT023, False)
        End Select
        AddField(111, "Name", False)
        AddField(121, txtF05T343, False)
        AddField(131, "Club", False)
        If Comp.Type = "Ind" Then
            AddField(141, "Licence", False)
            AddField(151, "Age", False)
            AddField(161, "Height", False)
            AddField(171, "Weight", False)
            AddField(181, "Phone", False)
            AddField(191, "Email", False)
        Else
            AddField(141, "Phone", False)
            AddField(151, "Email", False)
            AddGroup(txtComT031, True)
            AddField(211, "Rider Name", True)
            AddField(221, "Rider Club", True)
            AddField(231, "Rider Licence", True)
            AddField(241, "Rider Age", True)
            AddField(251, "Rider Phone", True)
            AddField(261, "Rider Email", True)
            AddField(271, "Rider Height", True)
            AddField(281, "Rider Weight", True)
        End If

        AddGroup("Ponies", True)
        AddField(311, "Pony Name", True)
        AddField(321, "Pony Licence", True)
        AddField(331, "Pony Age", True)
        AddField(341, "Pony Height", True)
        AddField(351, "Pony Sex", True)
        AddField(361, "Pony Owner", True)

        AddGroup("Trainer", False)
        AddField(411, "Trainer Name", False)
        AddField(421, "Trainer Club", False)
        AddField(431, "Trainer Licence", False)
        AddField(441, "Trainer Age", False)
        AddField(451, "Trainer Phone", False)
        AddField(461, "Trainer Email", False)

        AddGroup("Parents/Guardians", True)
        AddField(511, "Guardian Name", True)
        AddField(521, "Guardian Phone", True)
        AddField(531, "Guardian Email", True)

        AddGroup("Grooms", True)
        AddField(611, "Groom Name", True)
        AddField(621, "Groom Phone", True)
        AddField(631, "Groom Email", True)

        AddGroup(txtF00T231, False)
        AddField(711, "Arena Party 1 Name", False)
        AddField(721, "Arena Party 1 Club", False)
        AddField(731, "Arena Party 2 Name", False)
        AddField(741, "Arena Party 2 Club", False)

        AddGroup(txtF00T232, False)
        AddField(811, "Assistant Referee 1 Name", False)
        AddField(821, "Assistant Referee 1 Club", False)
        AddField(831, "Assistant Referee 1 Level", False)
        AddField(841, "Assistant Referee 1 Age", False)
        AddField(851, "Assistant Referee 2 Name", False)
        AddField(861, "Assistant Referee 2 Club", False)
        AddField(871, "Assistant Referee 2 Level", False)
        AddField(881, "Assistant Referee 2 Age", False)

        AddGroup("Other", False)
        If Comp.Type = "Pair" Then
            AddField(911, "Nationality 1", False)
            AddField(921, "Nationality 2", False)
        Else
            AddField(911, "Nationality", False)
        End If
        AddField(931, "Additional Info", False)

        ' Without a stored mapping (OK always stores "Rows") the name is read from column A.
        If Comp.F3BulkReadConfig("Rows") = "" Then
            cbox_Column(0)(1).Text = "A"
            chbox_Field(0).Checked = True
        End If

        ' "Rows" holds 1,header or 2,from,to, the same values FirstDataRow gets on OK.
        rbtn_ReadUntilEmpty.Checked = True
        If Comp.F3BulkReadConfig("Rows") <> "" Then
            Rows = Comp.F3BulkReadConfig("Rows").Split(","c)
            If Rows(0) = "2" AndAlso Rows.Length = 3 Then
                rbtn_ReadTheseLines.Checked = True
                tbox_RowFrom.Text = Rows(1)
                tbox_RowTo.Text = Rows(2)
            ElseIf Rows.Length = 2 Then
                chbox_UseHeader.Checked = (Rows(1) = "1")
            End If
        End If

    End Sub

    Private Sub ApplyLanguage()
        Select Case Comp.Type
            Case "Ind"
                Me.Text = txtF03T341
            Case "Pair"
                Me.Text = txtF03T342
            Case "Team"
                Me.Text = txtF03T343
        End Select
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
    End Sub

    ''' <summary>
    ''' Adds a bold group heading. With perRider and more than one rider, the heading also names the
    ''' rider above each column of boxes.
    ''' </summary>
    Private Sub AddGroup(ByVal Heading As String, ByVal perRider As Boolean)
        Dim lbl As New Label
        Dim n As Integer

        RowY = RowY + 8
        lbl.Text = Heading
        lbl.Font = New System.Drawing.Font(pnl_Fields.Font, FontStyle.Bold)
        lbl.Location = New System.Drawing.Point(5, RowY)
        lbl.AutoSize = True
        pnl_Fields.Controls.Add(lbl)

        If perRider AndAlso NumRiders > 1 Then
            For n = 1 To NumRiders
                Dim lblRider As New Label
                lblRider.Text = txtComT021 & " " & CStr(n)
                lblRider.Location = New System.Drawing.Point(250 + (n - 1) * 55, RowY)
                lblRider.AutoSize = True
                pnl_Fields.Controls.Add(lblRider)
            Next
        End If
        RowY = RowY + 22
    End Sub

    ''' <summary>
    ''' Adds one info type. The stored mapping, if any, fills the boxes and checks the row.
    ''' </summary>
    Private Sub AddField(ByVal code As Integer, ByVal InfoType As String, ByVal perRider As Boolean)
        Dim n As Integer
        Dim k As Integer
        Dim NumBoxes As Integer = 1
        If perRider Then NumBoxes = NumRiders

        Dim chbox As New CheckBox
        Dim cboxes(NumBoxes) As ComboBox

        chbox.Text = InfoType
        chbox.Location = New System.Drawing.Point(15, RowY)
        chbox.Width = 230
        chbox.Tag = FieldCode.Count
        pnl_Fields.Controls.Add(chbox)

        For n = 1 To NumBoxes
            cboxes(n) = New ComboBox
            cboxes(n).Location = New System.Drawing.Point(250 + (n - 1) * 55, RowY)
            cboxes(n).Width = 48
            cboxes(n).DropDownStyle = ComboBoxStyle.DropDown
            For k = 1 To 52
                cboxes(n).Items.Add(ColumnName(k))
            Next
            cboxes(n).Visible = False
            cboxes(n).Text = Comp.F3BulkReadConfig(CStr(code + n - 1))
            pnl_Fields.Controls.Add(cboxes(n))
        Next

        FieldCode.Add(code)
        chbox_Field.Add(chbox)
        cbox_Column.Add(cboxes)
        AddHandler chbox.CheckedChanged, AddressOf Handler_chbox_Field_CheckedChanged

        ' The row is stored under its first code only while it is checked.
        If Comp.F3BulkReadConfig(CStr(code)) <> "" Then chbox.Checked = True

        RowY = RowY + 26
    End Sub

    Private Sub Handler_chbox_Field_CheckedChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim idx As Integer = CInt(DirectCast(Sender, CheckBox).Tag)
        Dim n As Integer

        For n = 1 To cbox_Column(idx).Length - 1
            cbox_Column(idx)(n).Visible = chbox_Field(idx).Checked
            ' An empty box of a checked row gets the first column that no checked row uses yet.
            If chbox_Field(idx).Checked AndAlso Trim(cbox_Column(idx)(n).Text) = "" Then
                cbox_Column(idx)(n).Text = NextFreeColumn()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The Excel column name of column k: 1 is A, 26 is Z, 27 is AA.
    ''' </summary>
    Private Function ColumnName(ByVal k As Integer) As String
        Dim s As String = ""
        Do While k > 0
            s = Chr(65 + (k - 1) Mod 26) & s
            k = (k - 1) \ 26
        Loop
        Return s
    End Function

    Private Function NextFreeColumn() As String
        Dim k As Integer = 1
        Do While ColumnInUse(ColumnName(k))
            k = k + 1
        Loop
        Return ColumnName(k)
    End Function

    Private Function ColumnInUse(ByVal Letter As String) As Boolean
        Dim idx As Integer
        Dim n As Integer
        For idx = 0 To FieldCode.Count - 1
            If chbox_Field(idx).Checked Then
                For n = 1 To cbox_Column(idx).Length - 1
                    If Trim(cbox_Column(idx)(n).Text).ToUpper = Letter Then Return True
                Next
            End If
        Next
        Return False
    End Function

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        Dim idx As Integer
        Dim n As Integer
        Dim Letter As String
        Dim Used As New List(Of String)
        Dim RowFrom As Integer
        Dim RowTo As Integer
        Dim Header As String = "Invalid Column Identifier"
        Dim Line2 As String = "Please verify and correct the column identifiers that you have entered." & vbCrLf
        Dim Line3 As String = "All column identifiers must be Excel column letters, such as A, K or AB."

        ' Every box of a checked row needs a valid column name that no other box uses.
        For idx = 0 To FieldCode.Count - 1
            If chbox_Field(idx).Checked Then
                For n = 1 To cbox_Column(idx).Length - 1
                    Letter = Trim(cbox_Column(idx)(n).Text).ToUpper
                    If Not (Letter Like "[A-Z]" Or Letter Like "[A-Z][A-Z]" Or Letter Like "[A-Z][A-Z][A-Z]") Then
                        MsgBox("Info Type <" & chbox_Field(idx).Text & "> has no valid column identifier." & vbCrLf & vbCrLf & _
                               Line2 & Line3, MsgBoxStyle.Information, Header)
                        Exit Sub
                    End If
                    If Used.Contains(Letter) Then
                        MsgBox("The column letter " & Letter & " is selected more than once." & vbCrLf & vbCrLf & _
                               Line2 & Line3, MsgBoxStyle.Information, Header)
                        Exit Sub
                    End If
                    Used.Add(Letter)
                    cbox_Column(idx)(n).Text = Letter
                Next
            End If
        Next

        If Used.Count = 0 Then
            MsgBox("Please select at least one Info Type to read.", MsgBoxStyle.Information, Header)
            Exit Sub
        End If

        If rbtn_ReadTheseLines.Checked Then
            If Not Integer.TryParse(tbox_RowFrom.Text, RowFrom) OrElse Not Integer.TryParse(tbox_RowTo.Text, RowTo) _
               OrElse RowFrom <= 0 OrElse RowTo <= 0 Then
                MsgBox("Please enter the first and the last row to read as row numbers.", MsgBoxStyle.Information, "Invalid Rows")
                Exit Sub
            End If
            If RowFrom > RowTo Then
                MsgBox("The first row to read must not come after the last row.", MsgBoxStyle.Information, "Invalid Rows")
                Exit Sub
            End If
        End If

        ' The caller's arrays are filled in place. A rider-level row fills one code per rider.
        For idx = 0 To FieldCode.Count - 1
            wrk_Fields(FieldCode(idx)) = chbox_Field(idx).Checked
            For n = 1 To cbox_Column(idx).Length - 1
                If chbox_Field(idx).Checked Then
                    wrk_ColumnLetter(FieldCode(idx) + n - 1) = cbox_Column(idx)(n).Text
                    Comp.F3BulkReadConfig(CStr(FieldCode(idx) + n - 1)) = cbox_Column(idx)(n).Text
                Else
                    ' An empty value removes the stored entry.
                    Comp.F3BulkReadConfig(CStr(FieldCode(idx) + n - 1)) = ""
                End If
            Next
        Next

        ' (1) = 1 reads until column A is empty, with (2) = 1 when row 1 is a header. (1) = 2 reads
        ' rows (2) to (3).
        If rbtn_ReadUntilEmpty.Checked Then
            wrk_FirstDataRow(1) = 1
            If chbox_UseHeader.Checked Then
                wrk_FirstDataRow(2) = 1
            Else
                wrk_FirstDataRow(2) = 0
            End If
            Comp.F3BulkReadConfig("Rows") = "1," & CStr(wrk_FirstDataRow(2))
        Else
            wrk_FirstDataRow(1) = 2
            wrk_FirstDataRow(2) = RowFrom
            wrk_FirstDataRow(3) = RowTo
            Comp.F3BulkReadConfig("Rows") = "2," & CStr(RowFrom) & "," & CStr(RowTo)
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub rbtn_ReadUntilEmpty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_ReadUntilEmpty.CheckedChanged
        chbox_UseHeader.Visible = rbtn_ReadUntilEmpty.Checked
        lbl_From.Visible = Not rbtn_ReadUntilEmpty.Checked
        lbl_To.Visible = Not rbtn_ReadUntilEmpty.Checked
        tbox_RowFrom.Visible = Not rbtn_ReadUntilEmpty.Checked
        tbox_RowTo.Visible = Not rbtn_ReadUntilEmpty.Checked
    End Sub

End Class
