' Lists the events tables, lets the user pick, add, edit, import and delete them, and shows them
' in a grid bound to the shared DvEventsTables view. Each table is kept as a ".Events" file in the
' EventsTables folder under MainPath. After a table file is written, copied or removed, the list
' is normally reloaded for the stored Hebrew year through RefreshDtEventsTables and
' RefreshBinding, and the selection is then set again through conSelRowIndex. Setting
' conSelRowIndex to a row raises Table_Changed with that table's file path, which tells the rest
' of the program which table to open. Adding and editing go through the shared
' frmEditTableProperties dialog, copying row values into its controls and back.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO
Public Class ucTables
    ''' <summary>
    ''' Hebrew year taken from the main form's civil date in ucTables_Load; every reload of the
    ''' table list passes it to RefreshDtEventsTables.
    ''' </summary>
    Private Hyear As Int16
    ''' <summary>
    ''' 0 selects English captions and left-to-right layout, 1 selects Hebrew captions and
    ''' right-to-left layout; any other value leaves the texts as they were.
    ''' </summary>
    Private InterfaceLanguage As Byte
    ''' <summary>
    ''' Carries the full path of the newly selected table's file, or No_File_Found once the last
    ''' table is deleted.
    ''' </summary>
    Public Event Table_Changed(ByVal selFileName As String)
    Private myIsJewish As Boolean
    ''' <summary>
    ''' Row index into DvEventsTables, with -1 meaning no selection; the setter of conSelRowIndex
    ''' keeps it in step with the grid and the raised event.
    ''' </summary>
    Private SelRowIndex As Int16 = -1
    ''' <summary>
    ''' Modes for Edit_Table_Sub: only Mode_Add removes the row when the dialog is cancelled.
    ''' </summary>
    Private Const Mode_Edit As Byte = 0
    Private Const Mode_Add As Byte = 1

    Public Sub New()
        InitializeComponent()
        ' A larger font makes the two-line headers built in setColumnsCaptions readable.
        dgTables.Font = New System.Drawing.Font("Arial", 11.0!)
    End Sub

    WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            ' Passed on so the properties dialog shows the same language as this control.
            frmEditTableProperties.conInterfaceLanguage = InterfaceLanguage
            Select Case InterfaceLanguage
                Case 1
                    lblTitle.Text = "רשימת הטבלאות"
                    tsbAddTable.Text = "הוסף"
                    tsbDeleteTable.Text = "מחק"
                    tsbFindTable.Text = "מצא"
                    tsbRefresh.Text = "רענן"
                    tsbImport.Text = "ייבא"

                    tsbAddTable.ToolTipText = "הוסף טבלת אירועים"
                    tsbEdit.Text = "ערוך"
                    tsbDeleteTable.ToolTipText = "מחק את טבלת האירועים המסומנת"
                    tsbFindTable.ToolTipText = "מצא את הטבלה התואמת לזמן הנוכחי"
                    tsbRefresh.ToolTipText = "רענן את רשימת טבלאות האירועים"
                    tsbImport.ToolTipText = "ייבא טבלת אירועים ממקום אחר"

                Case 0
                    lblTitle.Text = "Tables List"
                    tsbAddTable.Text = "Add"
                    tsbDeleteTable.Text = "Delete"
                    tsbFindTable.Text = "Find"
                    tsbRefresh.Text = "Refresh"
                    tsbImport.Text = "Import"

                    tsbAddTable.ToolTipText = "Add Events Table"
                    tsbEdit.Text = "Edit"
                    tsbEdit.ToolTipText = "Edit table properties"
                    tsbDeleteTable.ToolTipText = "Delete events table"
                    tsbFindTable.ToolTipText = "Find events table by current date"
                    tsbRefresh.ToolTipText = "Refresh events table list"
                    tsbImport.ToolTipText = "Import events table"

            End Select
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                Case 0
                    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            End Select
            ' Headers depend on the language too, so they are rebuilt here; before binding there
            ' are no columns and setColumnsCaptions returns at once.
            setColumnsCaptions()

        End Set
    End Property
    Friend Sub setColumnsCaptions()
        With dgTables
            ' The columns only exist once RefreshBinding has set the DataSource, so an unbound
            ' grid is skipped rather than indexed by name.
            If dgTables.Columns.Count = 0 Then Exit Sub
            Select Case InterfaceLanguage
                Case 1
                    .Columns("Name").HeaderText = "שם"
                    .Columns("CalendarType").HeaderText = "סוג"
                    .Columns("Priority").HeaderText = "עדיפות"
                    ' Chr(13) & Chr(10) splits the header onto two lines, for example "Day" over
                    ' "Start".
                    .Columns("DayStart").HeaderText = "יום" & Chr(13) & Chr(10) & "התחלה"
                    .Columns("DayEnd").HeaderText = "יום" & Chr(13) & Chr(10) & "סיום"
                    .Columns("MonthNameStart").HeaderText = "חודש" & Chr(13) & Chr(10) & "התחלה"
                    .Columns("MonthNameEnd").HeaderText = "חודש" & Chr(13) & Chr(10) & "סיום"
                    .Columns("Enable").HeaderText = "פעילות"
                    .Columns("Period_String").HeaderText = "תקופה"

                Case 0
                    .Columns("Name").HeaderText = "Table" & Chr(13) & Chr(10) & "Name"
                    .Columns("CalendarType").HeaderText = "Type"
                    .Columns("Priority").HeaderText = "Priority"
                    .Columns("DayStart").HeaderText = "Day" & Chr(13) & Chr(10) & "Start"
                    .Columns("DayEnd").HeaderText = "Day" & Chr(13) & Chr(10) & "End"
                    .Columns("MonthNameStart").HeaderText = "Month" & Chr(13) & Chr(10) & "Start"
                    .Columns("MonthNameEnd").HeaderText = "Month" & Chr(13) & Chr(10) & "End"
                    .Columns("Enable").HeaderText = "Enable"
                    .Columns("Period_String").HeaderText = "Period"


            End Select
            ' Display order is fixed whatever order the columns come in from the data table: name
            ' first, then the start fields, the period text, the end fields, type, priority and
            ' the enable flag.
            .Columns("Name").DisplayIndex = 0
            .Columns("DayStart").DisplayIndex = 1
            .Columns("MonthNameStart").DisplayIndex = 2
            .Columns("Period_String").DisplayIndex = 3
            .Columns("DayEnd").DisplayIndex = 4
            .Columns("MonthNameEnd").DisplayIndex = 5
            .Columns("CalendarType").DisplayIndex = 6
            .Columns("Priority").DisplayIndex = 7
            .Columns("Enable").DisplayIndex = 8

            ' Only Name, Period_String, Priority, Enable and, in Jewish mode, CalendarType are
            ' shown; the separate day and month fields stay hidden because Period_String presents
            ' them together.
            .Columns("Name").Visible = True
            .Columns("DayStart").Visible = False
            .Columns("MonthNameStart").Visible = False
            .Columns("Period_String").Visible = True
            .Columns("DayEnd").Visible = False
            .Columns("MonthNameEnd").Visible = False
            ' CalendarType shows in the Jewish calendar mode, as conIsJewish sets it.
            .Columns("CalendarType").Visible = myIsJewish
            .Columns("Priority").Visible = True
            .Columns("Enable").Visible = True
            .Columns("Day_a_Month_Start_Calc").Visible = False
            .Columns("ID").Visible = False
            dgTables.RowHeadersVisible = False

        End With
    End Sub
    ''' <summary>
    ''' Every column is made not sortable, so a header click cannot reorder the bound view and the
    ''' stored row indices keep naming the same tables.
    ''' </summary>
    Sub DisableOrdering(ByRef dg As DataGridView)
        With dg
            Dim i As Int16
            For i = 0 To .Columns.Count - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rebinds the grid to DvEventsTables and reapplies captions, order and sort settings; it must
    ''' follow each RefreshDtEventsTables so the grid shows the reloaded rows.
    ''' </summary>
    Sub RefreshBinding()
        If DtEventsTables Is Nothing Then
            Exit Sub
        End If
        ' Any exception while rebinding is caught and discarded, so callers carry on with whatever
        ' binding the grid then has.
        Try
            Dim myUpdateMode As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
            dgTables.DataSource = DvEventsTables
            setColumnsCaptions()
            DisableOrdering(dgTables)
            AddHandler DtEventsTables.RowChanged, AddressOf OnRowChanged
            AddHandler DtEventsTables.RowDeleted, AddressOf OnRowDeleted

        Catch ex As Exception
            ex = ex
        End Try
    End Sub
    ''' <summary>
    ''' Exchanges the contents of two rows of DtEventsTables column by column, by their positions in
    ''' the table rather than in the view.
    ''' </summary>
    Private Sub SwapRows(ByVal Index1 As Int16, ByVal Index2 As Int16)

        With DtEventsTables
            Dim i As Int16
            Dim Value1 As Object
            Dim Value2 As Object
            For i = 0 To .Columns.Count - 1
                Value1 = .Rows(Index1).Item(i)
                Value2 = .Rows(Index2).Item(i)
                Swap(Value1, Value2)
                .Rows(Index1).Item(i) = Value1
                .Rows(Index2).Item(i) = Value2
            Next
        End With
    End Sub
    ''' <summary>
    ''' Both arguments are ByRef, so the caller's variables come back exchanged; SwapRows then
    ''' writes them into the opposite rows.
    ''' </summary>
    Friend Sub Swap(ByRef a As Object, ByRef b As Object)
        Dim temp As Object
        temp = a
        a = b
        b = temp
    End Sub
    Private Shared Sub OnRowChanged(ByVal sender As Object, ByVal args As System.Data.DataRowChangeEventArgs)
    End Sub

    Private Shared Sub OnRowDeleted(ByVal sender As _
    Object, ByVal args As System.Data.DataRowChangeEventArgs)
    End Sub

    ''' <summary>
    ''' Add is always available; Edit and Delete are enabled only while the view holds at least one
    ''' row, so their handlers can index a row.
    ''' </summary>
    Sub UpdateTitle()
        tsbAddTable.Enabled = True
        If Not DtEventsTables Is Nothing Then
            If DvEventsTables.Count = 0 Then
                tsbEdit.Enabled = False
                tsbDeleteTable.Enabled = False
            Else
                Try
                    tsbEdit.Enabled = True
                    tsbDeleteTable.Enabled = True
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    Private Sub dgTables_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTables.CellClick
        ' A click on the header row gives RowIndex -1, which clears the selection through the
        ' setter.
        conSelRowIndex = CShort(e.RowIndex)
    End Sub
    Private Sub dgTables_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTables.CellDoubleClick
        conSelRowIndex = CShort(e.RowIndex)
        ' 255 matches neither Mode_Edit nor Mode_Add, so a cancelled dialog leaves the row alone
        ' and OK saves exactly as an edit does.
        If (SelRowIndex >= 0) And (DvEventsTables.Count > 0) And tsbEdit.Enabled Then
            Edit_Table_Sub(255)
        End If
    End Sub
    Private Sub dgTables_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTables.CellContentClick
        conSelRowIndex = CShort(e.RowIndex)
    End Sub
    ''' <summary>
    ''' Selects the table that suits the current date, trying level 1 first and then level 0. For
    ''' example, if level 1 returns -1 and level 0 returns 2, row 2 is selected; if both return -1
    ''' the loop ends at level -1 and the selection is cleared.
    ''' </summary>
    Sub FindTable()
        Dim myHebrew_date As CSS.Hebrew_Date = CivilDateToHebrew_Date(frmMain.ucMain1.conCivilDate, frmMain.conLocation.nTimeZone)
        Dim index As Int16 = -1
        Dim myLevel As Int16 = 1
        Do
            index = Suitable_Table_Index(myHebrew_date, myLevel)
            If index >= 0 Then Exit Do
            myLevel = CShort(myLevel - 1)

        Loop While myLevel >= 0
        conSelRowIndex = index
    End Sub
    Property conIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            myIsJewish = value
            ' Kept in step with the properties dialog so both show the calendar type only in
            ' Jewish mode.
            frmEditTableProperties.conIsJewish = myIsJewish
            ' Before binding the column does not exist, so the flag is only stored and
            ' setColumnsCaptions applies it later.
            If Not dgTables.Columns("CalendarType") Is Nothing Then
                dgTables.Columns("CalendarType").Visible = myIsJewish
            End If
        End Set
    End Property
    Private Sub tsbDeleteTable_Click(sender As System.Object, e As System.EventArgs) Handles tsbDeleteTable.Click
        ' Guards the view indexer below against no selection or an index left over from a longer
        ' list.
        If (SelRowIndex < 0) Or (SelRowIndex > DvEventsTables.Count - 1) Then Exit Sub
        Dim myResult As Integer
        If InterfaceLanguage <> 1 Then
            ' The table's name is used as the message box title so the user sees which table will
            ' go.
            myResult = MsgBox("The selected table will be deleted!", vbYesNo, DvEventsTables(SelRowIndex)("Name"))
        Else
            myResult = MsgBox("הטבלה הנבחרת תמחק!", _
                                     vbYesNo + MsgBoxStyle.MsgBoxRight Or vbMsgBoxRtlReading, _
                                    DvEventsTables(SelRowIndex)("Name"))

        End If
        If myResult <> MsgBoxResult.Yes Then Exit Sub
        Try
            ' The file is the table's only store, so removing it and reloading drops the table
            ' from the list.
            Kill(MainPath + "EventsTables\" + DvEventsTables(SelRowIndex)("Name") + ".Events")
            RefreshDtEventsTables(Hyear)
            RefreshBinding()
            ' The selection moves up one row, or stays on the first row, whenever a table
            ' remains; either way Table_Changed takes the events panel off the deleted table's
            ' file, so that no later save writes it back. With none left the panel gets the
            ' no-table name.
            If DvEventsTables.Count > 0 Then
                If SelRowIndex > 0 Then
                    conSelRowIndex = CShort(conSelRowIndex - 1)
                Else
                    conSelRowIndex = 0
                End If
            Else
                conSelRowIndex = -1
                RaiseEvent Table_Changed(No_File_Found)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        UpdateTitle()

    End Sub
#Region " Add Table"
    Private Sub tsbAddTable_Click(sender As System.Object, e As System.EventArgs) Handles tsbAddTable.Click
        ' With at least one table the events panel has an open file, so its pending edits are
        ' saved and its changed flag cleared before the dialog may replace the open table.
        If DvEventsTables.Count > 0 Then
            Save_Events_Table(frmMain.ucMain1.ucEvents1.prFileName, dtEvents)
            frmMain.ucMain1.ucEvents1.prFileChanged = False
        End If
        Dim myTableName As String = ""
        Dim myDataRow As DataRow
        ' Starts from a blank row with the default calendar type from the settings; the name stays
        ' empty until the dialog returns OK.
        myDataRow = modEventsTables.NewDataRowEvent(myTableName, pSettings.sel_Calendar_Type)
        BindDataRowViewToForm(myDataRow)
        With frmEditTableProperties
            .IsOkExit = False
            .ShowDialog()
            If .IsOkExit Then
                BindDataRowView_From_Form(myDataRow)
                myTableName = CStr(myDataRow("Name"))
            Else
                Exit Sub
            End If
        End With
        Dim myResult As MsgBoxResult
        Select Case InterfaceLanguage
            Case 1
                ' vbOKCancel plus vbAbortRetryIgnore adds up to the Yes/No/Cancel button set, so
                ' the answer is Yes (copy an existing table), No (start empty) or Cancel.
                myResult = MsgBox("האם לדמות את הטבלה החדשה לטבלה אחרת?", _
                             vbOKCancel + vbAbortRetryIgnore + vbMsgBoxRtlReading, _
                             "")
            Case 0
                myResult = MsgBox("Copy exiting table?", vbOKCancel + vbAbortRetryIgnore + vbMsgBoxRtlReading, "")

        End Select
        Select Case myResult
            Case MsgBoxResult.Yes
                Dim mySelFilename As String
                mySelFilename = SelectEventsFile()
                If mySelFilename = "" Then
                    Select Case InterfaceLanguage
                        Case 1
                            MsgBox("לא נבחר קובץ")
                        Case 0
                            MsgBox("No file Selected")
                    End Select
                    Exit Sub
                End If
                ' The chosen file is a bare file name in the EventsTables folder, so picking, for
                ' example, "summer.Events" for a new table named "Summer" would copy the file onto
                ' itself and is refused.
                If mySelFilename.ToLower = (myTableName.ToLower & ".events") Then
                    Select Case InterfaceLanguage
                        Case 1
                            MsgBox("השם החדש זהה לשם הישן")
                        Case 0
                            MsgBox("The new name is the same as the old name")
                    End Select
                    Exit Sub
                End If
                Try
                    Dim myTargetFile As String
                    myTargetFile = MainPath & "EventsTables\" & myTableName & ".Events"
                    FileCopy(MainPath & "EventsTables\" & mySelFilename, myTargetFile)
                    Dim myDT As DataTable
                    myDT = Open_Events_Table(myTargetFile)
                    ' The copied file still carries the source's properties in its table name, so
                    ' it is reopened and saved with a name derived from the new row.
                    myDT.TableName = ConvertRowToTableName(myDataRow)
                    Save_Events_Table(myTargetFile, myDT)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Case MsgBoxResult.No
                Dim myTable As DataTable
                myTable = modEvents.CreateNewTable(myTableName)
                myTable.TableName = ConvertRowToTableName(myDataRow)
                Save_Events_Table(MainPath & "EventsTables\" & myTableName & ".Events", myTable)

            Case MsgBoxResult.Cancel
                ' The properties dialog has already saved the open table under the new name.
                Kill(MainPath & "EventsTables\" & myTableName & ".Events")
                Exit Sub

        End Select
        ' All three paths that reach here have written a file named after the new table, so after
        ' the reload FindRowIndex can find it and select it.
        RefreshDtEventsTables(Hyear)
        RefreshBinding()
        conSelRowIndex = FindRowIndex(myTableName)
        UpdateTitle()
    End Sub
#End Region
    ''' <summary>
    ''' Reselects the table suiting the current date, as on load.
    ''' </summary>
    Private Sub tsbFindTable_Click(sender As System.Object, e As System.EventArgs) Handles tsbFindTable.Click
        FindTable()
    End Sub
    Private Sub ucTables_BackColorChanged(sender As Object, e As System.EventArgs) Handles Me.BackColorChanged

    End Sub
    Private Sub ucTables_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The year is fixed here at load time; later reloads keep using it.
        Hyear = CivilDateToHebrew_Date(frmMain.ucMain1.conCivilDate, frmMain.conLocation.nTimeZone).Year
        ' The folder is created up front so listing, copying and saving into it have somewhere to
        ' go.
        If Not System.IO.Directory.Exists(MainPath & "EventsTables\") Then
            System.IO.Directory.CreateDirectory(MainPath & "EventsTables\")
        End If
        ' Binding must come before FindTable, because selecting a row reads DvEventsTables and
        ' moves the grid's current cell.
        RefreshBinding()
        FindTable()
        UpdateTitle()
    End Sub
    ''' <summary>
    ''' The grid background and the tool strip take the colour too, so the control looks uniform.
    ''' </summary>
    WriteOnly Property conAllBackColor() As Color
        Set(ByVal value As Color)
            Me.BackColor = value
            dgTables.BackgroundColor = value
            ToolStrip1.BackColor = value
        End Set
    End Property
    Private Sub tsbImport_Click(sender As System.Object, e As System.EventArgs) Handles tsbImport.Click
        Using myOpenFileDialog As New System.Windows.Forms.OpenFileDialog()
            With myOpenFileDialog
                .FileName = ""
                .Filter = "Events Files (*.Events)|*.Events"
                .InitialDirectory = ""
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Try
                        Dim myFileInfo As New System.IO.FileInfo(.FileName)
                        ' The file keeps its own name in the EventsTables folder, so that name
                        ' becomes the table name.
                        FileCopy(.FileName, MainPath & "EventsTables\" & myFileInfo.Name)
                        RefreshDtEventsTables(Hyear)
                        RefreshBinding()
                        ' The base name selects the row, for example "Holidays.Events" gives
                        ' "Holidays"; the events panel is then pointed at the copied file.
                        conSelRowIndex = FindRowIndex(myFileInfo.Name.Replace(myFileInfo.Extension, ""))
                        frmMain.ucMain1.ucEvents1.prFileName = MainPath & "EventsTables\" & myFileInfo.Name
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Else
                    Exit Sub
                End If
            End With
        End Using
    End Sub
    ''' <summary>
    ''' The reload does not reset SelRowIndex, so it still names a position in the reloaded list.
    ''' </summary>
    Private Sub tsbRefresh_Click(sender As System.Object, e As System.EventArgs) Handles tsbRefresh.Click
        RefreshDtEventsTables(Hyear)
        RefreshBinding()
    End Sub

    Private Sub tsbEdit_Click(sender As System.Object, e As System.EventArgs) Handles tsbEdit.Click
        Edit_Table_Sub(Mode_Edit)
    End Sub
    ''' <summary>
    ''' Opens the properties dialog on the selected row; on OK the row gets the dialog's values and
    ''' the open events table is saved under the dialog's name, on cancel a row being added is
    ''' removed.
    ''' </summary>
    Private Sub Edit_Table_Sub(Mode As Byte)
        If (conSelRowIndex < 0) Or (conSelRowIndex > DvEventsTables.Count - 1) Then Exit Sub
        ' Pending row changes are committed first, so a later Delete followed by AcceptChanges
        ' removes the row outright.
        dtEventsTables.AcceptChanges()
        With frmEditTableProperties
            BindDataRowViewToForm(DvEventsTables(CInt(SelRowIndex)))
            .IsOkExit = False
            .TopMost = True
            .ShowDialog()
            If Not .IsOkExit And (Mode = Mode_Add) Then
                DvEventsTables(CInt(SelRowIndex)).Delete()
                dtEventsTables.AcceptChanges()
                Exit Sub
            ElseIf .IsOkExit Then
                BindDataRowView_From_Form(DvEventsTables(CInt(SelRowIndex)))
                Dim myNewFileName As String
                ' The file name comes from the dialog's name box, so a renamed table is saved
                ' under its new name.
                myNewFileName = MainPath & "EventsTables\" & .txtName.Text & ".Events"
                ' The stored table name is rebuilt from the updated row so the saved file carries
                ' the new properties.
                dtEvents.TableName = ConvertRowToTableName(DvEventsTables(CInt(SelRowIndex)))
                Save_Events_Table(myNewFileName, dtEvents)
                RefreshDtEventsTables(Hyear)
                RefreshBinding()
                Dim myCount As Int16
                myCount = CShort(DvEventsTables.Count)
                If myCount > 0 Then
                    ' The reload may change row positions, so the edited table is found again by
                    ' its name.
                    conSelRowIndex = FindRowIndex(.txtName.Text)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Setting a value of 0 or more must stay below DvEventsTables.Count, because the row's name is
    ''' read straight from the view.
    ''' </summary>
    Property conSelRowIndex() As Int16
        Get
            Return SelRowIndex
        End Get
        Set(ByVal value As Int16)
            SelRowIndex = value
            ' A negative value only clears the grid's current cell; no Table_Changed is raised, so
            ' the events panel keeps its file.
            If SelRowIndex < 0 Then
                dgTables.CurrentCell = Nothing
                Exit Property
            End If
            Dim myName As String
            myName = CStr(DvEventsTables(CInt(SelRowIndex))("Name"))
            ' Listeners get the full file path, for example the table "Winter" gives MainPath &
            ' "EventsTables\Winter.Events".
            RaiseEvent Table_Changed(MainPath & "EventsTables\" & myName & ".Events")
            tslIndex.Text = SelRowIndex.ToString
            SignRow(SelRowIndex)
            UpdateTitle()

        End Set
    End Property
    ''' <summary>
    ''' Linear search of the view returning the first row whose name matches, or -1 for a blank name
    ''' or no match.
    ''' </summary>
    Private Function FindRowIndex(ByVal TableName As String) As Int16
        If TableName.Trim = "" Then Return CShort(-1)
        Dim i As Int16
        For i = 0 To DvEventsTables.Count - 1
            If DvEventsTables(i)("Name") = TableName Then Return i
        Next
        Return CShort(-1)
    End Function
    ''' <summary>
    ''' Moves the grid's current cell to the Name cell of the row; an index past the end of the view
    ''' is ignored.
    ''' </summary>
    Sub SignRow(ByVal index As Int16)
        If index = -1 Then
            dgTables.CurrentCell = Nothing
            Exit Sub
        End If
        If index <= DvEventsTables.Count - 1 Then
            dgTables.CurrentCell = dgTables.Item("Name", CInt(index))
        End If
    End Sub

    Private Sub BindDataRowView_From_Form(ByRef Drv As DataRowView)
        With frmEditTableProperties
            Drv("Name") = .txtName.Text
            Drv("Enable") = .chkEnable.Checked
            Drv("DayEnd") = .cmbDayEnd.Text
            Drv("DayStart") = .cmbDayStart.Text
            Drv("MonthNameEnd") = .cmbMonthEnd.Text
            Drv("MonthNameStart") = .cmbMonthStart.Text
            ' Priority is stored as the combo's position, the same number BindDataRowViewToForm
            ' puts back into SelectedIndex.
            Drv("Priority") = .cmbPriority.SelectedIndex
            Drv("CalendarType") = .cmbCalendarType.Text
            ' The period text is computed last, from the row as just updated.
            Drv("Period_String") = GetPeriodString(Drv)


        End With
    End Sub
    Private Sub BindDataRowViewToForm(ByVal Drv As DataRowView)
        With frmEditTableProperties
            ' LastName keeps the name as loaded, so the dialog has the pre-edit name alongside
            ' whatever is typed into txtName.
            .LastName = CStr(Drv("Name"))
            .txtName.Text = CStr(Drv("Name"))
            .chkEnable.Checked = CBool(Drv("Enable"))
            .cmbDayEnd.Text = CStr(Drv("DayEnd"))
            .cmbDayStart.Text = CStr(Drv("DayStart"))
            .cmbMonthEnd.Text = CStr(Drv("MonthNameEnd"))
            .cmbMonthStart.Text = CStr(Drv("MonthNameStart"))
            .cmbPriority.SelectedIndex = CInt(Drv("Priority"))
            .cmbCalendarType.Text = CStr(Drv("CalendarType"))
        End With
    End Sub
    ''' <summary>
    ''' Same copy as the DataRowView overload, for the detached row that tsbAddTable_Click builds
    ''' before it is in the list.
    ''' </summary>
    Private Sub BindDataRowView_From_Form(ByRef Dr As DataRow)
        With frmEditTableProperties
            Dr("Name") = .txtName.Text
            Dr("Enable") = .chkEnable.Checked
            Dr("DayEnd") = .cmbDayEnd.Text
            Dr("DayStart") = .cmbDayStart.Text
            Dr("MonthNameEnd") = .cmbMonthEnd.Text
            Dr("MonthNameStart") = .cmbMonthStart.Text
            Dr("Priority") = .cmbPriority.SelectedIndex
            Dr("CalendarType") = .cmbCalendarType.Text
            Dr("Period_String") = GetPeriodString(Dr)

        End With
    End Sub
    ''' <summary>
    ''' Loads a new, not yet listed row into the dialog, as the DataRowView overload does for rows
    ''' in the view.
    ''' </summary>
    Private Sub BindDataRowViewToForm(ByVal Dr As DataRow)
        With frmEditTableProperties
            .LastName = CStr(Dr("Name"))
            .txtName.Text = CStr(Dr("Name"))
            .chkEnable.Checked = CBool(Dr("Enable"))
            .cmbDayEnd.Text = CStr(Dr("DayEnd"))
            .cmbDayStart.Text = CStr(Dr("DayStart"))
            .cmbMonthEnd.Text = CStr(Dr("MonthNameEnd"))
            .cmbMonthStart.Text = CStr(Dr("MonthNameStart"))
            .cmbPriority.SelectedIndex = CInt(Dr("Priority"))
            .cmbCalendarType.Text = CStr(Dr("CalendarType"))
        End With
    End Sub
    Private Sub ucTables_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

    End Sub
End Class
