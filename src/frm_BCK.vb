Imports System.IO
''' <summary>
''' Copies the program's data folders into a new dated folder under GlobVar.BackupFolder, one
''' sub-folder per data folder with the same name. frm_RST restores from these folders.
''' </summary>
Public Class frm_BCK

    ''' <summary>
    ''' The data folders that are backed up; each keeps its own name inside the backup.
    ''' </summary>
    Friend Shared ReadOnly PartFolders() As String = {"Competitions", "Draws", "RaceLists", "RaceAndEquipment", "System", "Languages", "PrintLanguages"}

    ''' <summary>
    ''' The program's folder for one of PartFolders, as frm_Start_Load sets it.
    ''' </summary>
    Friend Shared Function DataFolder(ByVal PartFolder As String) As String
        Select Case PartFolder
            Case "Competitions"
                Return spCompFolder
            Case "Draws"
                Return spDrawsFolder
            Case "RaceLists"
                Return spRaceListFolder
            Case "RaceAndEquipment"
                Return spRaceAndEquipmentFolder
            Case "System"
                Return spSystemFolder
            Case "Languages"
                Return spLanguageFolder
            Case "PrintLanguages"
                Return spPrintLanguageFolder
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies every file of the data folders into BackupRoot &amp; "Backup_yyyyMMdd_HHmmss\" and
    ''' returns that folder; NumFiles is the number of files copied. BackupRoot ends with a
    ''' separator, as GlobVar.BackupFolder does.
    ''' </summary>
    Friend Shared Function MakeBackup(ByVal BackupRoot As String, ByRef NumFiles As Integer) As String

        Dim BackupName As String = BackupRoot & "Backup_" & Format(Now, "yyyyMMdd_HHmmss") & "\"

        NumFiles = 0
        For Each PartFolder As String In PartFolders
            If Directory.Exists(DataFolder(PartFolder)) Then
                Directory.CreateDirectory(BackupName & PartFolder & "\")
                For Each FileName As String In Directory.GetFiles(DataFolder(PartFolder))
                    File.Copy(FileName, BackupName & PartFolder & "\" & Path.GetFileName(FileName), True)
                    NumFiles += 1
                Next
            End If
        Next
        Return BackupName

    End Function

    Private Sub frm_BCK_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ApplyLanguage()
        Me.BackColor = Color.Wheat
        rtbox_Info.BackColor = Me.BackColor
        ApplyButtonStyle(btn_Backup)
        ApplyButtonStyle(btn_Close)
        btn_Backup.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        btn_Close.Font = btn_Backup.Font

    End Sub

    Private Sub frm_BCK_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        btn_Backup.Focus()
    End Sub

    Private Sub ApplyLanguage()

        Me.Text = txtF00T210
        lbl_Heading.Text = txtF00T210
        btn_Backup.Text = txtF00T210
        btn_Close.Text = txtComT002
        rtbox_Info.Text = "Press Backup to copy the Competitions, Draws, Race Lists, Races and Equipment Layouts, System files, Languages and Print Languages to a new folder in:" & vbCrLf & vbCrLf &
            GlobVar.BackupFolder & vbCrLf & vbCrLf &
            "The backup folder can be changed under File -> Start-up Parameters." & vbCrLf &
            "Use File -> Restore to bring data back from a backup."

    End Sub

    Private Sub btn_Backup_Click(sender As System.Object, e As System.EventArgs) Handles btn_Backup.Click

        Dim NumFiles As Integer
        Dim BackupName As String

        Try
            BackupName = MakeBackup(GlobVar.BackupFolder, NumFiles)
        Catch ex As Exception
            gpMsgBox("The backup could not be made:" & vbCrLf & vbCrLf & ex.Message, txtF00T210, gpMsgBoxButtons.OK, gpMsgBoxIcon.Error, 1)
            Exit Sub
        End Try

        rtbox_Info.AppendText(vbCrLf & vbCrLf & NumFiles & " files were copied to " & BackupName)
        gpMsgBox("The backup has been made." & vbCrLf & vbCrLf & NumFiles & " files were copied to:" & vbCrLf & BackupName, txtF00T210, gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)

    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
