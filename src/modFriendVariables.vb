' Shared program state: password and demo flags, a license stage byte with constants 0, 1 and 2
' for its stages, and two view option codes.
Option Explicit On

Friend Module modFriendVariables
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    ''' <summary>
    ''' Starts at 0, the free stage value, until assigned.
    ''' </summary>
    Friend Dll_License_Stage As Byte
    Public Password_Is_True As Boolean = False
    Public Demo As Boolean = False

    Public Const ViewOpt_Herbst_Month As Short = 2000
    Public Const ViewOpt_Herbst_Day As Short = 2001

    Public Const Dll_License_Stage_Free As Byte = 0
    Public Const DLL_License_Stage_Normal As Byte = 1
    Public Const DLL_License_Stage_Advance As Byte = 2
End Module
