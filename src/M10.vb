''' <summary>
''' Holds module-wide public fields for a release-type flag and version, release, fix and build
''' numbers.
''' </summary>
Module M10
    Public spReleaseType As Integer = 1 '0=beta, 1=release
    Public sp_thisGP_Version As Integer = 4 '0000.
    Public sp_thisGP_Release As Integer = 7 '.0000.
    Public sp_thisGP_Fix As Integer = 0 '.0000
    Public sp_thisGP_BuildNum As Integer = 470001
End Module
