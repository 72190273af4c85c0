''' <summary>
''' One entry of the recently used competitions list (LUCs.dat). A Structure, so that ReDim LUCs(n)
''' gives entries that can be filled at once.
''' </summary>
Public Structure LastUsedComps
    Public CompID As String
    Public CompName As String
    Public CompPlace As String
    Public CompDate As String
End Structure
