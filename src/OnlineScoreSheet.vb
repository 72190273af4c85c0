''' <summary>
''' The score-sheet transfer area of frm_OSS. Its fields are listed by reflection, so they stay
''' public fields. A new instance starts in the cleared state that ClearTranOssArray also sets.
''' </summary>
Public Class OnlineScoreSheet
    Public Status As Integer = -1
    Public NumHeats As Integer() = New Integer(0) {}
    Public xNumRaces As Integer(,) = New Integer(0, 0) {}
    Public NumLines As Integer(,) = New Integer(0, 0) {}
    Public HS As HeatStatus(,) = New HeatStatus(0, 0) {}
    Public RS As RaceStatus(,,) = New RaceStatus(0, 0, 0) {}
    Public xRaces As String(,,) = New String(0, 0, 0) {}
    Public NumTPI As Integer() = New Integer(0) {}
    Public Draw As String(,,) = New String(0, 0, 0) {}
    Public RRE As String(,,,) = New String(0, 0, 0, 0) {}
    Public TRRE As String(,,) = New String(0, 0, 0) {}
    Public RRS As String(,,,) = New String(0, 0, 0, 0) {}
    Public UsePP As Boolean(,) = New Boolean(0, 0) {}
    Public PP As String(,,) = New String(0, 0, 0) {}
    Public Total As String(,,) = New String(0, 0, 0) {}
    Public CF As String(,,) = New String(0, 0, 0) {}
    Public GT As String(,,) = New String(0, 0, 0) {}
    Public Pos As String(,,) = New String(0, 0, 0) {}
    Public NewUnitID As String() = New String(0) {}
    Public NewUnitName As String() = New String(0) {}
    Public TBeF As Boolean() = New Boolean(0) {}
    Public TBeFPos As String(,) = New String(0, 0) {}
    Public TBeFGroup As String(,) = New String(0, 0) {}
End Class
