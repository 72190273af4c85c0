Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports GemBox.ExcelLite
Imports ElteLix.M3
Imports ElteLix.M3b
Imports ElteLix.M4
Imports ElteLix.M9
Imports ElteLix.M10
Imports ElteLix.M12
''' <summary>
''' The form keeps a reference to the caller's array and fills it in place. Changes stay in the
''' array even when the dialog is cancelled.
''' </summary>
Public Class frm_CreateRaceList
    Private Sub frm_CreateRaceList_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ConfigurePopupWindow(Me, 90, 90)
    End Sub

    Private wrkRaces(,) As String
    Public Sub New(ByVal newraces(,) As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrkRaces = newraces
        ConfigureControls()
    End Sub
    Private Sub frm_CreateRaceList_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
    End Sub
    Private Sub ConfigureControls()
        'GC 20 Pnl_GenerateRaceList
        lbl_Heading.Location = New Point(20, 20)
        lbl_Heading.Text = "Create a Race List"
        lbl_Heading.Font = GlobConst.HeaderFont
        'Config the standard buttons
        Dim btn_FontStyle As New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        btn_SaveClose.Font = btn_FontStyle
        btn_CancelClose.Font = btn_FontStyle
        btn_SaveClose.Size = New Size(200, 50)
        btn_CancelClose.Size = New Size(200, 50)
        ApplyButtonStyle(btn_SaveClose)
        ApplyButtonStyle(btn_CancelClose)
    End Sub

    Private Sub btn_GenerateJRR_Click(sender As System.Object, e As System.EventArgs) Handles btn_GenerateJRR.Click
        'Just Random Races

        'Do it using the Shuffle Array
        'ShuffleArray1 Musn't start at value zero otherwise the shuffle doesn't work properly
        ' Initialise augArray to contain 56 or 262 random integers between  1 to numRaces
        Dim augArray(Race.NumRaces) As Integer 'Integer holds race indexes above 255.
        ' Slot 0 stays unused. Slots 1..NumRaces start as 1..NumRaces, so each slot is a 1-based
        ' race index.
        Dim x As Integer = 1
        For Each r As String In Race.AllRaceIDs()
            augArray(x) = x
            x += 1
        Next r

        ' Do Shuffle  (This is the shuffle used to replace WorksheetFunction.Randbetween
        Dim RandomGen As New Random()  ' Set up random numGenerator

        Dim i As Integer = Race.NumRaces   'Used to remove WorksheetFunction.Randbetween
        Dim x1 As Integer = 0   'Used to remove WorksheetFunction.Randbetween
        Dim y1 As Integer = 0   'Used to remove WorksheetFunction.Randbetween
        Dim temp As Integer = 0
        Dim temp1 As Integer = 0

        ' The array is not reset between sessions. Each session reshuffles the previous session's
        ' order.
        For w As Integer = 1 To TotNumSessions()

            For count = 1 To 30000
                ' Use random.Next instead of WorksheetFunction.Randbetween(1, nuPart)
                x1 = RandomGen.Next(1, i + 1)
                y1 = RandomGen.Next(1, i + 1)
                temp = augArray(x1)
                temp1 = augArray(y1)
                augArray(x1) = temp1
                augArray(y1) = temp

            Next count
            ' The values are a permutation, so no race repeats within a session. The values are
            ' 1-based, hence base 1. wrkRaces must allow index w and r up to NumRaces(w).
            For r = 1 To NumRaces(w)
                wrkRaces(w, r) = Race.NameFromIndex(augArray(r), 1)
            Next r
        Next w


    End Sub

    Private Sub btn_SaveClose_Click(sender As System.Object, e As System.EventArgs) Handles btn_SaveClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btn_CancelClose_Click(sender As System.Object, e As System.EventArgs) Handles btn_CancelClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
