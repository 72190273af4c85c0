''' <summary>
''' The texts of one print language for the race-list print, read from and written to its print
''' language file. PL(0) holds the built-in texts.
''' </summary>
Public Class PrintLanguage
    Public LanguageName As String
    Public RL_RaceList As String
    Public RL_Session As String
    Public RL_SemiFinal As String
    Public RL_Final As String
    Public RL_1Final As String
    Public RL_2Final As String
    Public RL_TieBreak As String
End Class
