Imports System.IO
Public Class ucEvents
    ''' <summary>
    ''' Full path of the events file currently shown. The prFileName setter saves the previous file
    ''' before replacing this value; tsbNew_Click sets it directly, which skips that save-and-reload
    ''' step.
    ''' </summary>
    Friend myFilename As String = ""
    ''' <summary>
    ''' Unsaved-changes flag. The table's RowChanged and RowDeleted handlers set it, and the save
    ''' paths clear it. It is read through prFileChanged.
    ''' </summary>
    Private myFileChanged As Boolean
    ''' <summary>
    ''' Gate for dgEvents_SelectionChanged. Until it is set to True, selection changes neither move
    ''' prRowIndex nor refresh the toolbar.
    ''' </summary>
    Friend AfterLoad As Boolean = False
    Private PlayPause As Boolean = True
    Private InterfaceLanguage As Byte
    Private myIsJewish As Boolean
    ''' <summary>
    ''' Index of the selected row within DvEvents, in the view's Start, ID sort order rather than
    ''' table order. Most row operations here index DvEvents with it.
    ''' </summary>
    Friend SelRowIndex As Short
    Friend SelColIndex As Short
    ''' <summary>
    ''' Snapshot of one event as strings, one per table column in column order. It stays Nothing
    ''' until the first copy, and the Paste button is enabled only when it is set.
    ''' </summary>
    Private CopyOfEvent() As String
    Private myClientStatus As String = ""
    Private mySelectState As Boolean
    ''' <summary>
    ''' Backing value for conState. Comparing it with State_Edit decides the grid selection mode,
    ''' whether the ToDuplicate column shows, and whether marked rows are highlighted.
    ''' </summary>
    Private myState As Byte = 2


    ''' <summary>
    ''' When this is set, every row's ToDuplicate flag becomes the string form of the value.
    ''' Clicking the ToDuplicate header flips it, which marks or unmarks all events at once.
    ''' </summary>
    Public Property prSelectState() As Boolean
        Get
            Return mySelectState
        End Get
        Set(ByVal value As Boolean)
            Dim I As Short

            mySelectState = value
            ' Iterates the sorted view rather than the grid, so rows hidden from the grid are also
            ' marked.
            For I = 0 To DvEvents.Count - 1
                DvEvents.Item(I).Item("ToDuplicate") = value.ToString
            Next

            ' Commits any cell still being edited so the grid shows the new flags straight away.
            dgEvents.EndEdit()
        End Set
    End Property

    ''' <summary>
    ''' Setting this selects a row and mirrors that row's output routing on the main form. The
    ''' relays-or-package value chooses between lighting one package control and lighting the relay
    ''' grid.
    ''' </summary>
    Public Property prRowIndex() As Short
        Get
            Return SelRowIndex
        End Get
        Set(ByVal Value As Short)
            SelRowIndex = Value
            ' The column value is passed unchanged to ucMain1, so the main form and this control
            ' agree on the routing mode.
            Dim RelaysOrPackage As String = DvEvents.Item(SelRowIndex).Item("Relays_or_Package")
            frmMain.ucMain1.prRelaysOrPackages = RelaysOrPackage
            Select Case RelaysOrPackage
                Case State_Package
                    ' The stored index is read as text and converted to Short. Exactly one of the
                    ' eight package controls, indexes 0 to 7, ends up on; an index outside that
                    ' range leaves all eight off.
                    Dim PackageIndex As Short = DvEvents.Item(SelRowIndex).Item("PackageIndex").ToString
                    For I As Short = 0 To 7
                        ucPackage1(I).prOn = (I = PackageIndex)
                    Next
                Case Else
                    With ucRelaysPro1
                        Dim Pa As String

                        ' Pa_Areas is a string of "0" and "1" characters, one per relay cell.
                        Pa = DvEvents.Item(SelRowIndex).Item("Pa_Areas")
                        ' Shorter strings are right-padded with "0" to 96 characters, so character
                        ' indexes up to 95 can be read and the missing areas show as off. For
                        ' example, a 32-character value gets 64 zeros added.
                        If Pa.Length < 96 Then Pa &= StrDup(96 - Pa.Length, "0")
                        ' ucRelaysPro1 is a two-dimensional control array; dimension 1 is walked
                        ' in the outer loop and dimension 0 in the inner one.
                        For j As Short = 0 To .GetLength(1) - 1
                            For i As Short = 0 To .GetLength(0) - 1
                                ' Cell (i, j) reads character i + j * 32, so each j block covers
                                ' 32 consecutive characters. For example, cell (5, 1) reads
                                ' character 37.
                                ucRelaysPro1(i, j).prOn = (Pa.Chars(i + j * 32) = "1")
                            Next
                        Next
                    End With
            End Select
        End Set
    End Property
    Public Property conClientStatus() As String
        Get
            Return myClientStatus
        End Get
        Set(ByVal value As String)
            myClientStatus = value
        End Set
    End Property


    ''' <summary>
    ''' Records the clicked cell. dgEvents_CellValueChanged relies on SelColIndex and SelRowIndex to
    ''' know which cell was edited.
    ''' </summary>
    Private Sub dgEvents_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEvents.CellClick
        ' A row index of -1 is the header row, which is not an event.
        If e.RowIndex < 0 Then Exit Sub

        SelRowIndex = e.RowIndex
        SelColIndex = e.ColumnIndex
    End Sub
    ''' <summary>
    ''' A double-click opens the edit dialog in edit mode, so cancelling keeps the row unchanged.
    ''' </summary>
    Private Sub dgEvents_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEvents.CellDoubleClick
        Dim EditMode As Boolean = True
        Sub_EditEvent(EditMode)
    End Sub
    Private Sub dgEvents_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEvents.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        ' Commits the check-box toggle at once, so UpdateTitle counts the new ToDuplicate state
        ' when enabling Delete and highlighting rows.
        dgEvents.EndEdit()
        UpdateTitle()

    End Sub
    ''' <summary>
    ''' Switches the control to another events file. In edit state it first saves the open table to
    ''' its old path, then loads the new file, rebinds the grid and refreshes the title.
    ''' </summary>
    Public Property prFileName() As String
        Get
            Return myFilename
        End Get
        Set(ByVal value As String)
            ' Re-assigning the same name does nothing, except when the current name is empty,
            ' which forces the load path to run.
            If myFilename <> value Or myFilename = "" Then
                ' Only an existing file in edit state is written back. AcceptChanges runs first so
                ' pending row edits become current values before saving.
                If FileExist(myFilename) And conState = State_Edit Then
                    If dtEvents IsNot Nothing Then
                        dtEvents.AcceptChanges()
                        Save_Events_Table(myFilename, dtEvents)
                    End If
                End If
                myFilename = value
                ' No_File_Found is a sentinel name that only hides the grid; no table is loaded.
                If myFilename = No_File_Found Then
                    dgEvents.Visible = False
                ElseIf FileExist(myFilename) Then
                    dtEvents = Open_Events_Table(myFilename)
                    dgEvents.Visible = True
                Else
                    If myFilename = "" Then
                        dgEvents.Visible = False
                    Else
                        ' A non-empty name that does not exist shows this message. Grid visibility
                        ' is left as it was, and RefreshBinding below rebinds whatever table
                        ' dtEvents still holds.
                        MsgBox("prFileName" & vbCrLf & "File Not Found" & vbCrLf & myFilename)
                    End If
                End If
                RefreshBinding()
                UpdateTitle()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Applies the interface language to the toolbar captions and tooltips and to the text
    ''' direction. Values other than 0 and 1 leave all of them as they were.
    ''' </summary>
    Public WriteOnly Property conInterfaceLanguage() As Byte
        'Language = 0 is English
        'Language = 1 is Hebrew
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1
                    Me.tsbAddEvent.Text = "הוסף"
                    Me.tsbAddEvent.ToolTipText = "הוסף אירוע חדש"
                    Me.tsbDeleteAll.Text = "מחק הכל"
                    Me.tsbDeleteAll.ToolTipText = "מחק את כל האירועים"
                    Me.tsbDeleteEvent.Text = "מחק"
                    Me.tsbDeleteEvent.ToolTipText = "מחק את האירוע הנבחר"
                    Me.tsbSave.Text = "שמור"
                    Me.tsbSave.ToolTipText = "שמור את קובץ האירועים"
                    Me.tsbSaveAs.Text = "שמור בשם"
                    Me.tsbSaveAs.ToolTipText = "שמור את קובץ האירועים במקום אחר"
                    Me.tsbEditEvent.Text = "ערוך"
                    Me.tsbEditEvent.ToolTipText = "ערוך את מאפייני האירוע"
                    Me.tsbCopy.Text = "העתק"
                    Me.tsbCopy.ToolTipText = "העתק את מאפייני האירוע"
                    Me.tsbPaste.Text = "הדבק"
                    Me.tsbPaste.ToolTipText = "הדבק את מאפייני האירוע"
                    Me.tsbMusicEQ.Text = "השווה"
                    Me.tsbMusicEQ.ToolTipText = "השווה את המנגינה בכל הצלצולים"

                Case 0
                    Me.tsbAddEvent.Text = "Add"
                    Me.tsbAddEvent.ToolTipText = "Add New Event"
                    Me.tsbDeleteAll.Text = "Delete all"
                    Me.tsbDeleteAll.ToolTipText = "Delete all Events"
                    Me.tsbDeleteEvent.Text = "Delete"
                    Me.tsbDeleteEvent.ToolTipText = "Delete Select Event"
                    Me.tsbSave.Text = "Save"
                    Me.tsbSave.ToolTipText = "Save events list"
                    Me.tsbSaveAs.Text = "Save As"
                    Me.tsbSaveAs.ToolTipText = "Save events file on other directory"
                    Me.tsbEditEvent.Text = "Edit"
                    Me.tsbEditEvent.ToolTipText = "Edit Event Properties"
                    Me.tsbCopy.Text = "Copy"
                    Me.tsbCopy.ToolTipText = "Copy Event Properties"
                    Me.tsbPaste.Text = "Paste"
                    Me.tsbPaste.ToolTipText = "Paste Event Properties"
                    Me.tsbMusicEQ.Text = "Match"
                    Me.tsbMusicEQ.ToolTipText = "Match the tune of all rings"
            End Select

            ' Direction is set on the control and copied to the toolbar, because the toolbar does
            ' not follow the control's setting here.
            Select Case InterfaceLanguage
                Case 1  'Hebrew
                    Me.RightToLeft = RightToLeft.Yes
                Case 0  'English
                    Me.RightToLeft = RightToLeft.No
            End Select
            Me.ToolStrip1.RightToLeft = Me.RightToLeft
        End Set

    End Property
    ''' <summary>
    ''' Every change refreshes the title and toolbar, but only while the control is enabled.
    ''' </summary>
    Public Property prFileChanged() As Boolean
        Get
            Return myFileChanged
        End Get
        Set(ByVal value As Boolean)
            myFileChanged = value
            If Me.Enabled Then
                UpdateTitle()
            End If
        End Set
    End Property
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Rebuilds the sorted view over dtEvents, renumbers IDs, binds the grid, and then sets column
    ''' visibility, order and headers for the current language. Finally it hooks the table events
    ''' that mark the file as changed. Any exception is swallowed, so a partial setup is kept and
    ''' the control is still repainted.
    ''' </summary>
    Public Sub RefreshBinding()

        ' With no table loaded, the grid keeps its previous binding.
        If dtEvents Is Nothing Then Exit Sub

        Try

            ' A new view is created on each call. DvEvents is shared with every other method, so
            ' indexes taken from an older view must not be reused after this.
            DvEvents = New DataView(dtEvents)

            ' Sorting by Start and then ID gives chronological order. ID breaks ties between
            ' events that share a start time.
            DvEvents.Sort = "Start, ID ASC"

            ' IDs are renumbered 0000, 0001 and so on in sorted order; for example, the eighth row
            ' gets "0007". Within equal Start values the new IDs keep the same relative order, so
            ' the sort does not move rows while the loop runs.
            For Cnt As Short = 0 To DvEvents.Count - 1
                DvEvents.Item(Cnt).Item("ID") = Format(Cnt, "0000")
            Next

            Dim IgnoreCurrency As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged

            With dgEvents
                ' Under Mono, autosizing columns keep their headers' width (or throw while binding), so
                ' they are sized once bound; a grid binds again, dropping the settings below, when its
                ' handle is created later; and rows too low for their font and padding show no text.
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                ' Reading Handle is the step that creates the grid's handle before DataSource is
                ' set.
                Call .Handle.ToInt32()
                ' For example, a font height of 15 with zero vertical padding gives rows 17 pixels
                ' high.
                .RowTemplate.Height = .RowsDefaultCellStyle.Font.Height + .DefaultCellStyle.Padding.Vertical + 2
                .DataSource = DvEvents

                ' Every column first starts hidden, center-aligned and with programmatic sorting,
                ' so clicking a header never re-sorts the grid away from the Start, ID order. The
                ' columns listed below are then turned back on.
                For Fixed_index As Short = 0 To .Columns.Count - 1

                    .Columns.Item(Fixed_index).Visible = False
                    .Columns.Item(Fixed_index).SortMode = DataGridViewColumnSortMode.Programmatic
                    .Columns.Item(Fixed_index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
                    .Columns.Item(Fixed_index).HeaderCell.Style.Padding = New Padding(0, 2, 0, 2)
                    .Columns.Item(Fixed_index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopCenter
                    ' Only the two text columns are left-aligned; every other column is centered.
                    Select Case .Columns.Item(Fixed_index).Name
                        Case "EventText", "AudioFileName"
                            .Columns.Item(Fixed_index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                        Case Else
                            .Columns.Item(Fixed_index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End Select
                Next
                .Columns.Item("EventText").Visible = True
                .Columns.Item("StartView").Visible = True
                .Columns.Item("Duration_Time").Visible = True
                .Columns.Item("IsMusicType").Visible = False
                .Columns.Item("Alarm_Volume").Visible = True
                ' The selection column is offered only in edit state. UpdateTitle repeats this
                ' check whenever the state changes.
                .Columns.Item("ToDuplicate").Visible = (conState = State_Edit)

                ' The day columns are named "1" to "7" and appear as seven narrow check-box
                ' columns.
                For I As Short = 1 To 7
                    .Columns.Item(I.ToString).Visible = True
                    .Columns.Item(I.ToString).HeaderCell.Style.Padding = New Padding(0, 0, 0, 0)
                Next
                .Columns.Item("AudioInfo").Visible = True
                .Columns.Item("Pa_Areas").Visible = False
                .Columns.Item("Relays_or_Package").Visible = True
                .Columns.Item("PackageIndex").Visible = True
                .Columns.Item("ToDuplicate").DisplayIndex = 0
                .Columns.Item("EventText").DisplayIndex = 1
                .Columns.Item("StartView").DisplayIndex = 2
                .Columns.Item("Duration_Time").DisplayIndex = 3
                ' The final order is: selection box, name, start, duration, days 1–7 at display
                ' positions 4–10, volume at 11, audio info at 12, and areas at 13.
                Dim FirstDayIndex As Short = 4
                .Columns.Item("1").DisplayIndex = FirstDayIndex + 0
                .Columns.Item("2").DisplayIndex = FirstDayIndex + 1
                .Columns.Item("3").DisplayIndex = FirstDayIndex + 2
                .Columns.Item("4").DisplayIndex = FirstDayIndex + 3
                .Columns.Item("5").DisplayIndex = FirstDayIndex + 4
                .Columns.Item("6").DisplayIndex = FirstDayIndex + 5
                .Columns.Item("7").DisplayIndex = FirstDayIndex + 6
                .Columns.Item("Alarm_Volume").DisplayIndex = FirstDayIndex + 7
                .Columns.Item("AudioInfo").DisplayIndex = FirstDayIndex + 8
                .Columns.Item("Pa_Areas").DisplayIndex = FirstDayIndex + 9


                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
                .RowHeadersVisible = True
                .RowHeadersWidth = 50

            End With

            ' Headers are set in the selected language. Any other language value keeps the column
            ' names as headers.
            Select Case InterfaceLanguage
                Case 1
                    With dgEvents
                        .Columns.Item("EventText").HeaderText = "שם" & vbCrLf & "האירוע"
                        .Columns.Item("Alarm_Volume").HeaderText = "עצמת" & vbCrLf & "הצליל"
                        .Columns.Item("StartView").HeaderText = "זמן" & vbCrLf & "התחלה"
                        .Columns.Item("Duration_Time").HeaderText = "משך" & vbCrLf & "האירוע"
                        .Columns.Item("AudioFileName").HeaderText = "רשימת" & vbCrLf & "הקבצים"
                        .Columns.Item("MusicDirName").HeaderText = "ספריית" & vbCrLf & "המוסיקה"
                        .Columns.Item("IsMusicType").HeaderText = "אירועי" & vbCrLf & "מוסיקה"
                        .Columns.Item("AudioInfo").HeaderText = "מידע" & vbCrLf & "על האודיו"
                        .Columns.Item("ToDuplicate").HeaderText = "בחר" & vbCrLf & "הכל"
                        .Columns.Item("Pa_Areas").HeaderText = "איזורי" & vbCrLf & " הכריזה"
                        .Columns.Item("Relays_or_Package").HeaderText = "מימסרים\" & vbCrLf & " חבילה"
                        ' In Hebrew, days 1 to 6 take their headers from Gim, and day 7 has a
                        ' fixed one-letter header.
                        For I As Short = 1 To 7
                            If I <> 7 Then
                                .Columns.Item(I.ToString).HeaderText = Gim(I, False)
                            Else
                                .Columns.Item(I.ToString).HeaderText = "ש"
                            End If
                        Next
                    End With
                Case 0
                    With dgEvents
                        .Columns.Item("EventText").HeaderText = "Event Text"
                        .Columns.Item("Alarm_Volume").HeaderText = "Volume"
                        .Columns.Item("StartView").HeaderText = "Start" & vbCrLf & "Time"
                        .Columns.Item("Duration_Time").HeaderText = "Duration" & vbCrLf & "(Sec)"
                        .Columns.Item("AudioFileName").HeaderText = "Audio Files"
                        .Columns.Item("MusicDirName").HeaderText = "Music Dir"
                        .Columns.Item("IsMusicType").HeaderText = "Music" & vbCrLf & "Event"
                        .Columns.Item("AudioInfo").HeaderText = "Audio" & vbCrLf & "Info"
                        .Columns.Item("ToDuplicate").HeaderText = "Sel." & vbCrLf & "All"
                        .Columns.Item("Pa_Areas").HeaderText = "PA" & vbCrLf & "Areas"
                        .Columns.Item("Relays_or_Package").HeaderText = "Relays\" & vbCrLf & " Package"
                        For I As Short = 1 To 7
                            .Columns.Item(I.ToString).HeaderText = I.ToString
                        Next
                    End With

            End Select
            ' Columns are sized to their content only after binding and headers are in place.
            dgEvents.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

            ' Binding selects a cell by default, which would light the toolbar's selection-based
            ' buttons without a real user choice.
            dgEvents.ClearSelection()

            ' These handlers are attached to the current dtEvents. A table loaded later needs
            ' RefreshBinding again before its edits mark the file as changed.
            AddHandler dtEvents.RowChanged, New DataRowChangeEventHandler(AddressOf OnRowChanged)
            AddHandler dtEvents.RowDeleted, New DataRowChangeEventHandler(AddressOf OnRowDeleted)

        Catch ex As Exception
            ex = ex
        End Try
        ' Repaints whether or not the setup above succeeded.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The shared handler reaches the instance through frmMain.ucMain1.ucEvents1 rather than Me. It
    ''' therefore marks that instance's file as changed.
    ''' </summary>
    Private Shared Sub OnRowChanged(ByVal sender As Object, ByVal args As DataRowChangeEventArgs)
        frmMain.ucMain1.ucEvents1.prFileChanged = True
    End Sub

    Private Shared Sub OnRowDeleted(ByVal sender As Object, ByVal args As DataRowChangeEventArgs)
        frmMain.ucMain1.ucEvents1.prFileChanged = True
    End Sub

    ''' <summary>
    ''' Redraws the title with the short file name, enables toolbar buttons to match the table and
    ''' selection, and re-shades marked rows. Most property setters and grid events call it after a
    ''' change.
    ''' </summary>
    Public Sub UpdateTitle()

        ' For example, MainPath & "EventsTables\Week.Events" is shown as "Week". Files outside
        ' that folder keep their full path.
        Dim EventFileName As String = myFilename.Replace(MainPath & "EventsTables\", "").Replace(".Events", "")

        Select Case InterfaceLanguage
            Case 1  'Hebrew
                lblTitle.Text = "רשימת כל האירועים - " & EventFileName
            Case 0  'English
                lblTitle.Text = "All Events List - " & EventFileName
        End Select
        If dtEvents IsNot Nothing Then

            ' Adding is possible only once the table has more than one column, that is, once a
            ' real events schema is loaded.
            Select Case (dtEvents.Columns.Count > 1)
                Case True
                    Me.tsbAddEvent.Enabled = True
                Case False
                    Me.tsbAddEvent.Enabled = False
            End Select
            ' Delete is enabled by marked rows (ToDuplicate), not by the grid selection, which
            ' matches what tsbDeleteEvent_Click actually deletes.
            Dim SignCnt As Short = 0
            For Cnt As Short = 0 To DvEvents.Count - 1
                If DvEvents.Item(Cnt).Item("ToDuplicate") = True Then
                    SignCnt += 1
                End If
            Next
            Me.tsbDeleteEvent.Enabled = (SignCnt > 0)
            Me.tsbEditEvent.Enabled = (dgEvents.SelectedCells.Count > 0)
            Me.tsbMusicEQ.Enabled = (dgEvents.SelectedCells.Count > 0)
            Me.tsbCopy.Enabled = (dgEvents.SelectedCells.Count > 0)
            ' Paste becomes available after the first copy and stays available, since CopyOfEvent
            ' is never cleared here.
            Me.tsbPaste.Enabled = (CopyOfEvent IsNot Nothing)
            Me.tsbDeleteAll.Enabled = (dtEvents.Rows.Count > 0)
        End If

        ' Before the first binding the ToDuplicate column does not exist yet; the count check and
        ' the Try cover that case.
        Try
            If dgEvents.Columns.Count > 0 Then
                dgEvents.Columns.Item("ToDuplicate").Visible = (conState = State_Edit)
            End If
        Catch ex As Exception

        End Try

        ' Marked rows get a pale yellow background, but only in edit state; in any other state
        ' every row is reset to white.
        For Cnt As Short = 0 To dgEvents.Rows.Count - 1
            If dgEvents("ToDuplicate", Cnt).Value = True And conState = State_Edit Then
                dgEvents.Rows(Cnt).DefaultCellStyle.BackColor = Color.FromArgb(255, 253, 221)

            Else
                dgEvents.Rows(Cnt).DefaultCellStyle.BackColor = Color.White

            End If
        Next
        ' Clears the control's own Text; the visible caption is lblTitle.
        Me.Text = ""

    End Sub
    ''' <summary>
    ''' Creates an empty table under a name the user types, saves it into the EventsTables folder
    ''' and shows it. An empty name cancels before anything changes.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim NewTableName As String
        Dim SaveFile As String

        ' The old table, its name and its changed flag are passed on before dtEvents is replaced
        ' below.
        EventTableAlramAboutChange(prFileChanged, prFileName, dtEvents)

        NewTableName = InputBox("הקלד שם לטבלה החדשה", , "New_Table")

        If NewTableName = "" Then Exit Sub
        ' For example, the name "Week2" becomes MainPath & "EventsTables\Week2.Events".
        SaveFile = MainPath + "EventsTables\" & NewTableName & ".Events"
        dtEvents = modEvents.CreateNewTable(NewTableName)
        Save_Events_Table(SaveFile, dtEvents)
        prFileChanged = False
        RefreshBinding()
        ' Assigning the field directly bypasses the prFileName setter. That setter would save the
        ' old table under the old name and reload this file.
        myFilename = SaveFile
        UpdateTitle()
    End Sub


    Private Sub frmPrivateEvents_FormClosed()
        EventTableAlramAboutChange(prFileChanged, prFileName, dtEvents)
    End Sub


    Private Sub frmPrivateEvents_FormClosing()
        dtEvents.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Selects the row whose ID matches. When several rows match, the last one wins; when none
    ''' matches, SelRowIndex keeps its previous value.
    ''' </summary>
    Private Sub SignRow(ByVal ID As String)

        ' Each match goes through prRowIndex, so the main form's relay or package display follows
        ' the selected row.
        For cnt As Short = 0 To DvEvents.Count - 1
            If ID = DvEvents.Item(cnt).Item("ID") Then
                prRowIndex = cnt
            End If
        Next

        ' Moving CurrentCell scrolls the grid to the row and selects it.
        If SelRowIndex = -1 Then Exit Sub

        dgEvents.CurrentCell = dgEvents("EventText", SelRowIndex)
    End Sub
    ''' <summary>
    ''' Finds the row by its sort keys. The key array must list Start and then ID, matching
    ''' DvEvents.Sort, or Find returns no match.
    ''' </summary>
    Private Sub SignRow(ByVal Dv As DataRowView)

        Dim SearchKey(1) As Object

        SearchKey(0) = Dv.Item("Start")
        SearchKey(1) = Dv.Item("ID")

        ' Find returns -1 when no row has both values, and in that case the selection is left
        ' unchanged.
        Dim RowIndex As Short = DvEvents.Find(SearchKey)

        If RowIndex = -1 Then Exit Sub
        prRowIndex = RowIndex
        dgEvents.CurrentCell = dgEvents("EventText", SelRowIndex)
    End Sub
    ''' <summary>
    ''' Same lookup as the DataRowView overload, taking the Start and ID values from a table row
    ''' instead.
    ''' </summary>
    Private Sub SignRow(ByVal DR As DataRow)

        Dim SearchKey(1) As Object

        SearchKey(0) = DR.Item("Start")
        SearchKey(1) = DR.Item("ID")

        Dim RowIndex As Short = DvEvents.Find(SearchKey)

        If RowIndex = -1 Then Exit Sub
        prRowIndex = RowIndex
        dgEvents.CurrentCell = dgEvents("EventText", SelRowIndex)
    End Sub
    ''' <summary>
    ''' Lets the user pick a picture or audio file and returns the name to store. It returns the
    ''' bare file name after copying the file into the initial directory, the given name if the
    ''' dialog is cancelled, and an empty string if the user refuses the copy.
    ''' </summary>
    Private Function SelectFile(ByVal kind As String, ByVal fileName As String) As String

        Dim SelFileName As String = fileName
        Dim ThisOpenFileDialog As New OpenFileDialog
        With ThisOpenFileDialog
            .InitialDirectory = MainPath & "Media\".Replace("\", "")
            Select Case kind
                Case "Picture"
                    .Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG;*.TIF)|*.BMP;*.JPG;*.GIF;*.PNG;*.TIF"
                Case "Audio"
                    .Filter = "Audio Files(*.MP3;*.SND;*.WAV;*.WMA;*.WMV)|*.MP3;*.SND;*.WAV;*.WMA;*.WMV"
            End Select
            .FileName = fileName
            ' Only OK goes on to the copy. Cancel returns the incoming name unchanged.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                SelFileName = .FileName
                Select Case kind
                    Case "Picture"

                    Case "Audio"

                End Select
                ' A file whose path does not contain the initial directory needs confirmation
                ' before it is copied in. No and Cancel both decline.
                If Not (.FileName.Contains(.InitialDirectory)) Then

                    Dim Declined As Boolean
                    Select Case InterfaceLanguage
                        Case 1
                            Declined = MsgBox("הקובץ הנבחר הוא מספריה אחרת. העתק לספריית המדיה?", vbRtlReading + vbYesNoCancel) <> MsgBoxResult.Yes
                            If Declined Then Return ""

                        Case 0
                            Declined = MsgBox("the select file is from another libary. copy to the Media directory ?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes
                            If Declined Then Return ""

                    End Select

                End If

                ' A file picked from inside the folder is also passed to CopyFileToSelectDir.
                CopyFileToSelectDir(.FileName, .InitialDirectory)
                Dim SelFileInfo As New IO.FileInfo(.FileName)
                Return SelFileInfo.Name
            Else
                ' Returns fileName, the value passed in, so cancelling keeps the caller's current
                ' value.
                Return SelFileName
            End If
        End With
    End Function
    ''' <summary>
    ''' Applies one background color to the control, the grid's empty area, the column headers, the
    ''' title label and the toolbar.
    ''' </summary>
    Public WriteOnly Property conAllBackColor() As Color
        Set(ByVal value As Color)
            Me.BackColor = value
            dgEvents.BackgroundColor = value
            dgEvents.ColumnHeadersDefaultCellStyle.BackColor = value
            lblTitle.BackColor = value
            ToolStrip1.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Saves the table to the current file and clears the changed flag. When no table is loaded,
    ''' nothing happens.
    ''' </summary>
    Public Sub tsbOKClick()
        If dtEvents IsNot Nothing Then
            ' Commits an open cell edit first, so a value still being typed is included in the
            ' save.
            dgEvents.EndEdit()

            Save_Events_Table(prFileName, dtEvents)
            prFileChanged = False
        End If
    End Sub
    ''' <summary>
    ''' Deletes every row whose ToDuplicate flag is set, after a confirmation that shows the count.
    ''' With a single marked row, the title shows the selected row's name.
    ''' </summary>
    Private Sub tsbDeleteEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteEvent.Click
        Dim result As Integer
        Dim SignCount As Short

        Dim EventName As String
        ' When SelRowIndex is outside the view, the literal "Nothing" is used as the dialog title.
        Try
            EventName = DvEvents.Item(SelRowIndex).Item("EventText")
        Catch ex As Exception
            EventName = "Nothing"
        End Try
        SignCount = 0
        For Cnt As Integer = 0 To DvEvents.Count - 1
            If DvEvents.Item(Cnt).Item("ToDuplicate") = True Then
                SignCount += 1

            End If
        Next

        ' With no marked rows no dialog is shown, result stays 0, and the check below exits.
        If SignCount > 1 Then
            If (InterfaceLanguage <> 1) Then
                result = MsgBox(SignCount.ToString & " Signed Events will be deleted!", MsgBoxStyle.YesNo, "Signed Events")
            Else
                result = MsgBox(SignCount.ToString & " האירועים המסומנים ימחקו!", vbRtlReading + vbRightAlign + vbYesNo, "האירועים המסומנים")
            End If

        ElseIf SignCount = 1 Then
            If InterfaceLanguage <> 1 Then
                result = MsgBox("Signed Event will be deleted!", MsgBoxStyle.YesNo, EventName)
            Else
                result = MsgBox("האירוע המסומן ימחק!", vbRtlReading + vbRightAlign + vbYesNo, EventName)
            End If

        End If
        If result <> MsgBoxResult.Yes Then Exit Sub

        ' Deleting from the view shifts later indexes down, so the loop runs from the end. That
        ' way each remaining index still refers to the row it was checked against.
        For Cnt As Short = DvEvents.Count - 1 To 0 Step -1
            If DvEvents.Item(Cnt).Item("ToDuplicate") = True Then

                DvEvents.Item(Cnt).Delete()
            End If
        Next
        ' AcceptChanges removes the deleted rows from the table itself, so the next save no longer
        ' contains them.
        dtEvents.AcceptChanges()
        prFileChanged = True
    End Sub
    ''' <summary>
    ''' Sends the Windows volume-mute app command to this control's window, which toggles the system
    ''' mute.
    ''' </summary>
    Private Sub btnMute_Click()
        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
    End Sub

    ''' <summary>
    ''' Makes sure the Media folder exists before any file is copied into it, then fills in the
    ''' title and button states.
    ''' </summary>
    Private Sub ucEvents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Directory.Exists(MainPath + "Media\") = False Then
            Directory.CreateDirectory(MainPath + "Media\")
        End If

        UpdateTitle()


    End Sub

    ''' <summary>
    ''' Deletes every event in the view after one confirmation. The loop runs backwards for the same
    ''' index reason as the single delete.
    ''' </summary>
    Private Sub tsbDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteAll.Click
        Dim result As Integer

        If InterfaceLanguage <> 1 Then
            result = MsgBox("All Events will be deleted!", MsgBoxStyle.YesNo, "")
        Else
            result = MsgBox("כל האירועים ימחקו!", vbRightAlign + vbRtlReading + vbYesNo, "")
        End If

        If result <> MsgBoxResult.Yes Then Exit Sub
        For Cnt As Integer = DvEvents.Count - 1 To 0 Step -1
            DvEvents.Item(Cnt).Delete()
        Next
        dtEvents.AcceptChanges()
        prFileChanged = True
    End Sub

    ''' <summary>
    ''' Adds a row to the view. A new event gets defaults; otherwise the row takes the values in
    ''' CopyOfEvent. The row then gets the next free ID, is selected, and is opened in the edit
    ''' dialog, where cancelling removes it again.
    ''' </summary>
    Private Sub Sub_Add_Event(ByVal NewEvent As Boolean)
        ' AddNew leaves the row pending until EndEdit below, so it does not yet take part in the
        ' sort.
        Dim drv As DataRowView = DvEvents.AddNew()
        Dim NewID As String
        Dim EditMode As Boolean

        ' Defaults depend on myIsJewish and on the routing mode in pSettings.
        If NewEvent Then
            SetDefaultEvent(drv, myIsJewish, pSettings.Relays_or_Package)
        Else
            Dim ColCount As Short = DvEvents.Table.Columns.Count

            ' CopyOfEvent holds strings in table column order. Each column converts its string
            ' back to the column type on assignment, and the copied ID is overwritten just below.
            For ColIndex As Short = 0 To ColCount - 1
                Dim ColName As String = DvEvents.Table.Columns(ColIndex).ColumnName
                drv.Item(ColName) = CopyOfEvent(ColIndex)
            Next
        End If
        ' IDs 0000–0004 give "0005". An empty view gives MaxID -1, so the first event gets "0000".
        NewID = Format(MaxID() + 1, "0000")
        drv("ID") = NewID
        If NewEvent Then
            drv.Item("EventText") = "New " & NewID
        End If

        drv.EndEdit()
        ' Under Mono the view reports the new row to the grid twice (at AddNew and at EndEdit);
        ' accepting it here, as Sub_EditEvent does next, rebinds the grid to the view's rows.
        dtEvents.AcceptChanges()

        ' After EndEdit the row has moved into its sorted place. It is therefore found again by
        ' its new ID rather than by position.
        SignRow(NewID)
        prFileChanged = True
        EditMode = False
        ' EditMode False means that cancelling the dialog deletes this new row.
        Sub_EditEvent(EditMode)
    End Sub
    ''' <summary>
    ''' Returns the highest numeric ID in the view, or -1 when the view is empty. Val turns a
    ''' non-numeric ID into 0.
    ''' </summary>
    Private Function MaxID() As Short
        Dim MaxValue As Short = -1

        For I As Short = 0 To DvEvents.Count - 1
            Dim CurrentID As Short = Val(DvEvents.Item(I).Item("ID"))
            If CurrentID > MaxValue Then
                MaxValue = CurrentID
            End If
        Next
        Return MaxValue
    End Function

    Private Sub tsbEditEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditEvent.Click
        Dim EditMode As Boolean = True
        Sub_EditEvent(EditMode)
    End Sub
    ''' <summary>
    ''' Opens the edit dialog on the selected row. OK writes the form back; cancel deletes the row
    ''' only when it was just added (EditMode False).
    ''' </summary>
    Private Sub Sub_EditEvent(ByVal EditMode As Boolean)

        ' This also covers an empty view, where the count minus 1 is -1.
        If SelRowIndex > DvEvents.Count - 1 Then Exit Sub

        Dim OldID As String
        ' Commits pending changes so that the dialog is loaded from current values.
        dtEvents.AcceptChanges()

        With frmEditEvent
            ' The form is filled before OldID is read. The row is then found again by ID
            ' afterwards, because a changed start time re-sorts the view.
            BindDataRowViewToForm(DvEvents.Item(SelRowIndex))
            OldID = DvEvents.Item(SelRowIndex).Item("ID")
            .IsOkExit = False
            ' The dialog is modal, so all the code below runs after it closes. IsOkExit was reset
            ' just before, so only the dialog can set it to True.
            .ShowDialog()

            ' A newly added row whose dialog was cancelled is removed for good, and the file is
            ' marked changed.
            If Not (frmEditEvent.IsOkExit) And Not EditMode Then
                DvEvents.Item(SelRowIndex).Delete()
                dtEvents.AcceptChanges()
                prFileChanged = True
            ElseIf frmEditEvent.IsOkExit Then

                BindDataRowView_From_Form(DvEvents.Item(SelRowIndex))

                dtEvents.AcceptChanges()
                dgEvents.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                If DvEvents.Count > 0 Then
                    ' The edited row may have moved in the sort, so it is found again by the ID it
                    ' had before the dialog opened.
                    SignRow(OldID)
                End If
                prFileChanged = True
            End If
        End With

    End Sub
    ''' <summary>
    ''' Copies one row into the controls of frmEditEvent. It substitutes defaults for a start time
    ''' or volume that cannot be converted.
    ''' </summary>
    Private Sub BindDataRowViewToForm(ByVal Drv As DataRowView)
        Dim PaAreasStr As String
        With frmEditEvent
            .rbnBell.Enabled = True
            .rbnMusic.Enabled = True
            .txtEventText.Text = Drv.Item("EventText").ToString
            .chkDay1.Checked = CBool(Drv.Item("1"))
            .chkDay2.Checked = CBool(Drv.Item("2"))
            .chkDay3.Checked = CBool(Drv.Item("3"))
            .chkDay4.Checked = CBool(Drv.Item("4"))
            .chkDay5.Checked = CBool(Drv.Item("5"))
            .chkDay6.Checked = CBool(Drv.Item("6"))
            .chkDay7.Checked = CBool(Drv.Item("7"))
            Dim EventStart As TimeSpan
            ' An unreadable Start falls back to 08:00:00.
            Try
                EventStart = Drv.Item("Start")
            Catch ex As Exception
                EventStart = New TimeSpan(8, 0, 0)
            End Try
            ' Only the time part of the picker is used. For example, a Start of 08:30:00, which is
            ' 30600 seconds, shows as 2000-01-01 08:30:00.
            .dtpStartHour.Value = New DateTime(2000, 1, 1).AddSeconds(EventStart.TotalSeconds)
            .nudDuration.Value = CType(Drv.Item("Duration_Time"), Decimal)
            Try
                .nudVolume.Value = CType(Drv.Item("Alarm_Volume"), Decimal)
            Catch ex As Exception
                .nudVolume.Value = 100
            End Try

            PaAreasStr = Drv.Item("Pa_Areas").ToString
            Dim Result As String = ""
            ' The loop runs for A = 0 only, so just the first 32 characters of Pa_Areas reach the
            ' form. A string shorter than 32 characters is replaced by 32 zeros.
            For A As Short = 0 To 0

                If A > 0 Then Result &= " "
                Try

                    Result &= PaAreasStr.Substring(0 + (32 * A), 32)
                Catch ex As Exception
                    Result &= StrDup(32, "0")


                End Try
            Next
            .lblOnStr.Text = Result
            .txtAllFileNames_Real.Text = Drv.Item("AudioFileName").ToString
            .txtSelMusicDir.Text = Drv.Item("MusicDirName").ToString
            ' A negative Music_Order is reset to Music_Order_AB and written back to the row before
            ' it is used as a list index.
            If Drv.Item("Music_Order") < 0 Then Drv.Item("Music_Order") = Music_Order_AB
            .cmbOrder.SelectedIndex = Drv.Item("Music_Order")
            .chkReplay.Checked = CType(Drv.Item("IsLoop"), Boolean)
            .prEvent_Type = CType(Drv.Item("Event_Type"), Byte)
        End With
    End Sub

    ''' <summary>
    ''' Writes the dialog's values back into the row. The outer code then calls AcceptChanges, which
    ''' re-sorts the view on the new Start.
    ''' </summary>
    Private Sub BindDataRowView_From_Form(ByRef Drv As DataRowView)
        Dim StartSeconds As Integer

        With frmEditEvent
            Drv.Item("EventText") = .txtEventText.Text
            Drv.Item("1") = .chkDay1.Checked
            Drv.Item("2") = .chkDay2.Checked
            Drv.Item("3") = .chkDay3.Checked
            Drv.Item("4") = .chkDay4.Checked
            Drv.Item("5") = .chkDay5.Checked
            Drv.Item("6") = .chkDay6.Checked
            Drv.Item("7") = .chkDay7.Checked
            ' Only the time of day counts. For example, 07:45:00 becomes 27900 seconds and is
            ' stored as a TimeSpan of 07:45:00.
            StartSeconds = CInt(.dtpStartHour.Value.TimeOfDay.TotalSeconds)
            Drv.Item("Start") = New TimeSpan(0, 0, StartSeconds)

            ' StartView is the formatted copy of Start that the grid shows. It is written together
            ' with Start so the two stay in step.
            Drv.Item("StartView") = FormatDateTime(.dtpStartHour.Value, DateFormat.LongTime)
            Drv.Item("Event_Type") = .prEvent_Type
            Drv.Item("Duration_Time") = .nudDuration.Value
            Drv.Item("Alarm_Volume") = .nudVolume.Value
            Drv.Item("AudioFileName") = .txtAllFileNames_Real.Text
            Drv.Item("MusicDirName") = .txtSelMusicDir.Text
            Drv.Item("Music_Order") = .cmbOrder.SelectedIndex
            Drv.Item("IsLoop") = .chkReplay.Checked

            If .prEvent_Type = Event_Type_Music Then
                Drv.Item("IsMusicType") = Music_Sign
            Else
                Drv.Item("IsMusicType") = ""
            End If

            ' Audio info is computed from the row after the audio file and music fields above are
            ' written, so it reflects the new values.
            Drv.Item("AudioInfo") = GetAudioInfo(Drv.Row)

            ' The label carries the area string exactly as the form left it. prRowIndex pads it to
            ' 96 characters when displaying it.
            Drv.Item("Pa_Areas") = .lblOnStr.Text
        End With

    End Sub


    ''' <summary>
    ''' Saves to the current file and clears the changed flag, without the EndEdit step that
    ''' tsbOKClick performs.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click

        Save_Events_Table(prFileName, dtEvents)
        prFileChanged = False
    End Sub

    ''' <summary>
    ''' Writes a copy of the table to a chosen path. prFileName and the changed flag stay as they
    ''' were, so later saves still go to the original file.
    ''' </summary>
    Private Sub tsbSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAs.Click
        Dim SaveFile As String
        Dim result As DialogResult
        Dim SD As New SaveFileDialog

        With SD
            .FileName = ""
            .Filter = "Events Files (*.Events)|*.Events"
            result = .ShowDialog()
        End With
        If result = Windows.Forms.DialogResult.OK Then

            SaveFile = SD.FileName
            Save_Events_Table(SaveFile, dtEvents)
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Setting the state changes the grid's selection mode and then refreshes the toolbar, the
    ''' selection column and the row shading through UpdateTitle.
    ''' </summary>
    Public Property conState() As Byte
        Get
            Return myState
        End Get
        Set(ByVal value As Byte)
            myState = value
            ' Edit state selects single cells so that day and selection check boxes can be
            ' toggled. Every other state selects whole rows.
            Select Case value
                Case State_Edit
                    dgEvents.SelectionMode = DataGridViewSelectionMode.CellSelect
                Case Else
                    dgEvents.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End Select

            UpdateTitle()
        End Set
    End Property

    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        Sub_Copy_Event()
    End Sub

    Private Sub tsbPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click
        Sub_Paste_Event()
    End Sub

    ''' <summary>
    ''' Snapshots the selected row as strings in table column order. That is the order in which
    ''' Sub_Add_Event writes them back.
    ''' </summary>
    Private Sub Sub_Copy_Event()
        Dim ColCount As Short = DvEvents.Table.Columns.Count
        ' Resizes the array to one slot per column, dropping any earlier copy.
        ReDim CopyOfEvent(ColCount - 1)
        For ColIndex As Short = 0 To ColCount - 1
            Dim ColName As String = DvEvents.Table.Columns(ColIndex).ColumnName
            CopyOfEvent(ColIndex) = DvEvents.Item(SelRowIndex).Item(ColName).ToString
        Next
    End Sub

    ''' <summary>
    ''' Pastes the last copied event as a new row, which then opens the edit dialog. It beeps
    ''' instead when nothing has been copied.
    ''' </summary>
    Private Sub Sub_Paste_Event()
        Dim NewEvent As Boolean

        If CopyOfEvent Is Nothing Then
            Beep()
            Exit Sub
        End If
        If CopyOfEvent.Length > 0 Then
            NewEvent = False
            Sub_Add_Event(NewEvent)
        Else
            Beep()
            Exit Sub

        End If


    End Sub
    ''' <summary>
    ''' Adds a default event and opens it in the editor; cancelling the editor removes it.
    ''' </summary>
    Private Sub tsbAddEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddEvent.Click
        Dim NewEvent As Boolean = True

        Sub_Add_Event(NewEvent)
    End Sub

    ''' <summary>
    ''' Opens frmEqual preloaded from the selected row. On OK it copies each ticked field (file,
    ''' duration, volume, areas) to every marked row.
    ''' </summary>
    Private Sub tsbMusicEQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMusicEQ.Click
        Dim Cnt As Short


        ' Commits pending check-box edits so that the marked set read below is current.
        dgEvents.EndEdit()
        With frmEqual
            .prInterfaceLanguage = InterfaceLanguage
            .lblFilename.Text = DvEvents.Item(SelRowIndex).Item("AudioFileName")
            .nudDuration.Value = CType(DvEvents.Item(SelRowIndex).Item("Duration_Time"), Decimal)
            .nudVolume.Value = CType(DvEvents.Item(SelRowIndex).Item("Alarm_Volume"), Decimal)
            .txtAreas.Text = DvEvents.Item(SelRowIndex).Item("Pa_Areas")
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.OK Then

                ' Grid rows are counted but the view is indexed, which relies on the grid showing
                ' exactly the rows of DvEvents in the same order.
                For Cnt = 0 To dgEvents.Rows.Count - 1
                    If DvEvents.Item(Cnt).Item("ToDuplicate") = True Then
                        If .chkFileName.Checked Then
                            DvEvents.Item(Cnt).Item("AudioFileName") = frmEqual.lblFilename.Text
                            ' Audio info is recomputed only when the file name changes, and after
                            ' the new name is stored.
                            DvEvents.Item(Cnt).Item("AudioInfo") = GetAudioInfo(DvEvents.Item(Cnt).Row)
                        End If
                        If .chkDuration.Checked Then
                            DvEvents.Item(Cnt).Item("Duration_Time") = frmEqual.nudDuration.Value
                        End If
                        If .chkVolume.Checked Then
                            DvEvents.Item(Cnt).Item("Alarm_Volume") = frmEqual.nudVolume.Value
                        End If
                        If .chkAreas.Checked Then
                            DvEvents.Item(Cnt).Item("Pa_Areas") = frmEqual.txtAreas.Text
                        End If
                    End If

                Next

            End If
        End With
    End Sub

    Private Sub dgEvents_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgEvents.KeyDown
    End Sub

    Private Sub dgEvents_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEvents.RowEnter
        If e.RowIndex < 0 Then Exit Sub
    End Sub

    ''' <summary>
    ''' Keeps SelRowIndex and the main form's routing display in step with the grid selection once
    ''' loading is over. Errors are swallowed so that a selection change never raises.
    ''' </summary>
    Private Sub dgEvents_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgEvents.SelectionChanged
        If Not (AfterLoad) Then Exit Sub
        Try

            ' With several cells selected, the first entry in SelectedCells decides the row.
            If dgEvents.SelectedCells.Count > 0 Then
                prRowIndex = dgEvents.SelectedCells.Item(0).RowIndex
            End If

            UpdateTitle()
        Catch ex As Exception
            ex = ex
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a day header sets that day's check box in every grid row to one value, then
    ''' flips the value for the next double-click.
    ''' </summary>
    Private Sub dgEvents_ColumnHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgEvents.ColumnHeaderMouseDoubleClick
        Dim ColText As String = dgEvents.Columns.Item(e.ColumnIndex).Name
        ' Day columns are named "1" to "7", so Val yields the day number. Other names such as
        ' "EventText" give 0 and fall outside the Case.
        Dim ColIndex As Short = Val(ColText)
        ' Static keeps the value between calls and starts as False, so the first double-click
        ' clears the day. It is flipped even after a double-click on a non-day header.
        Static OnOff As Boolean
        Dim Cnt As Short

        Select Case ColIndex
            Case 1 To 7
                dgEvents.ClearSelection()
                For Cnt = 0 To dgEvents.Rows.Count - 1
                    dgEvents(ColText, Cnt).Value = OnOff.ToString
                Next
                dgEvents.EndEdit()
        End Select
        OnOff = Not (OnOff)


    End Sub

    ''' <summary>
    ''' A click on the selection header marks all rows, and the next click unmarks them.
    ''' </summary>
    Private Sub dgEvents_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgEvents.ColumnHeaderMouseClick
        If dgEvents.Columns.Item(e.ColumnIndex).Name = "ToDuplicate" Then
            prSelectState = Not (prSelectState)

        End If
    End Sub

    ''' <summary>
    ''' Selecting through the row header also moves the current cell to the name column, the same
    ''' way SignRow does.
    ''' </summary>
    Private Sub dgEvents_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgEvents.RowHeaderMouseClick
        If e.RowIndex < 0 Then Exit Sub
        prRowIndex = e.RowIndex
        dgEvents.CurrentCell = dgEvents("EventText", SelRowIndex)
    End Sub

    ''' <summary>
    ''' Handles a typed start time. It parses the StartView text into Start, re-formats StartView
    ''' from Start, and re-selects the row after it moves in the sort.
    ''' </summary>
    Private Sub dgEvents_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgEvents.CellValueChanged

        ' SelColIndex and SelRowIndex come from the last CellClick, so an edit is treated as a
        ' start-time change only when that click was in StartView.
        If SelColIndex = dgEvents.Columns.Item("StartView").Index Then
            Dim NewView As String = dgEvents.Item("StartView", SelRowIndex).Value.ToString
            Dim NewID As String

            With DvEvents.Item(SelRowIndex)
                ' Start is written from the parsed text. The formatted view string is then rebuilt
                ' from the stored value, so entered and shown times agree.
                .Item("Start") = StringToTimeSpan(NewView).ToString
                Dim Start As TimeSpan = .Item("Start")
                ' For example, a Start of 08:30:00 has TotalHours 8.5, giving 2000-01-01 08:30:00
                ' for formatting.
                Dim ReturnedDate As Date = New DateTime(2000, 1, 1).AddHours(Start.TotalHours)

                NewID = .Item("ID")
                .Item("StartView") = FormatDateTime(ReturnedDate, DateFormat.LongTime)
                ' EndEdit commits the row and lets the view re-sort it. The ID was read
                ' beforehand, so SignRow can still find the row after it moves.
                .EndEdit()
                SignRow(NewID)
            End With

        End If
    End Sub
End Class
