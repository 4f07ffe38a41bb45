' Shows the rows of dtEmergencySounds in dgEmergency through dvEmergencySounds, sorted by
' AlarmName, and lets the user add, edit, delete, save or play them. SelRowIndex is a position in
' that sorted view. Grid clicks, SignRow and Emergency_Sound_Sub set it, and editing, deleting and
' playing act on the row it names. Play_Emergency_Sound starts the file once on the bsp player at
' Start_Emergency and sets tmrEmergency to fire just after the clip ends. Each tick replays it
' until LoopCounter passes the row's Loop_Count, then StopPlay ends it and frmMain.conState goes
' back to its saved value. Edits confirmed with OK, deletes and the Save button each write the
' whole table to EmergencySounds.txt under MainPath.
Option Explicit On

''' <summary>
''' Lists the emergency messages and plays the selected one on the emergency player, repeating
''' it with tmrEmergency.
''' </summary>
Public Class ucEmergency
#Region " Members "
    ''' <summary>
    ''' Position in the sorted dvEmergencySounds, not in dtEmergencySounds. A header click stores
    ''' -1, which the range checks before each use reject.
    ''' </summary>
    Friend SelRowIndex As Short
    ''' <summary>
    ''' True means the next Play_Emergency_Sound call starts the clip; False, set once a clip
    ''' starts, makes that call stop playback instead.
    ''' </summary>
    Private PlayPause As Boolean = True
    Private myEditMode As Boolean = False
    ''' <summary>
    ''' Replaced with the row's Loop_Count on every play, so this starting 5 only matters if nothing
    ''' has played yet.
    ''' </summary>
    Private myLoopCount As Short = 5
    ''' <summary>
    ''' Timer ticks since playback began; compared against prLoopCount in tmrEmergency_Tick.
    ''' </summary>
    Private LoopCounter As Short = 0
    ''' <summary>
    ''' 1 selects the right-to-left texts and 0 the English ones; any other value leaves the texts
    ''' and captions as they were.
    ''' </summary>
    Private InterfaceLanguage As Byte = 1
    ''' <summary>
    ''' Only the prState setter applies Enabled, so this starting real-time state has no effect
    ''' until prState is set.
    ''' </summary>
    Private myState As Byte = State_RealTime
#End Region

#Region " Properties "
    Public Property prState() As Byte
        Get
            Return myState
        End Get
        Set(ByVal value As Byte)
            myState = value
            ' Emergency enables the panel and Play, real time and simulation disable the whole
            ' panel, and Edit enables the panel but not Play.
            Select Case myState
                Case State_Emergency
                    tsbPlay.Enabled = True
                    Me.Enabled = True
                Case State_RealTime, State_Simulation
                    Me.Enabled = False
                Case State_Edit
                    Me.Enabled = True
                    tsbPlay.Enabled = False
            End Select
        End Set
    End Property
    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            ' Captions are set before the Select, so column headers follow the new language even
            ' when the value matches no case below.
            InterfaceLanguage = value
            setColumnsCaptions()
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    lblEmergency.Text = "הודעות לשעת חירום"
                    tsbAddEvent.Text = "הוסף"
                    tsbDeleteEvent.Text = "מחק"
                    tsbEditEvent.Text = "ערוך"
                    tsbEditEvent.ToolTipText = "ערוך אירוע חירום"
                    tsbPlay.Text = "נגן"
                    tsbSave.Text = "שמור"
                    tsbStop.Text = "עצור"
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    lblEmergency.Text = "Emergency messages"
                    tsbAddEvent.Text = "Add"
                    tsbDeleteEvent.Text = "Delete"
                    tsbEditEvent.Text = "Edit"
                    tsbEditEvent.ToolTipText = "Edit Emergency Event"
                    tsbPlay.Text = "Play"
                    tsbSave.Text = "Save"
                    tsbStop.Text = "Stop"
            End Select
        End Set
    End Property
    Public Property prLoopCount() As Short
        Get
            Return myLoopCount
        End Get
        Set(ByVal value As Short)
            myLoopCount = value
        End Set
    End Property
#End Region

#Region " Form Events "
    Private Sub ucEmergency_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        ' Keeps the label and tool strip matching the control, including when conAllBackColor sets
        ' the colour.
        lblEmergency.BackColor = Me.BackColor
        tsEmergency.BackColor = Me.BackColor
    End Sub
    Private Sub ucEmergency_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
#End Region

#Region " ToolStrip Events "
    Private Sub tsbAddEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddEvent.Click
        Dim nR As DataRow
        ' The new ID is one above the highest, so after a delete it still names no other row:
        ' with IDs 0, 2 and 3 the new row gets ID 4 and the name New_4. The first gets 0.
        Dim NewID As Short = CShort(If(dtEmergencySounds.Rows.Count = 0, 0, dtEmergencySounds.Compute("Max(ID)", "") + 1))
        ' The new row gets the next free ID, with a name built from it so that SignRow can locate
        ' it after the rebind.
        nR = ModEmergencySounds.NewDataRowEvent(dtEmergencySounds, NewID)
        nR.Item("AlarmName") = "New_" & NewID.ToString
        dtEmergencySounds.Rows.Add(nR)
        ' Marks the added row unchanged, the same state as the rows loaded from the file.
        dtEmergencySounds.AcceptChanges()
        RefreshBinding()
        ' The view is sorted by name, so the new row's position is looked up before the editor
        ' opens on SelRowIndex.
        SignRow(CStr(nR.Item("AlarmName")))
        Dim SubCalled As Boolean = False
        'Open Edit Form.
        EditEvent_Sub(dvEmergencySounds.Item(CInt(SelRowIndex)))
    End Sub
    Private Sub EditEvent_Sub(ByRef Dv As DataRowView)
        ' The dialog is filled from the row first, so it opens showing the current values.
        BindDataRowToForm(Dv)
        With frmEditEmergencySoundEvent
            ' Cleared before each showing, so a True left from an earlier OK cannot commit a
            ' cancelled edit.
            .IsOkExit = False
            .ShowDialog()
            'Fetch data to DataTable
            If .IsOkExit Then
                BindDataRow_From_Form(Dv)
                dtEmergencySounds.AcceptChanges()
                dgEmergency.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                SaveSimpleDataTable(MainPath & "Emergency Sounds\EmergencySounds.txt", dtEmergencySounds)
            End If
        End With
    End Sub
    Public Sub RefreshBinding()
        ' Under Mono, autosizing columns keep their headers' width (or throw while binding), so
        ' they are sized once bound; a grid binds again, dropping the settings below, when its
        ' handle is created later.
        dgEmergency.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        ' Reading Handle creates it now, so the binding and column settings below happen once and
        ' are not redone later.
        Call dgEmergency.Handle.ToInt32()
        ' This sort also serves SignRow, since DataView.Find searches the sort key, and it fixes
        ' the order that SelRowIndex counts in.
        dvEmergencySounds.Sort = "AlarmName"
        dgEmergency.DataSource = dvEmergencySounds
        dgEmergency.Columns.Item("ID").Visible = False
        setColumnsCaptions()
        dgEmergency.Font = New Font("arial", 11)
        dgEmergency.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub
    Private Sub SignRow(ByVal AlarmName As String)
        Dim SelIndex As Short = -1
        ' Find returns -1 when no row has this name, which leaves SelRowIndex unchanged. With
        ' duplicate names it returns one of them.
        SelIndex = CShort(dvEmergencySounds.Find(AlarmName))
        If SelIndex = -1 Then Exit Sub
        dgEmergency.CurrentCell = dgEmergency.Item("AlarmName", CInt(SelIndex))
        SelRowIndex = SelIndex
    End Sub
    Private Sub BindDataRowToForm(ByVal Dv As DataRowView)
        With frmEditEmergencySoundEvent
            .txtEventText.Text = Dv.Item("AlarmName").ToString
            .txtFileName.Text = Dv.Item("FileName").ToString
            ' Loop_Count is converted to Decimal because the NumericUpDown holds a Decimal value.
            .nudLoop.Value = CType(Dv.Item("Loop_Count"), Decimal)
        End With
    End Sub
    Private Sub BindDataRow_From_Form(ByRef Dv As DataRowView)
        With frmEditEmergencySoundEvent
            Dv.Item("AlarmName") = .txtEventText.Text
            Dv.Item("FileName") = .txtFileName.Text
            Dv.Item("Loop_Count") = .nudLoop.Value
        End With
    End Sub
    Private Sub tsbEditEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditEvent.Click
        ' Checked against the view count because the index counts positions in the sorted view.
        If SelRowIndex >= 0 And dtEmergencySounds.Rows.Count > 0 And SelRowIndex < dvEmergencySounds.Count Then
            EditEvent_Sub(dvEmergencySounds.Item(CInt(SelRowIndex)))
        End If
    End Sub
    Private Sub DG1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEmergency.CellClick
        ' RowIndex is -1 for a header click. Play_Emergency_Sound ignores negative indexes.
        SelRowIndex = CShort(e.RowIndex)
        DG1_CellClick_Sub(SelRowIndex)
    End Sub
    Friend Sub DG1_CellClick_Sub(ByVal selIndex As Short)
        Dim ReEntrancy As Boolean = True
        If Not prEditMode Then
            ' Outside edit mode a single click in the emergency state starts playback at once. In
            ' edit mode only a double click acts.
            If myState = State_Emergency Then PlayAlarm(selIndex)
            Exit Sub
        Else
            If prEditMode = ReEntrancy Then Exit Sub
        End If
    End Sub
    Friend Sub PlayAlarm(ByVal selIndex As Short)
        ' Saves the main form's state so the last tick or the Stop button can put it back, then
        ' switches the main form to emergency.
        frmMain.LastFrmMainState = frmMain.conState
        frmMain.conState = State_Emergency
        ' Reset so the first call plays rather than stops, and the loop count starts from zero.
        PlayPause = True
        LoopCounter = 0
        Play_Emergency_Sound(selIndex)
        ' Started after the play call, which has just set the interval from the clip length.
        tmrEmergency.Enabled = True
    End Sub
    Private Sub DG1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEmergency.CellDoubleClick
        Dim ReEntrancy As Boolean = True
        SelRowIndex = CShort(e.RowIndex)
        If Not prEditMode Then
            If myState = State_Emergency Then PlayAlarm(SelRowIndex)
        Else
            If prEditMode = ReEntrancy Then
                ' Excludes a header double click, whose index is -1.
                If SelRowIndex >= 0 And dtEmergencySounds.Rows.Count > 0 Then
                    EditEvent_Sub(dvEmergencySounds.Item(CInt(SelRowIndex)))
                End If
            End If
        End If
    End Sub
    Private Sub DG1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEmergency.CellContentClick
        SelRowIndex = CShort(e.RowIndex)
    End Sub
    ''' <summary>
    ''' Writes the whole table, with the same path as edits and deletes.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        SaveSimpleDataTable(MainPath & "Emergency Sounds\EmergencySounds.txt", dtEmergencySounds)
    End Sub
    Friend Sub setColumnsCaptions()
        ' Any error, such as columns not yet bound, is ignored and the captions are left as they
        ' are.
        Try
            Select Case InterfaceLanguage
                Case 1
                    With dgEmergency
                        .Columns.Item("AlarmName").HeaderText = "סוג" & vbCrLf & "האירוע"
                        .Columns.Item("FileName").HeaderText = "שם" & vbCrLf & "הקובץ"
                        .Columns.Item("Loop_Count").HeaderText = "מספר" & vbCrLf & "החזרות"
                    End With
                Case 0
                    With dgEmergency
                        .Columns.Item("AlarmName").HeaderText = "Event" & vbCrLf & "Type"
                        .Columns.Item("FileName").HeaderText = "Filename" & vbCrLf
                        .Columns.Item("Loop_Count").HeaderText = "Repetitions" & vbCrLf & "Number"
                    End With
            End Select
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tsbPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPlay.Click
        Emergency_Sound_Sub(SelRowIndex)
    End Sub
    Friend Sub Emergency_Sound_Sub(ByVal Index As Short)
        ' The last timer tick restores this state, as after PlayAlarm.
        frmMain.LastFrmMainState = frmMain.conState
        PlayPause = True
        LoopCounter = 0
        ' The row asked for is the one played, shown and repeated.
        SelRowIndex = Index
        Play_Emergency_Sound(SelRowIndex)
        tmrEmergency.Enabled = True
    End Sub
    Friend Sub Play_Emergency_Sound(ByVal SelIndex As Short)
        ' Nothing plays if no player has been created at the Start_Emergency index.
        If bsp(AudioStateEnum.Start_Emergency) Is Nothing Then Exit Sub
        ' playback
        If SelIndex >= 0 And dtEmergencySounds.Rows.Count > 0 And _
            SelIndex <= dtEmergencySounds.Rows.Count - 1 Then
            'display selected row
            dgEmergency.CurrentCell = dgEmergency.Item("AlarmName", CInt(SelRowIndex))
            Dim FileName As String = MainPath & "Emergency Sounds" & "\" + _
                dgEmergency.Item(1, CInt(SelIndex)).Value
            ' The row's own repeat count drives the timer. With Loop_Count 2 the clip plays at the
            ' start and on ticks 1 and 2, and tick 3 stops it: three plays in all.
            prLoopCount = CShort(dgEmergency.Item("Loop_Count", SelRowIndex).Value)
            If PlayPause Then
                Try
                    If Not FileExist(FileName) Then
                        Select Case pSettings.InterfaceLanguage
                            Case 1
                                MsgBox("הקובץ לא קיים", MsgBoxStyle.OkOnly, FileName)
                            Case 0
                                MsgBox("File not found", MsgBoxStyle.OkOnly, FileName)
                        End Select
                        Exit Sub
                    End If
                    ' Initiate the player object and assign the volume.
                    Dim Player As cBassPlayer = bsp(AudioStateEnum.Start_Emergency)
                    Dim fInfinitLoop As Boolean = False
                    ' Infinite looping is off, so the player plays the file once. Repeats come
                    ' only from the timer ticks.
                    Player.Play_Playlist _
                        (New String() {FileName}, CByte(dvAudioSources(AudioStateEnum.Start_Emergency).Item("Volume")), _
                        fInfinitLoop)
                    ' Set the timer interval according to the file duration length
                    Dim Dur As Double = Player.getDuration
                    ' The interval is the clip length plus 100 ms, so the next play starts after
                    ' the clip ends: a 3.2 s clip gives 3300 ms.
                    tmrEmergency.Interval = CInt(Dur * 1000 + 100)
                    ' Only the local reference is dropped; the player itself stays in bsp.
                    Player = Nothing
                    tsbPlay.Enabled = False
                    tsbStop.Enabled = True
                    ' Until something sets this True again, a further call stops playback instead
                    ' of playing.
                    PlayPause = False
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Else 'stop playing
                ' Reached only when called with PlayPause False; the audio state passes to Bell
                ' before the clip closes.
                frmMain.conAudioState = AudioStateEnum.Bell
                StopPlay()
            End If
        End If
    End Sub
    Private Sub StopPlay()
        bsp(AudioStateEnum.Start_Emergency).CloseClip()
        ' Restores the Play icon, puts PlayPause back to True for the next start, and halts the
        ' repeat timer.
        tsbPlay.Image = My.Resources.Z_Play
        tsbPlay.Enabled = True
        tsbStop.Enabled = False
        PlayPause = True
        tmrEmergency.Enabled = False
    End Sub
    Public WriteOnly Property conAllBackColor() As Color
        Set(ByVal value As Color)
            ' Setting BackColor raises BackColorChanged, which also recolours the label and tool
            ' strip.
            Me.BackColor = value
            dgEmergency.BackgroundColor = value
        End Set
    End Property
    Public Property prEditMode() As Boolean
        Get
            Return myEditMode
        End Get
        Set(ByVal value As Boolean)
            Dim ReEntrancy As Boolean = True
            ' Edit mode enables the Add, Delete, Save and Edit buttons, and leaving it disables
            ' them. Play is handled by prState.
            myEditMode = value
            Select Case myEditMode
                Case False
                    tsbAddEvent.Enabled = False
                    tsbDeleteEvent.Enabled = False
                    tsbSave.Enabled = False
                    tsbEditEvent.Enabled = False
                Case ReEntrancy
                    tsbAddEvent.Enabled = True
                    tsbDeleteEvent.Enabled = True
                    tsbSave.Enabled = True
                    tsbEditEvent.Enabled = True
            End Select
        End Set
    End Property
    Private Sub tsbDeleteEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteEvent.Click
        If SelRowIndex >= 0 And dvEmergencySounds.Count > 0 And SelRowIndex < dvEmergencySounds.Count Then
            Dim aName As String
            Try
                aName = CStr(dvEmergencySounds.Item(CInt(SelRowIndex)).Item("AlarmName"))
            Catch ex As Exception
                ' A fallback title so the confirmation box can still be shown if the name cannot
                ' be read.
                aName = "Nothing"
            End Try
            Dim Ans As Integer
            If InterfaceLanguage <> 1 Then
                Ans = MsgBox("The select Event will delete!", _
                    MsgBoxStyle.YesNo, aName)
            Else
                Ans = MsgBox("האירוע הנבחר ימחק!", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight _
                    Or MsgBoxStyle.MsgBoxRtlReading, aName)
            End If
            If Ans <> vbYes Then Exit Sub
            ' Delete followed by AcceptChanges removes the row from the table for good before the
            ' file is rewritten. SelRowIndex is kept, so it now names the row that took that
            ' position, or lies past the end, which later range checks reject.
            dvEmergencySounds.Item(CInt(SelRowIndex)).Delete()
            dtEmergencySounds.AcceptChanges()
            SaveSimpleDataTable(MainPath & "Emergency Sounds\EmergencySounds.txt", dtEmergencySounds)
            RefreshBinding()
        End If
    End Sub
    Private Sub tmrEmergency_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEmergency.Tick
        ' Each tick marks the end of one play. See the Loop_Count example in Play_Emergency_Sound.
        LoopCounter = CShort(LoopCounter + 1)
        If LoopCounter > prLoopCount Then
            ' After the last repeat playback stops, the counter resets and the main form returns
            ' to the state saved when playback began.
            tmrEmergency.Enabled = False
            StopPlay()
            LoopCounter = 0
            frmMain.conState = frmMain.LastFrmMainState
        Else
            ' Set back to True so the call replays instead of stopping.
            PlayPause = True
            Play_Emergency_Sound(SelRowIndex)
        End If
    End Sub
    Private Sub tsbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        tsbStop_Click_Sub()
        ' Back to the state saved when the playback began, as after its last play.
        frmMain.conState = frmMain.LastFrmMainState
    End Sub
    Friend Sub tsbStop_Click_Sub()
        ' Unlike StopPlay, this leaves PlayPause and the Play icon as they are. PlayAlarm and
        ' Emergency_Sound_Sub set PlayPause True themselves, so a later start still plays.
        bsp(AudioStateEnum.Start_Emergency).CloseClip()
        tmrEmergency.Enabled = False
        tsbPlay.Enabled = True
        tsbStop.Enabled = False
    End Sub
#End Region

End Class
