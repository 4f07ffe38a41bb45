' Runs the main scheduling screen: it hosts a tables list, an events grid, a monthly calendar, an
' emergency panel, a grid of relay toggles and eight package toggles. Each date set through
' conCivilDate (from the calendar's CivilDate_Changed event or directly) can trigger
' Refresh_Suitable_Table, which loads the events table for the day, and Refresh_PrivateEvents.
' That method finds the first enabled event, drives its outputs through SetPowerAreas to the
' configured controller and starts its audio via RefreshAudio. conState switches between edit,
' test, real-time and simulation modes and enables the child controls to match. Relay and package
' toggles write to the event being edited or to the audio-sources table, then bump a shared update
' counter; a dry-contact timer polls controller inputs and starts emergency alarms.
Imports CSS
Imports Proj_Get_IA_Data
Imports cls_Check_Client_Status
Imports clsAdamControler
Imports clsIAHAL

Public Class ucMain
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds the latest text raised by a controller's message event (Control_MSG_Sub);
    ''' SetPowerAreas clears it after a write to a controller whose status reads True.
    ''' </summary>
    Private myControlMsg As String = ""
    ''' <summary>
    ''' Jumper input level, refreshed from the first IA web controller in Refresh_PrivateEvents and
    ''' merged into every output array by SetPowerAreas; it keeps its last value while OnJumper is
    ''' Ignore.
    ''' </summary>
    Private jumper As Boolean = True
    Private myState As Byte = AlarmsState.Real_Time
    ''' <summary>
    ''' Row index in DvEvents of the event currently in force; a negative value means no event, and
    ''' AudioFilesIndexChanged_Sub and RefreshAudio index DvEvents with it.
    ''' </summary>
    Private FirstEnableEvent As Int32 = -1
    Public ucAllTables1 As New ucTables
    Public ucEvents1 As New ucEvents

    Public ucMonthlyCal1 As ucMonthlyCal_A

    Public AfterLoad As Boolean = False
    Private Default_Duration_Using As Boolean
    ''' <summary>
    ''' Name of the file list or folder last started; RefreshAudio restarts playback only when the
    ''' new name differs from this or the player is not playing.
    ''' </summary>
    Private Last_FileName_Or_DirName As String = ""

    ''' <summary>
    ''' Starts at 1 January 2000, hour 0, so the first conCivilDate set to any other day counts as a
    ''' day change and reloads the table, Hebrew date and calendar; ResetCivilDate restores this
    ''' value to force the same reload.
    ''' </summary>
    Private myCivilDate As Civil_Date = ModCivilDate.CivilDate(2000, 1, 1, 0)
    ''' <summary>
    ''' Recomputed from myCivilDate only on a day change; within the same day only its Hours field
    ''' is updated.
    ''' </summary>
    Private myHebDate As Hebrew_Date
    Private myPlace As PlaceProperties
    Private myRcStatus As Boolean = False
    Private myRightToLeft As String
    Private InterfaceLanguage As Byte
    Private MsgHeb As String = "פג תוקף הגירסא החינמית. אנא רכוש רישיון!"
    Private msgEng As String = "The trial version has expired. You must purchase a license to continue using the program!"
    Private myGroupIndex As Int16 = 0


    ''' <summary>
    ''' Hebrew and English texts for the expired-licence notice that RefreshAudio shows when the
    ''' client status is "Status_Off".
    ''' </summary>
    Private MsgHeb1 As String = "פג תוקף הרישיון. אנא חדש אותו!"
    Private msgEng1 As String = "The license has expired. Please renew!"
    Private MyInputsReceived() As Boolean
    Public ucEmergency1 As New ucEmergency
    ''' <summary>
    ''' Row index into dtAudioSources that relay toggles write to outside event editing; it is also
    ''' passed to GetOutputs when a package is applied.
    ''' </summary>
    Private myAudioState As Byte
    Private myClientStatus As String = ""


    Public Property prControlMsg As String
        Get
            Return myControlMsg
        End Get
        Set(value As String)
            myControlMsg = value
        End Set
    End Property

    Public Sub ResetCivilDate()
        myCivilDate = ModCivilDate.CivilDate(2000, 1, 1, 0)
    End Sub

    ''' <summary>
    ''' The Do loop guarantees the stored mode always ends as State_Relays or State_Package. For
    ''' example, setting "" stores "", falls to Case Else, replaces the value with State_Relays, and
    ''' the second pass stores it and shows the relays tab with All On/All Off enabled.
    ''' </summary>
    Public Property prRelaysOrPackages As String
        Get
            Return pSettings.Relays_or_Package
        End Get
        Set(value As String)
            Do
                pSettings.Relays_or_Package = value
                Select Case pSettings.Relays_or_Package
                    Case State_Relays
                        tcRelaysOrPackages.SelectedTab = tpRelays
                        pnlAllOnOff.Enabled = True
                        btnAllOn.Enabled = True
                        btnAllOff.Enabled = True
                        btnPackages.Enabled = False
                        Exit Do
                    Case State_Package
                        tcRelaysOrPackages.SelectedTab = tpPackages
                        pnlAllOnOff.Enabled = True
                        btnAllOn.Enabled = False
                        btnAllOff.Enabled = False
                        btnPackages.Enabled = True
                        Exit Do
                    Case Else
                        value = State_Relays
                End Select
            Loop
        End Set
    End Property

    ''' <summary>
    ''' Changing the group also selects its tab, reloads area names and re-lays out the relay
    ''' controls, so callers need only set this property.
    ''' </summary>
    Public Property prGroupsIndex As Int16
        Get
            Return myGroupIndex
        End Get
        Set(value As Int16)
            myGroupIndex = value
            tcRelayesStatus.SelectedIndex = myGroupIndex
            setAreasNames(myGroupIndex)
            setPackagesNames()
            tcRelayesStatus_Resize_Sub(myGroupIndex)
        End Set
    End Property

    Public Property prPackageIndex As Int16
        Get
            Return pSettings.PackagesIndex
        End Get
        Set(value As Int16)
            pSettings.PackagesIndex = value
            ' Lights exactly the package whose index equals the value; a value outside 0 to 7
            ' turns every package off.
            For i As Int16 = 0 To 7
                ucPackage1(i).prOn = (i = value)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Names are kept as one string joined by "!@!"; slot i of group Grp reads entry i + Grp ×
    ''' (first dimension of ucRelaysPro1). Only group 0 or lower is handled. A missing entry raises
    ''' an index error that is caught and replaced by a default, so "Hall!@!Yard" names relays Hall,
    ''' Yard, AA2, AA3 and so on.
    ''' </summary>
    Friend Sub setAreasNames(Grp As Int16)
        If Not Grp > 0 Then
            Dim Names = Split(pSettings.Areas_Names, "!@!")
            For i As Int16 = 0 To ucRelaysPro1.GetLength(0) - 1
                Try
                    ucRelaysPro1(i, Grp).prName = Names(i + Grp * ucRelaysPro1.GetLength(0))
                Catch ex As Exception
                    ucRelaysPro1(i, Grp).prName = "AA" & i.ToString
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same scheme as setAreasNames for the eight packages: "!@!"-joined names, with "PP" plus the
    ''' index for any missing entry.
    ''' </summary>
    Friend Sub setPackagesNames()
        Dim Names = Split(pSettings.PackagesNames, "!@!")
        For i As Int16 = 0 To 7
            Try
                ucPackage1(i).prName = Names(i)
            Catch ex As Exception
                ucPackage1(i).prName = "PP" & i.ToString
            End Try
        Next
    End Sub

    Public Property prRelaysCount As Int16
        Get
            Return pSettings.VirtualRelaysCount
        End Get
        Set(value As Int16)
            pSettings.VirtualRelaysCount = value
            ' Bottom panel height follows the relay count: 6 gives 80, 32 gives 300, and other
            ' counts give 50 per row of eight, so 8 gives 50 and 16 gives 100.
            Select Case value
                Case 6
                    pnlButtom.Height = 80
                Case 32
                    pnlButtom.Height = 300
                Case Else
                    pnlButtom.Height = 50 * value / 8
            End Select
        End Set
    End Property

    Public Property conAudioState As Byte
        Get
            Return myAudioState
        End Get
        Set(value As Byte)
            myAudioState = value
        End Set
    End Property

    Public Property conRcStatus As Boolean
        Get
            Return myRcStatus
        End Get
        Set(value As Boolean)
            myRcStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Also forwards the status to the events control; "Status_Off" turns the status label red and
    ''' makes RefreshAudio refuse to play.
    ''' </summary>
    Public Property conClientStatus As String
        Get
            Return myClientStatus
        End Get
        Set(value As String)
            myClientStatus = value
            ucEvents1.conClientStatus = value
            Select Case value
                Case "Status_Off"
                    lblStatus.BackColor = Color.Red
                Case Else
                    lblStatus.BackColor = SystemColors.Control
            End Select
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Designer.
        InitializeComponent()

        tpTables.Controls.Add(ucAllTables1)
        tpEmergency.Controls.Add(ucEmergency1)

        With ucAllTables1
            .BackColor = Sel_Back_Color
            .Visible = True
            .BringToFront()
            .Dock = DockStyle.Fill
            AddHandler .Table_Changed, AddressOf Table_Changed_Sub
        End With

        With ucEmergency1
            .BringToFront()
            .Visible = True
            .Dock = DockStyle.Fill
        End With

        With ucEvents1
            .Dock = DockStyle.Fill
        End With
        pnlOneTable.Controls.Add(ucEvents1)
        ucEvents1.BringToFront()
        ucMonthlyCal1 = New ucMonthlyCal_A
        With ucMonthlyCal1
            .conForeColor = sel_Fore_Color
            .conBackColor = Sel_Back_Color
            .conShabat_Chag_BackColor = Shabat_Chag_BackColor
            .conShabat_Chag_ForeColor = Shabat_Chag_ForeColor

            .Dock = DockStyle.Fill
            .BringToFront()
            .conHebAndCivil = False
            .conCalendarType = "Hebrew"
            AddHandler .CivilDate_Changed, AddressOf CivilDate_Changed_Sub
            AddHandler .CalendarType_Changed, AddressOf CalendarType_Changed_Sub
        End With
        AddHandler bsp(0).AudioFilesIndexChanged, AddressOf AudioFilesIndexChanged_Sub
        pnlCalendar.Controls.Add(ucMonthlyCal1)

        ' Builds a single group of four rows of eight relay controls. Each Tag is the two-digit
        ' overall index, e.g. row 2, column 5 gives i = 21 and Tag "21", the same format
        ' btnAllOnOff_Click builds and that ucRelayState_Changed_Sub uses as a dtAudioSources
        ' column name. The controls start hidden until tcRelayesStatus_Resize_Sub places them and
        ' shows the first prRelaysCount.
        For c = 0 To 0
            For r = 0 To 3
                For d = 7 To 0 Step -1
                    Dim i = r * 8 + d
                    '---------------------------------
                    ucRelaysPro1(i, c) = New ucRelayPro
                    With ucRelaysPro1(i, c)
                        .Enabled = True
                        .Tag = Format(i + ucRelaysPro1.GetLength(0) * c, "00")
                        .BorderStyle = BorderStyle.None
                        .Visible = False
                        AddHandler .RelayName_Changed, AddressOf ucRelayName_Changed_Sub
                        AddHandler .RelayState_Changed, AddressOf ucRelayState_Changed_Sub
                    End With
                    tcRelayesStatus.TabPages(c).Controls.Add(ucRelaysPro1(i, c))
                Next
            Next
        Next

        ' ALL packages (2 * 4)
        For r = 0 To 1
            ' i = r × 4 + c numbers the packages 0 to 7 row by row, and the two-digit Tag (e.g.
            ' "05") is turned back into a number with Val in ucPackageState_Changed_Sub.
            For c = 3 To 0 Step -1
                Dim i = r * 4 + c

                ucPackage1(i) = New UcPackage
                With ucPackage1(i)
                    .Enabled = True
                    .Tag = Format(i, "00")

                    .BorderStyle = BorderStyle.None
                    .Visible = False
                    AddHandler .PackageName_Changed, AddressOf ucPackageName_Changed_Sub
                    AddHandler .PackageState_Changed, AddressOf ucPackageState_Changed_Sub
                End With
                tpPackages.Controls.Add(ucPackage1(i))
            Next
        Next
    End Sub
    Friend Sub setUcRelays_Size_Location(RelaysCount As Int16)

    End Sub

    ''' <summary>
    ''' Rebuilds the whole "!@!"-joined name string from every relay control rather than patching
    ''' one entry, so its order matches what setAreasNames splits. It then saves settings and bumps
    ''' LastNameIndex before writing all four update counters.
    ''' </summary>
    Sub ucRelayName_Changed_Sub(SelName As String, Tag As String)
        Dim s = ""
        For r = 0 To 0
            For i = 0 To ucRelaysPro1.GetLength(0) - 1
                If i > 0 Then s &= "!@!"
                s &= ucRelaysPro1(i, r).prName
            Next
            If r < 0 Then s &= "!@!"
        Next
        pSettings.Areas_Names = s
        pSettings.SaveSettings()
        LastNameIndex += 1
        WriteLastUpdate(LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex)
    End Sub

    ''' <summary>
    ''' Saves the package names and bumps LastNameIndex so that WriteLastUpdate records a name
    ''' change, as ucRelayName_Changed_Sub does for relays.
    ''' </summary>
    Sub ucPackageName_Changed_Sub(SelName As String, Tag As String)
        pSettings.PackagesNames = GetAllPackagesStr()
        pSettings.SaveSettings()
        LastNameIndex += 1
        WriteLastUpdate(LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex)
    End Sub

    Sub ucRelayVolume_Changed_Sub(Volume As Int16, Tag As String)
        pSettings.SaveSettings()

    End Sub


    ''' <summary>
    ''' While the audio state is TakeEvent and the screen is in Edit mode, the group is encoded as
    ''' one '1' or '0' per relay, e.g. relays 0 and 2 of four on gives "1010", and stored in the
    ''' edited event's Pa_Areas. In every other case only the toggled relay's Tag column in
    ''' audio-source row conAudioState is changed and the file is saved. Errors are shown in a
    ''' message box.
    ''' </summary>
    Private Sub ucRelayState_Changed_Sub(OnOff As Boolean, Tag As String, Apply As Boolean)
        Try
            If conAudioState = enTabEmergency.TakeEvent Then '
                If conState = AlarmsState.Edit Then
                    Dim s = ""
                    For r = 0 To 0
                        For i = 0 To ucRelaysPro1.GetLength(0) - 1
                            If ucRelaysPro1(i, r).prOn Then
                                s &= "1"
                            Else
                                s &= "0"
                            End If
                        Next
                    Next
                    DvEvents(ucEvents1.prRowIndex).Item("Pa_Areas") = s
                Else
                    dtAudioSources.Rows(conAudioState)(Tag) = OnOff
                    SaveAudioSourcesFile(MainPath & "GeneralData\AudioSources.dat", dtAudioSources)
                End If

            Else
                dtAudioSources.Rows(conAudioState)(Tag) = OnOff
                SaveAudioSourcesFile(MainPath & "GeneralData\AudioSources.dat", dtAudioSources)
            End If

            ' Apply sends all prRelaysCount states of the current group to the hardware at once;
            ' btnAllOnOff_Click passes False here and makes a single SetPowerAreas call itself.
            If Apply Then
                Dim OnOfArr(prRelaysCount - 1) As Boolean
                For i = 0 To OnOfArr.Length - 1
                    OnOfArr(i) = ucRelaysPro1(i, prGroupsIndex).prOn
                Next

                SetPowerAreas(OnOfArr, conFreeLicence, prGroupsIndex)
            End If
            LastRelaysIndex += 1
            WriteLastUpdate(LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex)
        Catch ex As Exception
            MsgBox(ex.Message, , "ucRelayState_Changed_Sub")
        End Try
    End Sub

    ''' <summary>
    ''' In TakeEvent plus Edit mode the chosen package is stored only in the edited event and lit on
    ''' screen, leaving pSettings.PackagesIndex unchanged. Otherwise prPackageIndex updates both the
    ''' setting and the lights.
    ''' </summary>
    Private Sub ucPackageState_Changed_Sub(Tag As String, Apply As Boolean)
        Try
            If conAudioState = enTabEmergency.TakeEvent Then '==
                If conState = AlarmsState.Edit Then

                    DvEvents(ucEvents1.prRowIndex).Item("PackageIndex") = Tag
                    DvEvents(ucEvents1.prRowIndex).EndEdit()

                    For i = 0 To 7
                        ucPackage1(i).prOn = (i = Val(Tag))
                    Next
                Else
                    prPackageIndex = Val(Tag)
                End If
            Else
                prPackageIndex = Val(Tag)
            End If
            pSettings.SaveSettings()

            ' The preallocated array is replaced by the GetOutputs result for group 0 only, and
            ' that result is then sent through SetPowerAreas.
            If Apply Then
                Dim Outputs(prRelaysCount - 1) As Boolean
                For i = 0 To 0
                    Outputs = GetOutputs(myAudioState, prRelaysCount, i, State_Package, Val(Tag))
                    SetPowerAreas(Outputs, conFreeLicence, i)
                Next

            End If
            LastRelaysIndex += 1
            WriteLastUpdate(LastUpdateIndex, LastUserAlamIndex, LastRelaysIndex, LastNameIndex)
        Catch ex As Exception
            MsgBox(ex.Message, , "ucPackageState_Changed_Sub")
        End Try
    End Sub

    ''' <summary>
    ''' Routes a calendar-type change through conCalendarType, which stores it in settings and
    ''' pushes it back to the calendar.
    ''' </summary>
    Private Sub CalendarType_Changed_Sub(CalendarType As String)

        conCalendarType = CalendarType

    End Sub
    ''' <summary>
    ''' Stored in My.Settings and saved immediately; the setter also copies the flag to every bsp
    ''' player. While it is True, SetPowerAreas computes outputs but skips all hardware writes.
    ''' </summary>
    Public Property conFreeLicence As Boolean
        Get
            Return My.Settings.Free_Licence
        End Get
        Set(value As Boolean)
            My.Settings.Free_Licence = value
            My.Settings.Save()

            For i = 0 To bsp.Length - 1
                bsp(i).prFreeLicence = value
            Next
        End Set
    End Property

    Public WriteOnly Property conIsJewish As Boolean
        Set(value As Boolean)
            ucAllTables1.conIsJewish = value
            frmEditEvent.prIsJewish = value
        End Set
    End Property

    Public WriteOnly Property conBackColor As Color
        Set(value As Color)
            Me.BackColor = value
            ucAllTables1.conAllBackColor = value
            ucEvents1.conAllBackColor = value
            ucMonthlyCal1.conAllBackColor = value
            lblCalendarTitle.BackColor = value
            pnlAllTables.BackColor = value
            ucEmergency1.conAllBackColor = value

        End Set
    End Property

    ''' <summary>
    ''' Value 1 gives Hebrew texts and right-to-left layout, value 0 gives English and
    ''' left-to-right; any other value only forwards the language to the child controls.
    ''' </summary>
    Public WriteOnly Property conInterfaceLanguage As Byte
        Set(value As Byte)

            ucEvents1.conInterfaceLanguage = value
            ucAllTables1.conInterfaceLanguage = value
            ucMonthlyCal1.conInterfaceLanguage = value
            ucEmergency1.prInterfaceLanguage = value
            InterfaceLanguage = value
            Dim Dck As DockStyle
            Select Case value
                Case 1
                    Dck = DockStyle.Right
                Case Else
                    Dck = DockStyle.Left
            End Select
            Select Case value
                Case 1

                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    lblCalendarTitle.Text = "תאריך ושעה"
                    tpEmergency.Text = "חירום"
                    tpTables.Text = "טבלאות"
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    lblCalendarTitle.Text = "Date and Time"
                    tpEmergency.Text = "Emergency"
                    tpTables.Text = "Tables"
            End Select
            setLblTimerTexts()

        End Set
    End Property

    ''' <summary>
    ''' Child controls receive the new state first, then each mode sets its own enabling. Edit
    ''' unchecks the calendar timer, which makes RefreshAudio close any clip. Real_Time checks and
    ''' hides the timer and reloads the day's table. Simulation enables the calendar so a date can
    ''' be chosen. Test has no timer change. The holidays toolbar button is enabled only in Edit.
    ''' </summary>
    Property conState() As Byte
        Get
            Return myState
        End Get
        Set(value As Byte)
            myState = value
            ucEvents1.conState = value
            ucMonthlyCal1.conState = value
            setLblTimerTexts()

            Select Case myState
                Case AlarmsState.Edit 'מצב עריכה
                    With ucMonthlyCal1
                        .Enabled = True
                        .chkTimer.Checked = False
                        .chkTimer.Visible = False
                    End With
                    With ucEvents1
                        .Enabled = True
                        .UpdateTitle()
                    End With
                    ucAllTables1.Enabled = True
                    ucEmergency1.prEditMode = True
                    ucEmergency1.tmrEmergency.Enabled = False
                Case AlarmsState.Test 'מצב בדיקה
                    ucMonthlyCal1.Enabled = False
                    ucMonthlyCal1.chkTimer.Visible = False
                    ucEvents1.Enabled = True
                    ucEvents1.UpdateTitle()
                    ucAllTables1.Enabled = False
                    ucEmergency1.prEditMode = False
                Case AlarmsState.Real_Time ' מצב זמן אמת
                    ucMonthlyCal1.chkTimer.Enabled = False
                    ucMonthlyCal1.chkTimer.Checked = True
                    ucMonthlyCal1.chkTimer.Visible = False
                    ucMonthlyCal1.Enabled = False
                    ucEvents1.Enabled = False
                    ucAllTables1.Enabled = False
                    Refresh_Suitable_Table()
                    ucEmergency1.prEditMode = False
                    ucEmergency1.tmrEmergency.Enabled = False
                Case AlarmsState.Simulation 'מצב סימולציה
                    ucMonthlyCal1.Enabled = True
                    ucMonthlyCal1.chkTimer.Enabled = True

                    ucMonthlyCal1.chkTimer.Visible = True
                    ucMonthlyCal1.chkTimer.Checked = True
                    ucEvents1.Enabled = False
                    ucAllTables1.Enabled = False
                    ucEmergency1.prEditMode = False
                    ucEmergency1.tmrEmergency.Enabled = False

            End Select
            ucAllTables1.UpdateTitle()
            ucEmergency1.prState = myState
            frmMain.tsbHolidays.Enabled = (value = AlarmsState.Edit)

        End Set
    End Property

    ''' <summary>
    ''' Loading a table means handing its file name to the events control.
    ''' </summary>
    Private Sub Table_Changed_Sub(SelFileName As String)
        ucEvents1.prFileName = SelFileName
    End Sub

    ''' <summary>
    ''' Edit and Simulation take any date. Real_Time takes a date only when the sender type is
    ''' Timer; a user change prompts to switch to Simulation, and the date is applied only on Yes. A
    ''' language value other than 0 or 1 shows no prompt and drops the date. Dates raised in Test
    ''' mode are ignored.
    ''' </summary>
    Sub CivilDate_Changed_Sub(selCivilDate As Civil_Date, ObjType As Type)

        Select Case conState
            Case AlarmsState.Edit
                conCivilDate = selCivilDate
            Case AlarmsState.Real_Time
                If ObjType IsNot GetType(Timer) Then
                    Dim rslt As MsgBoxResult
                    Select Case InterfaceLanguage
                        Case 1
                            rslt = MsgBox("אי אפשר לשנות תאריך במצב זמן אמת" & vbNewLine &
                                          "האם ברצונך לעבור למצב סימולציה?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
                        Case 0
                            rslt = MsgBox("You can't change date in Real Time state. " & vbNewLine &
                                          "change to simulation state?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
                    End Select

                    If rslt = MsgBoxResult.Yes Then
                        ' The state is switched before the date is applied, so the new date is
                        ' handled under Simulation rules.
                        conState() = AlarmsState.Simulation
                        conCivilDate = selCivilDate
                    End If
                Else
                    conCivilDate = selCivilDate
                End If
            Case AlarmsState.Simulation
                conCivilDate = selCivilDate
        End Select

    End Sub

    Public Property conCivilDate() As Civil_Date
        Get
            Return myCivilDate
        End Get
        Set(value As Civil_Date)

            ' SameDay compares day, month and year with the previous date. For example, 10:00 to
            ' 11:00 on the same day skips the table reload, only moves the calendar's time and the
            ' Hebrew hour, yet still refreshes events outside Edit.
            Dim SameDay = True
            SameDay = SameDay And myCivilDate.Day = value.Day
            SameDay = SameDay And myCivilDate.Month = value.Month
            SameDay = SameDay And myCivilDate.Year = value.Year


            myCivilDate = value
            ' The main form's title is refreshed on every set, including every timer tick.
            frmMain.SetMeText(InterfaceLanguage)

            ' Outside Edit mode, events are re-evaluated on every set, but the table is reloaded
            ' only on a day change.
            If conState <> AlarmsState.Edit Then

                If Not SameDay Then
                    Refresh_Suitable_Table()
                End If

                ' Event refresh runs only when the main form's audio state is Bell or StandBy. In any
                ' other state the event grid just loses its selection.
                Select Case frmMain.conAudioState
                    Case AudioStateEnum.Bell, AudioStateEnum.StandBy ' כן לבצע
                        Refresh_PrivateEvents()
                    Case Else
                        ucEvents1.dgEvents.ClearSelection()
                End Select

            End If
            If Not SameDay Then
                ' A day change converts the date to Hebrew with myPlace's time zone, so conPlace
                ' must be set first, and the calendar receives the full date.
                myHebDate = ModHebDate.CivilDateToHebrew_Date(myCivilDate, myPlace.nTimeZone)
                ucMonthlyCal1.conCivilDate = myCivilDate
            Else
                ucMonthlyCal1.SetTime(myCivilDate.Hours)
                myHebDate.Hours = myCivilDate.Hours
            End If

        End Set
    End Property

    ''' <summary>
    ''' Uses the main form's location time zone, not myPlace. A -1 from Get_Suitable_Table clears
    ''' the table selection and loads the name "No_File_Found.Events". A valid row different from
    ''' the current selection loads MainPath &amp; "EventsTables\" &amp; Name &amp; ".Events", e.g.
    ''' Name "Winter" gives "...EventsTables\Winter.Events". Re-selecting the same row reloads
    ''' nothing, and a row beyond DvEventsTables is ignored.
    ''' </summary>
    Private Sub Refresh_Suitable_Table()
        Dim myHebDate = ModHebDate.CivilDateToHebrew_Date(myCivilDate, frmMain.conLocation.nTimeZone)
        Dim RowIndex = Get_Suitable_Table(myHebDate)
        Select Case RowIndex
            Case -1
                ucAllTables1.conSelRowIndex = -1
                Table_Changed_Sub("No_File_Found.Events")
            Case Is <= DvEventsTables.Count - 1
                If RowIndex <> ucAllTables1.conSelRowIndex Then
                    ucAllTables1.conSelRowIndex = RowIndex
                    Dim FileName As String = DvEventsTables(RowIndex)("Name")
                    FileName = MainPath & "EventsTables\" & FileName & ".Events"
                    Table_Changed_Sub(FileName)
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Exits at once when no events table is loaded. Otherwise GetFirstEnableEvent picks the event
    ''' in force for the current date, place and calendar type. That row's loop, volume, music order
    ''' and audio index are copied to player 0, and its file or folder name is chosen by event type.
    ''' A blank name becomes "NoAudio", so RefreshAudio stops playback instead of starting nothing.
    ''' </summary>
    Sub Refresh_PrivateEvents()
        Dim FileName_Or_DirName As String = ""
        Dim msg As String = ""
        Dim Event_Type As Byte
        Dim P_Outputs() As Boolean
        Dim IsHoliday As Boolean
        Try
            If dtEvents Is Nothing Then Exit Sub

            FirstEnableEvent = GetFirstEnableEvent(conCivilDate, conPlace, conCalendarType, IsHoliday)
            Dim is_J_Day = ""
            Dim is_H_Day = ""


            Select Case InterfaceLanguage
                Case 1
                    is_H_Day = "יום חופשה"
                    is_J_Day = "יום פעילות"
                Case 0
                    is_H_Day = "Holiday"
                    is_J_Day = "Activity Day"

            End Select

            ' Event type 0 is kept when no event is in force.
            Event_Type = 0


            If FirstEnableEvent >= 0 Then
                With DvEvents(FirstEnableEvent)

                    bsp(0).prIsLoop = CBool(.Item("IsLoop"))
                    bsp(0).prVolume = .Item("Alarm_Volume")
                    bsp(0).prMusicOrder = Val(.Item("Music_Order").ToString)

                    Event_Type = CByte(.Item("Event_Type"))

                    bsp(0).prAudioFilesIndex = .Item("AudioFilesIndex")
                    Select Case Event_Type
                        Case enEvent_Type.OneAudioFile
                            FileName_Or_DirName = .Item("AudioFileName").ToString
                        Case enEvent_Type.OneDirectory
                            FileName_Or_DirName = .Item("MusicDirName").ToString
                    End Select
                    If FileName_Or_DirName.Trim = "" Then FileName_Or_DirName = "NoAudio"

                End With
                ' Selecting the event's row in the grid is cosmetic, so any failure here is
                ' ignored.
                Try
                    ucEvents1.dgEvents.CurrentCell = ucEvents1.dgEvents("EventText", FirstEnableEvent)
                Catch ex As Exception

                End Try
            Else
                ' With no event in force the grid loses its current cell and selection.
                FileName_Or_DirName = "NoAudio"
                ucEvents1.dgEvents.CurrentCell = Nothing
                If ucEvents1.dgEvents.CurrentCell Is Nothing Then ucEvents1.dgEvents.ClearSelection()
            End If
            ' The jumper level is read from the first IA web controller only when OnJumper is On
            ' or Off.
            Select Case pSettings.OnJumper

                Case OnJumper_On, OnJumper_Off

                    jumper = cIaWeb1(0).prJumper
                    jumper = jumper

            End Select

            ' Update ADAM (only) 
            If pSettings.PA_Control Then
                Dim Relays_or_Package = ""
                Dim packageIndex As Int32 = 0
                Dim Areas As String

                ' Runs once per cIaWeb1 entry. With an event, outputs come from GetBellOutputs
                ' using the event's mode, package index and Pa_Areas, and are sent to the hardware
                ' and mirrored on the relay controls. Without one, only the main form's audio
                ' state is set to TakeEvent.
                For rc = 0 To cIaWeb1.Length - 1
                    P_Outputs = New Boolean(prRelaysCount - 1) {}
                    If FirstEnableEvent >= 0 Then
                        With DvEvents(FirstEnableEvent)
                            Areas = .Item("Pa_Areas").ToString
                            Relays_or_Package = .Item("Relays_or_Package").ToString
                            packageIndex = .Item("PackageIndex").ToString
                            ' An area string shorter than the relay count is replaced by all ones,
                            ' e.g. "101" with 8 relays becomes "11111111", so every area is on.
                            If Areas.Length < prRelaysCount Then Areas = StrDup(prRelaysCount, "1")
                            P_Outputs = GetBellOutputs(prRelaysCount, rc, Relays_or_Package, packageIndex, Areas)
                        End With
                        frmMain.conAudioState = enTabEmergency.Real_Time
                        SetPowerAreas(P_Outputs, conFreeLicence, rc)
                        SetUcRelaysProState(P_Outputs, rc)
                    Else
                        frmMain.conAudioState = enTabEmergency.TakeEvent

                    End If
                Next
                ' Lights the event's package only when the last event read was in package mode;
                ' with no event the mode stays "" and the lights are unchanged.
                If Relays_or_Package = State_Package Then

                    For I = 0 To 7
                        ucPackage1(I).prOn = I = packageIndex
                    Next
                End If

            End If


            ' With no event the clip is closed and the last name cleared, so the next event always
            ' starts its audio.
            Select Case FirstEnableEvent >= 0
                Case True
                    RefreshAudio(FileName_Or_DirName, Event_Type)
                Case False
                    bsp(0).CloseClip()
                    Last_FileName_Or_DirName = ""
            End Select

        Catch ex As Exception
            ' The error path stops audio first. In real time it writes the error and the event
            ' text to the protocol, limited by the static timer below. If that itself fails, the
            ' stack trace goes to the clipboard and the original message is shown.
            Try
                bsp(0).CloseClip()
                msg = ex.Message
                ' Static and measured in seconds of the day, so at most one protocol row is
                ' written per 60 seconds; a time below the stored one is a new day.
                Static LastProtocolRowSeconds As Int32 = 0
                ' For example, a row written at 36000 s (10:00:00) blocks errors at 10:00:30,
                ' allows one at 10:01:01, and any error after midnight (time below 36000) is
                ' written again.
                If Now.TimeOfDay.TotalSeconds > LastProtocolRowSeconds + 60 Or Now.TimeOfDay.TotalSeconds < LastProtocolRowSeconds Then
                    LastProtocolRowSeconds = Now.TimeOfDay.TotalSeconds
                    If frmMain.conState = AlarmsState.Real_Time Then
                        WriteProtocolRow(conCivilDate, FileName_Or_DirName, msg, ucEvents1.dgEvents("EventText", FirstEnableEvent).Value)
                    End If
                End If

            Catch ex3 As Exception
                Clipboard.Clear()
                Clipboard.SetText(ex3.StackTrace.ToString)
                MsgBox(ex.Message, , "Refresh_PrivateEvents")
            End Try

        End Try


    End Sub
    ''' <summary>
    ''' Output is ByRef and changed in place, so callers such as Refresh_PrivateEvents mirror the
    ''' jumper-adjusted values on screen. With jumper True, [True, False] becomes [True, True] under
    ''' OnJumper_On and [False, False] under OnJumper_Off; Ignore leaves it unchanged. The array
    ''' then goes to the controller chosen by prControlKind, and the virtual kind writes nothing.
    ''' </summary>
    Friend Sub SetPowerAreas(ByRef Output() As Boolean, FreeLicence As Boolean, Grp As Int16)

        For i = 0 To Output.Length - 1
            Select Case pSettings.OnJumper
                Case OnJumper_Ignore
                    Output(i) = Output(i)
                Case OnJumper_On
                    Output(i) = Output(i) Or jumper
                Case OnJumper_Off
                    Output(i) = Output(i) And Not jumper
            End Select
        Next

        If FreeLicence = False Then
            Try

                Select Case prControlKind
                    Case ControlKind_ADEN.ADAM

                        ' An ADAM controller is switched on again after a write if its status
                        ' reads False.
                        cAdam1.Set_Values(Output)
                        If cAdam1.prStatus = False Then
                            cAdam1.AdamOn()
                        End If
                    Case ControlKind_ADEN.IAHAL

                        ' For IAHAL the write goes to the group's own controller with its
                        ' activation flag; the control message is cleared only when that
                        ' controller's status is True, and the serial branch follows the same
                        ' rule.
                        cIaWeb1(Grp).WriteOutputs(Output, cIaWeb1(Grp).prActiv)
                        If cIaWeb1(Grp).prStatus = False Then
                        Else
                            prControlMsg = ""
                        End If


                    Case ControlKind_ADEN.SerialPort
                        cIA1.SetRelaysState(Output)
                        If cIA1.prStatus = False Then
                        Else
                            prControlMsg = ""
                        End If
                    Case Else

                End Select
            Catch ex As Exception
                Clipboard.SetText(ex.StackTrace)
                MsgBox(ex.Message, , "SetPowerAreas - Copied")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Copies only indices that fit the first dimension of ucRelaysPro1, so a longer output array
    ''' is cut off instead of failing.
    ''' </summary>
    Friend Sub SetUcRelaysProState(Output() As Boolean, grp As Int16)
        For i = 0 To Output.Length - 1
            If i <= ucRelaysPro1.GetLength(0) - 1 Then
                ucRelaysPro1(i, grp).prOn = Output(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Checks run in order: an unchecked calendar timer, the "Status_Off" client state or a player
    ''' that is not ready each close the clip and return. The licence notice appears only on the
    ''' first "Status_Off" pass because MSG_Counter is static. Any exception stops audio and writes
    ''' a protocol row tagged "RefreshAudio".
    ''' </summary>
    Private Sub RefreshAudio(FileName_Or_DirName As String, Event_Type As Byte)
        Dim PlayListFiles() As String
        Dim playList As Boolean
        Try
            If ucMonthlyCal1.chkTimer.Checked = False Then
                bsp(0).CloseClip()
                Exit Sub
            Else
                If conClientStatus = "Status_Off" Then
                    Static MSG_Counter As Int16 = 0
                    MSG_Counter += 1
                    If MSG_Counter < 2 Then
                        Select Case InterfaceLanguage
                            Case 1
                                showMsg(MsgHeb1, InterfaceLanguage, "חדש רישיון!")
                            Case 0
                                showMsg(msgEng1, InterfaceLanguage, "Renew licence!")
                        End Select

                    End If
                    bsp(0).CloseClip()
                    Exit Sub
                ElseIf Not bsp(0).IsReady Then

                    bsp(0).CloseClip()
                    Exit Sub
                Else
                    If FileName_Or_DirName <> "NoAudio" Then
                        ' Playback restarts when the event's audio differs from the last one
                        ' started or the player is not playing, and then only if EndLoopsPlayed
                        ' returns True.
                        If Last_FileName_Or_DirName <> FileName_Or_DirName Or bsp(0).prBASS_ACTIVE <> Un4seen.Bass.BASSActive.BASS_ACTIVE_PLAYING Then
                            playList = True
                            If bsp(0).EndLoopsPlayed(playList) Then
                                Last_FileName_Or_DirName = FileName_Or_DirName
                                ' In real time each audio start is written to the protocol with
                                ' the event's text.
                                If frmMain.conState = AlarmsState.Real_Time Then WriteProtocolRow(conCivilDate, FileName_Or_DirName, "", DvEvents(FirstEnableEvent).Item("EventText").ToString)
                                bsp(0).prEvent_Type = Event_Type
                                Select Case Event_Type
                                    Case enEvent_Type.Emergency
                                        ' Emergency audio is a single file under "Emergency
                                        ' Sounds"; audio index -1 resets the player's position in
                                        ' its list.
                                        PlayListFiles = New String() {MainPath & "Emergency Sounds\" & FileName_Or_DirName}
                                        bsp(0).prAudioFilesIndex = -1
                                        bsp(0).prPlayListFiles = PlayListFiles
                                        bsp(0).Play()

                                    Case enEvent_Type.OneAudioFile
                                        ' Several files are joined by "°", so "a.mp3°b.mp3"
                                        ' becomes two paths under MainPath & "Media\" played as
                                        ' one list.
                                        PlayListFiles = Split(FileName_Or_DirName, "°")
                                        For i = 0 To PlayListFiles.Length - 1
                                            PlayListFiles(i) = MainPath & "Media\" & PlayListFiles(i)
                                        Next
                                        bsp(0).prAudioFilesIndex = -1
                                        bsp(0).prPlayListFiles = PlayListFiles
                                        bsp(0).Play()


                                    Case enEvent_Type.OneDirectory
                                        bsp(0).prMusicDir = FileName_Or_DirName
                                        bsp(0).Play()

                                End Select
                            End If
                        End If
                    Else

                        ' "NoAudio" stops playback and clears the last name so the next real audio
                        ' always starts.
                        bsp(0).CloseClip()
                        If Last_FileName_Or_DirName <> "" Then

                            Last_FileName_Or_DirName = ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            bsp(0).CloseClip()
            WriteProtocolRow(conCivilDate, FileName_Or_DirName, ex.Message, "RefreshAudio")

        End Try
    End Sub

    ''' <summary>
    ''' Setting the kind creates its controller object and subscribes to its message event. Any
    ''' unknown value is replaced by Kind_Virtual, and only that fallback calls My.Settings.Save
    ''' here. SetPowerAreas, SetDataForRc and tmrDryContact_Tick all branch on this value, so it
    ''' must be set before they run.
    ''' </summary>
    Public Property prControlKind() As String
        Get
            Return My.Settings.Control_Kind
        End Get
        Set(value As String)
            My.Settings.Control_Kind = value
            Select Case My.Settings.Control_Kind
                Case ControlKind_ADEN.ADAM
                    cAdam1 = New cAdam
                    AddHandler cAdam1.Msg, AddressOf Control_MSG_Sub
                Case ControlKind_ADEN.SerialPort
                    cIA1 = New cGet_IA_Data
                    AddHandler cIA1.ErrMsg, AddressOf Control_MSG_Sub
                Case ControlKind_ADEN.IAHAL
                    ' Only entry 0 of cIaWeb1 is created, with its activation flag from
                    ' pSettings.IpActiv(0).
                    For i = 0 To 0
                        cIaWeb1(i) = New cIaWeb
                        cIaWeb1(i).prActiv = pSettings.IpActiv(i)
                        AddHandler cIaWeb1(i).ErrMsg, AddressOf Control_MSG_Sub
                    Next
                Case Else
                    My.Settings.Control_Kind = Kind_Virtual
                    My.Settings.Save()
            End Select


        End Set
    End Property

    ''' <summary>
    ''' Keeps only the text of a controller message in prControlMsg.
    ''' </summary>
    Private Sub Control_MSG_Sub(txt As String, isError As Boolean, rcIndex As Short)
        prControlMsg = txt
    End Sub

    ''' <summary>
    ''' Writes the player's current file index back into the event row in force so it is kept with
    ''' the event; it is ignored when no event is in force.
    ''' </summary>
    Private Sub AudioFilesIndexChanged_Sub(Index As Int32)
        If FirstEnableEvent >= 0 Then DvEvents(FirstEnableEvent).Item("AudioFilesIndex") = Index
    End Sub

    Public Sub setLblTimerTexts()

    End Sub

    ''' <summary>
    ''' The place also supplies the time zone for the Hebrew date in conCivilDate and is passed to
    ''' GetFirstEnableEvent.
    ''' </summary>
    Property conPlace() As PlaceProperties
        Get
            Return myPlace
        End Get
        Set(value As PlaceProperties)
            myPlace = value
            ucMonthlyCal1.conPlace = myPlace
        End Set
    End Property

    ''' <summary>
    ''' Backed by settings, so the calendar type survives restarts and is what GetFirstEnableEvent
    ''' receives.
    ''' </summary>
    Public Property conCalendarType() As String
        Get
            Return pSettings.sel_Calendar_Type
        End Get
        Set(value As String)
            pSettings.sel_Calendar_Type = value
            ucMonthlyCal1.conCalendarType = pSettings.sel_Calendar_Type
        End Set
    End Property

    Public Property conRightToLeft() As String
        Get
            Return myRightToLeft
        End Get
        Set(value As String)
            myRightToLeft = value
            ucMonthlyCal1.conRightToLeft = myRightToLeft
        End Set
    End Property

    ''' <summary>
    ''' The calendar is marked loaded before its size handler runs, so its layout is computed with
    ''' final sizes.
    ''' </summary>
    Private Sub ucMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ucMonthlyCal1.AfterLoad = True
        ucMonthlyCal1.uc_SizeChanged()
    End Sub

    Private Sub SC1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SC1.SplitterMoved
        ' The splitter position is saved only after the owner sets AfterLoad and while the control
        ' is visible, so startup layout does not overwrite the stored value.
        If AfterLoad And Me.Visible Then pSettings.SplitterDistance = SC1.SplitterDistance
    End Sub

    Private Sub rbn_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub ucMain_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If AfterLoad Then
            Dim X As Int16 = ucMonthlyCal1.pnlRightMargin.Width
        End If
    End Sub

    Private Sub lblFileName_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The calendar timer is paused while a controller is reconfigured and restored to its earlier
    ''' state even after an exception, because the Catch only records the message. The result is
    ''' "OK" or the exception text. ADAM gets the IP and is switched on, IAHAL entry ind gets port
    ''' "23", address "00" and the IP, and the serial kind needs nothing.
    ''' </summary>
    Friend Function SetDataForRc(IpAddress As String, ind As Int16) As String
        Dim CalendarTimer_Is_Enabled = ucMonthlyCal1.tmrCalendar.Enabled
        SetDataForRc = "OK"

        ucMonthlyCal1.tmrCalendar.Enabled = False
        Try
            Select Case prControlKind
                Case ControlKind_ADEN.SerialPort


                Case ControlKind_ADEN.ADAM
                    cAdam1.prInterfaceLanguage = pSettings.InterfaceLanguage
                    cAdam1.prIP = IpAddress
                    cAdam1.prRcIndex = 0
                    cAdam1.AdamOn()

                Case ControlKind_ADEN.IAHAL
                    cIaWeb1(ind).prErrCount = 0
                    cIaWeb1(ind).prPort = "23"
                    cIaWeb1(ind).prInterfaceLanguage = pSettings.InterfaceLanguage
                    cIaWeb1(ind).prSerialAddress = "00"
                    cIaWeb1(ind).prIP = IpAddress

            End Select
        Catch ex As Exception
            SetDataForRc = ex.Message
        End Try
        ucMonthlyCal1.tmrCalendar.Enabled = CalendarTimer_Is_Enabled
    End Function

    ''' <summary>
    ''' Reads the controller's input array on each tick; the virtual kind gives a single False. The
    ''' first active input that has a matching row in the emergency grid plays that row's alarm and
    ''' ends the tick. Active inputs beyond the grid's rows are skipped.
    ''' </summary>
    Private Sub tmrDryContact_Tick(sender As Object, e As EventArgs) Handles tmrDryContact.Tick
        Dim isActivArr() As Boolean

        Dim msg = ""
        Select Case prControlKind
            Case ControlKind_ADEN.ADAM
                isActivArr = cAdam1.prInputArr
            Case ControlKind_ADEN.IAHAL
                isActivArr = cIaWeb1(0).ReadInputs()
            Case ControlKind_ADEN.SerialPort
                isActivArr = cIA1.prInputsArr
            Case Else
                isActivArr = {False}
        End Select

        Static old_conAudioState As Byte

        For i = 0 To isActivArr.Length - 1
            If isActivArr(i) Then

                With ucEmergency1
                    If i <= .dgEmergency.RowCount - 1 Then

                        old_conAudioState = frmMain.conAudioState
                        ' The alarm is restarted only if the audio state is not Start_Emergency or a
                        ' different row is selected. A held contact therefore does not restart the same
                        ' alarm on every tick.
                        If frmMain.conAudioState <> AudioStateEnum.Start_Emergency Or Not .SelRowIndex = i Then
                            frmMain.conAudioState = enTabEmergency.UcEmergency
                            .SelRowIndex = i
                            .PlayAlarm(i)
                        End If
                        Exit Sub
                    End If

                End With
            End If
        Next

    End Sub

    Private Sub pnlRelayesStatus_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' The state comes from which button raised the click. Each relay is updated through
    ''' ucRelayState_Changed_Sub with Apply False, so the audio-sources file is saved and
    ''' LastRelaysIndex bumped once per relay, then SetPowerAreas writes all states once. Relay 3 of
    ''' group 0 gets Tag "03".
    ''' </summary>
    Private Sub btnAllOnOff_Click(sender As System.Object, e As System.EventArgs) Handles btnAllOn.Click, btnAllOff.Click
        Dim state As Boolean = sender.name = btnAllOn.Name

        Dim OnOfArr(prRelaysCount - 1) As Boolean
        For j = 0 To OnOfArr.Length - 1
            OnOfArr(j) = state
        Next

        For i = 0 To prRelaysCount - 1
            ucRelaysPro1(i, prGroupsIndex).prOn = state
            OnOfArr(i) = state
            ucRelayState_Changed_Sub(state, Format(i + prGroupsIndex * ucRelaysPro1.GetLength(0), "00"), False)
        Next

        SetPowerAreas(OnOfArr, conFreeLicence, prGroupsIndex)
    End Sub

    ''' <summary>
    ''' Only group 0 is laid out, and layout errors are swallowed so a resize never raises.
    ''' </summary>
    Private Sub tcRelayesStatus_Resize(sender As System.Object, e As System.EventArgs) Handles tcRelayesStatus.Resize
        Try
            For r = 0 To 0
                tcRelayesStatus_Resize_Sub(r)
            Next
        Catch ex As Exception
            ex = ex
        End Try
    End Sub
    ''' <summary>
    ''' Guards against resize events raised before the constructor creates the relay controls. Rows
    ''' = relay count / 8 rounded: 32 gives 4, 16 gives 2, and 6 gives 1. For example, a page 420
    ''' wide and 200 high with 32 relays gives controls 48 × 45, with column 2 of row 1 at (108,
    ''' 53). With 6 relays the six are widened to fill the row, and the controls at indices 6 and 7
    ''' stay hidden.
    ''' </summary>
    Friend Sub tcRelayesStatus_Resize_Sub(grp As Int16) ' 0
        If tcRelayesStatus.TabPages.Count = 0 Then Exit Sub
        Try
            If grp <= 0 Then

                If tcRelayesStatus.Height > 0 Then
                    Dim GroupPage = tcRelayesStatus.TabPages(grp)
                    If ucRelaysPro1(0, 0) Is Nothing Then Exit Sub
                    Dim NumberOfRows As Int16 = prRelaysCount / 8
                    btnAllOn.Height = Int((GroupPage.Height - 20) / 2)
                    btnAllOff.Height = Int((GroupPage.Height - 20) / 2)

                    Dim Margin = 4
                    For r = 0 To NumberOfRows - 1
                        For c = 7 To 0 Step -1
                            Dim i = r * 8 + c
                            Dim uc = ucRelaysPro1(i, grp)
                            Select Case prRelaysCount
                                Case 6
                                    uc.Width = (GroupPage.Width - Margin * 7) / 6
                                    uc.Height = GroupPage.Height - Margin * 2
                                Case Else
                                    uc.Width = (GroupPage.Width - Margin * 9) / 8
                                    uc.Height = (GroupPage.Height - Margin * (NumberOfRows + 1)) / NumberOfRows
                            End Select
                            uc.Location = New Point(c * uc.Width + Margin * (c + 1), r * uc.Height + Margin * (r + 1))

                            uc.Visible = i <= prRelaysCount - 1
                        Next
                    Next
                End If
            End If
        Catch ex As Exception
            ex = ex
        End Try

    End Sub


    ''' <summary>
    ''' Lays out the eight packages in 2 rows of 4; a page 436 wide gives width (436 − 36) / 4 = 100
    ''' and places column 3 at x = 316. A package is shown only when its index is below the relay
    ''' count, so with 6 relays packages 6 and 7 are hidden.
    ''' </summary>
    Friend Sub tpPackages_Resize_Sub()
        If tpPackages.Height > 0 Then
            If ucPackage1(0) Is Nothing Then Exit Sub
            Dim NumberOfRows As Int16 = 2
            btnAllOn.Height = Int(tpPackages.Height / 2)
            btnAllOff.Height = Int(tpPackages.Height / 2)

            Dim Margin = 4
            For r = 0 To NumberOfRows - 1
                For c = 3 To 0 Step -1
                    Dim i = r * 4 + c
                    Dim uc = ucPackage1(i)
                    uc.Width = (tpPackages.Width - Margin * 9) / 4
                    uc.Height = (tpPackages.Height - Margin * (NumberOfRows + 1)) / NumberOfRows
                    uc.Location = New Point(c * uc.Width + Margin * (c + 1), r * uc.Height + Margin * (r + 1))

                    uc.Visible = i <= prRelaysCount - 1
                Next
            Next
        End If


    End Sub

    ''' <summary>
    ''' Routes the tab change through prGroupsIndex so names and layout follow the group; errors are
    ''' swallowed.
    ''' </summary>
    Private Sub tcRelayesStatus_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tcRelayesStatus.SelectedIndexChanged
        Try

            prGroupsIndex = tcRelayesStatus.SelectedIndex
            tcRelayesStatus_Resize_Sub(prGroupsIndex)
        Catch ex As Exception
            ex = ex
        End Try
    End Sub

    Private Sub tpPackages_Click(sender As System.Object, e As System.EventArgs) Handles tpPackages.Click

    End Sub

    Private Sub tpPackages_Resize(sender As System.Object, e As System.EventArgs) Handles tpPackages.Resize
        tpPackages_Resize_Sub()
    End Sub

    Private Sub tcRelaysOrPackages_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tcRelaysOrPackages.SelectedIndexChanged
        Try
            ' Acts only while the tab control has focus, i.e. on a user click; the
            ' prRelaysOrPackages setter also changes SelectedTab but must not re-save or write to
            ' the edited event. In Edit mode the chosen mode is stored in the edited event row.
            If tcRelaysOrPackages.Focused Then

                Select Case tcRelaysOrPackages.SelectedTab.Name
                    Case tpRelays.Name
                        pSettings.Relays_or_Package = State_Relays
                    Case tpPackages.Name
                        pSettings.Relays_or_Package = State_Package
                End Select

                prRelaysOrPackages = pSettings.Relays_or_Package
                pSettings.SaveSettings()

                If conState = AlarmsState.Edit Then
                    DvEvents(ucEvents1.prRowIndex).Item("Relays_or_Package") = pSettings.Relays_or_Package
                    DvEvents(ucEvents1.prRowIndex).EndEdit()
                End If

            End If
        Catch ex As Exception
            ex = ex

        End Try
    End Sub

    ''' <summary>
    ''' Package definitions are edited in a modal dialog.
    ''' </summary>
    Private Sub btnPackages_Click(sender As System.Object, e As System.EventArgs) Handles btnPackages.Click
        frmEditPackages.ShowDialog()
    End Sub
End Class
