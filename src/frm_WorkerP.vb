''' <summary>
''' Asks the user how many lines each semifinal and final heat will have, using drop-downs built at
''' run time, and writes the answers into the heat and line arrays the caller passed to the
''' constructor. On load it copies the competition details and the per-session heat and line counts
''' from M13.CC(1), then builds one label and one drop-down per heat of session 1. It adds a
''' semifinal column when the final type is SemiAndFinal, and always adds a column of lettered
''' finals. OK reads the drop-downs back into row 1 (semifinals) and the following row (finals) of
''' the caller's arrays and closes with DialogResult.OK, so those arrays must already be large
''' enough for those rows and heats.
''' </summary>
Public Class frm_WorkerP
    Dim tmpFinalType As Integer
    Dim tmpNumHeats() As Integer
    Dim tmpNumLines(,) As Integer

    Dim CompName As String
    Dim CompPlace As String
    Dim CompDate As String
    Dim CompType As String
    Dim NumSessions As Integer
    Dim NumSemiFinals As Integer
    Dim NumFinals As Integer
    Dim NumHeats() As Integer
    Dim NumLines(,) As Integer
    ''' <summary>
    ''' Field initializers run before the constructor body, so these bounds are read once, when the
    ''' form is created, not on load.
    ''' </summary>
    Dim FirstSession As Integer = M12.spFirstSession
    Dim LastSession As Integer = M13.CC(1).LastSession
    Dim FirstSemiFinal As Integer = M13.CC(1).FirstSemiFinal
    Dim LastSemiFinal As Integer = M13.CC(1).LastSemiFinal
    Dim FirstFinal As Integer = M13.CC(1).FirstFinal
    Dim LastFinal As Integer = M13.CC(1).LastFinal

    Dim lbl_SemiFinalName() As Label
    Dim lbl_FinalName() As Label
    Dim cbox_NofSemiFinalLines() As ComboBox
    Dim cbox_NofFinalLines() As ComboBox
    Dim FinalLetter() As String
    Dim FinalLetterR() As String

    Dim NumAdds As Integer
    Dim MaxUsedSessions As Integer
    Dim MaxUsedHeats As Integer
    Dim MaxUsedLines As Integer

    Public Sub New(ByVal FinalType As Integer, ByRef NumHeats As Integer(), ByRef NumLines As Integer(,))
        InitializeComponent()
        ' Arrays are reference types, so these fields share the caller's arrays and the writes in
        ' btn_OK_Click are seen by the caller.
        tmpFinalType = FinalType
        tmpNumHeats = NumHeats
        tmpNumLines = NumLines
    End Sub
    Private Sub frm_WorkerP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CompName = Comp.Name
        CompPlace = Comp.Location
        CompDate = Comp.Duration
        CompType = Comp.Type
        NumSessions = Comp.NumSessions
        NumSemiFinals = Comp.NumSemiFinals
        NumFinals = Comp.NumFinals
        ' Arrays here are used 1-based: index 0 of each dimension is allocated but never filled.
        ReDim NumHeats(NumSessions)

        For Sess = 1 To NumSessions
            NumHeats(Sess) = M13.CC(1).NumHeats(Sess)
        Next
        ' The second dimension is sized by the heat count of FirstSession, and the loop below
        ' fills each session up to its own heat count.
        ReDim NumLines(NumSessions, NumHeats(FirstSession))
        For Sess = 1 To NumSessions
            For Heat = 1 To NumHeats(Sess)
                NumLines(Sess, Heat) = M13.CC(1).NumLines(Sess, Heat)
            Next
        Next

        Me.Text = "Please Specify the number of lines for the finals..."
        tbox_Info.ReadOnly = True
        tbox_Info.TabStop = False
        Dim Msg1 As String = "The correct number of lines in the finals have not yet been defined on the Online Score Sheets screen.."
        Dim Msg2 As String = "Please input the planned nummber of lines in the boxes below and then press the OK button to proceed to the main screen."
        Dim MSg3 As String = "If you later specify a different number of lines on the Online Score Sheets screen then you should reprint this list."
        tbox_Info.Text = Msg1 + vbCrLf + vbCrLf + Msg2 + vbCrLf + vbCrLf + MSg3
        CreateGroupboxHeatLinesFinals()
    End Sub
    Private Sub CreateGroupboxHeatLinesFinals()
        Dim Sess, Heat, MaxNumLines, NumLine As Integer
        Dim StartW, StartH, StartLeft, BoxTop As Integer
        Dim LabLeft, LabH, ComTop, ComW, ComH As Integer
        StartW = 0
        StartH = 15
        BoxTop = 75
        StartLeft = 10
        ComW = 40
        LabLeft = 55
        LabH = 130
        ComTop = 125
        ComH = 30
        Dim AsciiLetter As Integer
        ' Builds letters by heat, for example 3 heats gives A, B, C in slots 1 to 3.
        ReDim FinalLetter(NumHeats(FirstSession))
        AsciiLetter = 65
        For Heat = 1 To NumHeats(FirstSession)
            FinalLetter(Heat) = Chr(AsciiLetter)
            AsciiLetter = AsciiLetter + 1
        Next
        ReDim FinalLetterR(NumHeats(FirstSession))
        AsciiLetter = 65
        ' Same letters in reverse order, so with 3 heats slot 3 holds "A" and slot 1 holds "C".
        For Heat = NumHeats(FirstSession) To 1 Step -1
            FinalLetterR(Heat) = Chr(AsciiLetter)
            AsciiLetter = AsciiLetter + 1
        Next

        ' Semifinal column is laid out first, so the finals column below is shifted right to make
        ' room for it.
        If tmpFinalType = M3b.enumFinalType.SemiAndFinal Then
            StartW = StartH
            ReDim lbl_SemiFinalName(NumHeats(1))
            ReDim cbox_NofSemiFinalLines(NumHeats(1))
            For Heat = 1 To NumHeats(1)
                'Create Labels for 1st Session only
                lbl_SemiFinalName(Heat) = New Label
                With lbl_SemiFinalName(Heat)
                    ' Rows step down 30 pixels per heat, so heat 1 has its label at y 160 and its
                    ' drop-down at y 155.
                    .Location = New System.Drawing.Point(StartW, LabH + (Heat * ComH))
                    .Text = "SemiFinal"
                    .Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold Or FontStyle.Italic)
                    .AutoSize = True
                End With
                cbox_NofSemiFinalLines(Heat) = New ComboBox
                With cbox_NofSemiFinalLines(Heat)
                    .Location = New System.Drawing.Point(StartW + BoxTop + StartLeft, ComTop + (Heat * ComH))
                    .Font = New Font("Microsoft Sans Serif", 9)
                    .Size = New Size(ComW, 10)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .MaxDropDownItems = 10
                    ' Integer heat number becomes the control name, such as "1".
                    .Name = Heat
                    .Visible = True
                    ' Choices run from 0 to MaxNumLines; choosing 0 marks a heat as unused when OK
                    ' is pressed.
                    For NumLine = 0 To M3b.GlobVar.MaxNumLines
                        cbox_NofSemiFinalLines(Heat).Items.Add(NumLine.ToString)
                    Next
                    ' Preselects the item matching session 1's stored line count for this heat.
                    cbox_NofSemiFinalLines(Heat).Text = NumLines(1, Heat)

                End With
                Me.Controls.Add(lbl_SemiFinalName(Heat))
                NumAdds = NumAdds + 1
                Me.Controls.Add(cbox_NofSemiFinalLines(Heat))
                NumAdds = NumAdds + 1
            Next
            ' Next column starts at 15+75+10+40+15 = 155, and 15 more is added below, so final
            ' labels sit at x 170 and their drop-downs at x 235; with no semifinals the labels sit
            ' at x 15 and the drop-downs at x 80.
            StartW = StartH + BoxTop + StartLeft + ComW + StartH
        End If

        ReDim lbl_FinalName(NumHeats(1))
        ReDim cbox_NofFinalLines(NumHeats(1))
        StartW = StartW + StartH

        For Heat = 1 To NumHeats(1)
            lbl_FinalName(Heat) = New Label
            With lbl_FinalName(Heat)
                .Location = New System.Drawing.Point(StartW, LabH + (Heat * ComH))
                ' Final names use FinalLetter, so heat 1 is shown as "A Final".
                .Text = FinalLetter(Heat) + " Final"
                .Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold Or FontStyle.Italic)
                .AutoSize = True
            End With
            cbox_NofFinalLines(Heat) = New ComboBox
            With cbox_NofFinalLines(Heat)
                .Location = New System.Drawing.Point(StartW + LabLeft + StartLeft, ComTop + (Heat * ComH))
                .Font = New Font("Microsoft Sans Serif", 9)
                .Size = New Size(ComW, 10)
                .DropDownStyle = ComboBoxStyle.DropDownList
                .MaxDropDownItems = 10
                .Name = Heat
                .Visible = True
                For NumLine = 0 To M3b.GlobVar.MaxNumLines
                    cbox_NofFinalLines(Heat).Items.Add(NumLine.ToString)
                Next
                cbox_NofFinalLines(Heat).Text = NumLines(1, Heat)
            End With
            Me.Controls.Add(lbl_FinalName(Heat))
            Me.Controls.Add(cbox_NofFinalLines(Heat))
        Next
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim SessionLines, HeatCount As Integer
        SessionLines = 1
        If tmpFinalType = M3b.enumFinalType.SemiAndFinal Then  'SemiFinals AND Finals
            Dim m As Integer
            m = 0
            HeatCount = 1
            ' HeatCount advances only on a positive box, so m counts the leading run of nonzero
            ' boxes: with values 8, 8, 0, 8 the loop keeps rechecking box 3 after it finds 0, and
            ' m ends at 2.
            For Heat = 1 To NumHeats(1)
                If CDbl(cbox_NofSemiFinalLines(HeatCount).Text) > 0 Then
                    m = m + 1
                    HeatCount = HeatCount + 1
                End If
            Next
            For Heat = 1 To m
                ' Only the first m boxes are copied, so row 1 of the caller's line array holds the
                ' semifinal line counts.
                tmpNumLines(SessionLines, Heat) = CInt(cbox_NofSemiFinalLines(Heat).Text)
            Next
            tmpNumHeats(SessionLines) = m
            ' Finals therefore go to row 2 when semifinals exist and to row 1 when they don't.
            SessionLines = SessionLines + 1
        End If
        Dim m2 As Integer
        m2 = 0
        HeatCount = 1
        ' Same leading-nonzero count as the semifinal loop, applied to the final drop-downs.
        For Heat = 1 To NumHeats(1)
            If CDbl(cbox_NofFinalLines(HeatCount).Text) > 0 Then
                m2 = m2 + 1
                HeatCount = HeatCount + 1
            End If
        Next
        tmpNumHeats(SessionLines) = m2
        For Heat = 1 To m2
            tmpNumLines(SessionLines, Heat) = CInt(cbox_NofFinalLines(Heat).Text)
        Next

        ' Caller reads DialogResult.OK to know that the caller's arrays were updated.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' Only the result is set here: the caller's arrays are left unchanged, and for a form
        ' shown with ShowDialog, setting DialogResult closes the dialog.
        Me.DialogResult = DialogResult.Cancel

    End Sub
End Class
