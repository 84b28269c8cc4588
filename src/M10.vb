''' <summary>
''' Holds public integer settings shared module-wide, all changeable at run time since none is a
''' constant.
''' </summary>
Module M10
    ' 18.3.2007
    ' Collection of basic functions.
    Public spReleaseType As Integer = 1
    Public sp_thisGP_Version As Integer = 4
    Public sp_thisGP_Release As Integer = 6
    Public sp_thisGP_Fix As Integer = 1
    Public sp_thisGP_BuildNum As Integer = 461002

End Module
