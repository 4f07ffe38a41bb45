' Holds the program-wide shared state and helpers: file names under MainPath, audio-state and
' license codes, and the user-control arrays. GetOutputs and GetBellOutputs build one Boolean per
' relay of a group. They read a column of dvAudioSources, a character of a switch string, or the
' package table dvPackages, which modPackages must already have opened and sorted. The last-used
' indexes round-trip through a space-separated text file. showMsg and showMsgOkCancel share the
' default frmMsgBox instance: the first shows it modeless, the second as a dialog.
Imports System.Threading
Imports Proj_Get_IA_Data
Module modMain
    Friend frm_Options_Visible As Boolean
    Public Const FileNameLastUpdate As String = "LastUpdate.txt"
    Public Const FileNameGroups As String = "Groups.txt"
    Public Const DirNameGeneralData As String = "GeneralData\"
    ''' <summary>
    ''' GetOutputs and GetBellOutputs take the relay branch only on an exact match with
    ''' State_Relays; any other string, State_Package included, reads the package table.
    ''' </summary>
    Public Const State_Relays As String = "Relays"
    Public Const State_Package As String = "Package"
    Public bsp() As cBassPlayer
    Public cAdam1 As clsAdamControler.cAdam
    Public Const cIaWebCount As Int16 = 1
    Public cIA1 As cGet_IA_Data
    Public cIaWeb1() As clsIAHAL.cIaWeb
    Public Const Premium_User_Counter As Int32 = -999
    Public Const OnJumper_On As String = "All_On"
    Public Const OnJumper_Off As String = "All_Off"
    Public Const OnJumper_Ignore As String = "Ignore"
    Friend ucRelaysPro1(,) As ucRelayPro
    ''' <summary>
    ''' GetAllPackagesStr reads entries 0 to 7, so this array needs at least eight controls by then.
    ''' </summary>
    Friend ucPackage1() As UcPackage
    Public Const Kind_IAHAL As String = "IAHAL"
    Public Const Kind_ADAM As String = "ADAM"
    Public Const Kind_SerialPort As String = "SerialPort"
    Public Const Kind_Virtual As String = "Virtual"
    Private GroupsDataStr As String
    ''' <summary>
    ''' Filled by ReadLastUpdateIndexes in the order WriteLastUpdate writes them: update, user
    ''' alarm, relays, names.
    ''' </summary>
    Public LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex As Int32
    Friend Function GetGroupNum(ByVal Realy As Int16, ByVal Grp As Int16) As Int16


    End Function
    ''' <summary>
    ''' An empty or whitespace-only file keeps the previous GroupsDataStr and only shows a message
    ''' box.
    ''' </summary>
    Friend Sub ReadGroupsFile(ByVal Filename As String)
        Dim GroupStr As String = OpenUnicodeTextFile(Filename)
        If GroupStr.Trim = "" Then
            MsgBox(Filename & vbNewLine & "הקובץ ריק", , "ReadGroupsFile")
            Exit Sub
        End If
        GroupsDataStr = GroupStr
    End Sub
    ''' <summary>
    ''' Writes the four indexes on one line separated by single spaces: 3, 0, 2, 1 gives "3 0 2 1",
    ''' the layout ReadLastUpdateIndexes splits.
    ''' </summary>
    Public Sub WriteLastUpdate(ByVal selIndex As Integer, ByVal selUserAlarmIndex As Integer, ByVal selRelaysIndex As Integer, ByVal selNamesIndex As Integer)
        Dim str As String = selIndex.ToString & " " & selUserAlarmIndex.ToString & " " & selRelaysIndex.ToString & " " & selNamesIndex.ToString
        SaveUnicodeTextFile(MainPath & DirNameGeneralData & FileNameLastUpdate, str)
    End Sub
    ''' <summary>
    ''' Fields missing from the end of the line keep their earlier values. A missing file or a
    ''' non-numeric field stops the reads at that point and is swallowed, keeping what was already
    ''' assigned.
    ''' </summary>
    Public Sub ReadLastUpdateIndexes()
        Try
            Dim str As String = OpenUnicodeTextFile(MainPath & DirNameGeneralData & FileNameLastUpdate)
            Dim s() As String = Split(str, " ")
            LastUpdateIndex = CInt(s(0))
            If s.Length > 1 Then LastUserAlamIndex = CInt(s(1))
            If s.Length > 2 Then LastRelaysIndex = CInt(s(2))
            If s.Length > 3 Then LastNameIndex = CInt(s(3))
        Catch ex As Exception
            ex = ex
        End Try
    End Sub
    Public Const AudioState_Bell As Byte = 0
    Public Const AudioState_Microphone As Byte = 1
    Public Const AudioState_EmergencySound As Byte = 2
    Public Const AudioState_UserAlarm As Byte = 3
    Public Const AudioState_PlayDir As Byte = 4
    Public Const AudioState_Siren As Byte = 5
    Public Const AudioState_Stand_by As Byte = 6
    ''' <summary>
    ''' Each flag that cannot be read stays False. In the relay branch the flag is read from the
    ''' column named by the two-digit absolute relay number in row selAudioState of dvAudioSources:
    ''' Grp 1, n 3 reads column "35". Otherwise it is read from column selPackagesIndex of the
    ''' package row keyed by Grp and the relay number.
    ''' </summary>
    Public Function GetOutputs(ByVal selAudioState As Byte, ByVal RelaysCount As Int16, ByVal Grp As Int16, ByVal RelaysOrPackages As String, ByVal selPackagesIndex As Int16) As Boolean()
        Dim BelloutPuts() As Boolean = Nothing
        ReDim BelloutPuts(RelaysCount - 1)
        Select Case RelaysOrPackages
            Case State_Relays
                Try
                    For n As Int16 = 0 To RelaysCount - 1
                        ' The per-relay Try makes a missing column skip only that relay, not the
                        ' rest of the group.
                        Try
                            BelloutPuts(n) = dvAudioSources(selAudioState).Item(Format((n + Grp * 32), "00"))
                        Catch ex As Exception
                            ex = ex
                        End Try

                    Next
                Catch ex As Exception
                    ex = ex
                End Try

            Case Else
                For n As Int16 = 0 To BelloutPuts.Length - 1
                    Try
                        ' Find needs dvPackages sorted by Grp then Rel, as OpenPackagesTable sets
                        ' it; both keys are strings, so the relay is zero-padded like the stored
                        ' Rel values.
                        Dim Row As Int16 = dvPackages.Find(New Object() {Grp.ToString, Format(n, "00")})
                        If Row >= 0 Then
                            BelloutPuts(n) = dvPackages(Row).Item(selPackagesIndex.ToString)
                        Else
                            BelloutPuts(n) = False
                        End If
                    Catch ex As Exception
                        ex = ex
                    End Try

                Next
        End Select

        Return BelloutPuts
    End Function
    ''' <summary>
    ''' Same shape as GetOutputs, but relay flags come from PaStr, one character per absolute relay,
    ''' with "1" meaning on: Grp 2, n 0 reads PaStr(64).
    ''' </summary>
    Public Function GetBellOutputs(ByVal RelaysCount As Int16, ByVal Grp As Int16, ByVal RelaysOrPackages As String, ByVal selPackagesIndex As Int16, ByVal PaStr As String) As Boolean()
        Dim BelloutPuts() As Boolean = Nothing
        ReDim BelloutPuts(RelaysCount - 1)
        Select Case RelaysOrPackages
            Case State_Relays
                Try
                    ' If PaStr is too short, the index error ends the loop: earlier relays keep
                    ' their values and the rest stay False.
                    Try
                        For n As Int16 = 0 To RelaysCount - 1
                            BelloutPuts(n) = (PaStr(n + Grp * 32) = "1")
                        Next
                    Catch ex As Exception
                        ex = ex
                    End Try
                Catch ex As Exception
                    ex = ex
                End Try

            ' Unlike GetOutputs, this branch has no Try, so a failing Find or a missing column
            ' reaches the caller.
            Case Else
                For n As Int16 = 0 To BelloutPuts.Length - 1
                    Dim Row As Int16 = dvPackages.Find(New Object() {Grp.ToString, Format(n, "00")})
                    If Row >= 0 Then
                        BelloutPuts(n) = dvPackages(Row).Item(selPackagesIndex.ToString)
                    Else
                        BelloutPuts(n) = False
                    End If
                Next
        End Select

        Return BelloutPuts
    End Function
    Public LocMsgBoxFrm As System.Drawing.Point
    ''' <summary>
    ''' Returns without waiting for the user; DoEvents lets the form paint first. Only a Lang equal
    ''' to enlanguage.Hebrew gives a right-to-left layout.
    ''' </summary>
    Public Sub showMsg(ByVal Str As String, Optional ByVal Lang As Byte = 0, Optional ByVal Title As String = "")
        If dtEvents IsNot Nothing Then

        End If
        Dim frm As frmMsgBox = My.Forms.frmMsgBox
        With frm
            .btnCancel.Visible = False
            ' Centers the lone OK button: a form width of 300 and a button width of 80 give Left
            ' 110.
            .btnOK.Left = (.Width - .btnOK.Width) / 2
            Select Case Lang
                Case enlanguage.Hebrew
                    .RightToLeftLayout = True
                    .Label1.RightToLeft = RightToLeft.Yes
                    .btnOK.Text = "אשר"
                Case Else
                    .RightToLeftLayout = False
                    .Label1.RightToLeft = RightToLeft.No
                    .btnOK.Text = "OK"
            End Select
            .Label1.Text = Str
            .Text = Title
            .TopMost = True

            .Show()
            My.Application.DoEvents()
        End With
        frm = Nothing
    End Sub
    ''' <summary>
    ''' Runs seconds * 100 + 1 passes of a 10 ms sleep plus message pumping, so the UI keeps
    ''' responding. The real wait is a little longer because DoEvents adds time; a value of zero
    ''' gives one pass.
    ''' </summary>
    Friend Sub Wait_Seconds(ByVal seconds As Int32)
        For sec As Int32 = 0 To seconds * 100
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub
    Public Function showMsgOkCancel(ByVal Str As String, ByVal Lang As Byte, ByVal Title As String) As Boolean
        ' A message of showMsg may still be up in the shared window, and a form already shown
        ' cannot be shown modally: it is closed, so that a fresh window asks.
        My.Forms.frmMsgBox.Close()
        Dim frm As frmMsgBox = My.Forms.frmMsgBox
        With frm
            .btnCancel.Visible = True
            ' Centers the OK and Cancel pair with a 30 pixel gap: width 300 and two 80 pixel
            ' buttons put OK at 55 and Cancel at 165.
            .btnOK.Left = (.Width - .btnOK.Width - 30 - .btnCancel.Width) / 2
            .btnCancel.Left = .btnOK.Left + .btnOK.Width + 30
            Select Case Lang
                Case enlanguage.Hebrew
                    .RightToLeftLayout = True
                    .Label1.RightToLeft = RightToLeft.Yes
                    .btnOK.Text = "אשר"
                    .btnCancel.Text = "בטל"
                Case Else
                    .RightToLeftLayout = False
                    .Label1.RightToLeft = RightToLeft.No
                    .btnOK.Text = "OK"
                    .btnCancel.Text = "Cancel"
            End Select
            .Label1.Text = Str
            .Text = Title
            .ShowDialog()
        End With

        ' ShowDialog blocks until the form closes; the result is whatever the form left in
        ' prExitOK.
        Return frm.prExitOK
    End Function

    Public pSettings As cSettings
    Public OperationCode As String
    Public MainPath As String
    Public Const Mode_Alarms As Byte = 1
    Public DtLocations As DataTable
    Public dvLocations As DataView
    Public MethodName As String

    Public TempTp As CSS.PlaceProperties
    Public All_BackColor As Color
    Public Sel_Back_Color As Color
    Public sel_Fore_Color As Color
    Public Shabat_Chag_BackColor As Color
    Public Shabat_Chag_ForeColor As Color
    Public FreeAlarmsCount As Int32
    Public Const License_Stage_Free As Byte = 0
    Public Const License_Stage_Premium As Byte = 1
    Public Const License_Stage_Advance As Byte = 2
    Friend Const CheckWeb_Oref As String = "Oref"
    Friend Const CheckWeb_Test As String = "Test"
    Friend Const CheckWeb_None As String = "None"
    Friend Const SepStr As String = "!@!"
End Module
