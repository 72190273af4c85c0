''' <summary>
''' Result view for the announcer: the scores of one race and the totals of every line of the heat.
''' The arrays are indexed 1 to NL; element 0 is not used.
''' </summary>
Public Class frm_Pres
    Private wrkRaceScoreString As String
    Private wrkDefLineNames() As String
    Private wrkR() As Double
    Private wrkT() As Double
    Private wrkNL As Integer

    Public Sub New(ByVal RaceScoreString As String, ByVal DefLineNames() As String, ByVal R() As Double, ByVal T() As Double, ByVal NL As Integer)
        InitializeComponent()
        wrkRaceScoreString = RaceScoreString
        wrkDefLineNames = DefLineNames
        wrkR = R
        wrkT = T
        wrkNL = NL
    End Sub

    Private Sub frm_Pres_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LN As Integer

        Me.ApplyLanguage()
        lbl_Heading.Text = wrkRaceScoreString

        ' One row per line, in line order: line number, name, race score and total.
        lview_Results.Items.Clear()
        For LN = 1 To wrkNL
            Dim item As New ListViewItem(CStr(LN))
            item.SubItems.Add(wrkDefLineNames(LN))
            item.SubItems.Add(CStr(wrkR(LN)))
            item.SubItems.Add(CStr(wrkT(LN)))
            lview_Results.Items.Add(item)
        Next
    End Sub

    Private Sub ApplyLanguage()
        Me.Text = txtF05T320
        col_Line.Text = "Line"
        Select Case Comp.Type
            Case "Ind"
                col_Name.Text = txtF05T340
            Case "Pair"
                col_Name.Text = txtF05T341
            Case "Team"
                col_Name.Text = txtF05T342
        End Select
        col_Race.Text = "Race"
        col_Total.Text = txtF05T301
        btn_Close.Text = txtComT002
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
