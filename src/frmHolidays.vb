' Lets the user browse, edit and manage holiday tables kept as .hol files in the Holidays folder,
' using a grid of holiday ranges and a month calendar that highlights the selected range. The grid
' is bound to dvHolidaysNew, which is the default view of dtHolidaysNew sorted by Days.
' HolidaysIndex holds the selected row's position in that view; conIndex writes it and moves the
' calendar, and it is reset after most rebinds. Edits go through the modal frmEditHolidayRecord:
' BindDataRowToForm fills it, BindDataRow_From_Form copies it back, and SignRow reselects the row
' after the sort. HolidaysFileChanged tracks unsaved edits and is passed to
' Holidays_AlramAboutChange before the table is replaced or the form closes.
Imports System.IO
Public Class frmHolidays

#Region "Var"

    ''' <summary>
    ''' Reads and writes HolidaysFileChanged; every write through this property also refreshes the
    ''' status label, so the flag and the label agree.
    ''' </summary>
    Public Property conFileChanged() As Boolean
        Get
            Return HolidaysFileChanged
        End Get
        Set(ByVal value As Boolean)
            HolidaysFileChanged = value
            SetStateLine()
        End Set
    End Property

    ''' <summary>
    ''' Shows the current file name followed by the flag's text, for example "name.hol / True" after
    ''' an unsaved edit.
    ''' </summary>
    Public Sub SetStateLine()
        lblStateLine.Text = pSettings.HolidaysFilename & " / " & HolidaysFileChanged.ToString
    End Sub

    ''' <summary>
    ''' The stored name keeps its extension; the combo box, the main form's tooltip and its title
    ''' are updated from the name without it.
    ''' </summary>
    Public Property conFileName() As String
        Get
            Return pSettings.HolidaysFilename
        End Get
        Set(ByVal value As String)
            pSettings.HolidaysFilename = value
            SetStateLine()

            ' Only the exact spellings ".Hol" and ".hol" are stripped, so "Name.hol" shows as
            ' "Name" while any other casing of the extension stays in the text.
            value = value.Replace(".Hol", "")
            value = value.Replace(".hol", "")

            cmbTables.Text = value

            frmMain.tsbHolidays.ToolTipText = value
            frmMain.SetMeText(frmMain.ConInterfaceLanguage)
        End Set
    End Property
    ''' <summary>
    ''' Selects a row by its position in dvHolidaysNew and highlights its date range on mc1.
    ''' </summary>
    Private Property conIndex() As Integer
        Get
            Return HolidaysIndex
        End Get
        Set(ByVal value As Integer)
            ' The index is stored before the Try, so -1 from a header click or a position past the
            ' last row is kept even though the calendar is left as it was; tsbEdit_Click checks
            ' the range itself for this reason.
            HolidaysIndex = value

            ' Any failure here, such as an empty view, a bad index or stored parts that make no
            ' valid date, is swallowed.
            Try
                Dim theDataRowView As DataRowView = dvHolidaysNew.Item(HolidaysIndex)
                ' Example: Year 2024, Month 3, Day 10 and DaysDuration 3 select 10 to 12 March,
                ' since the end is the start plus DaysDuration - 1 days, with the last day
                ' included.
                Dim t As New DateTime(theDataRowView.Item("Year"), theDataRowView.Item("Month"), theDataRowView.Item("Day"))
                mc1.SelectionStart = t
                Dim daysDuration As Int16
                daysDuration = theDataRowView.Item("DaysDuration")
                mc1.SelectionEnd = t.AddDays(daysDuration - 1)
            Catch ex As Exception

            End Try

        End Set
    End Property
    ''' <summary>
    ''' A single click only records the row; editing needs a double click with Advanced checked, or
    ''' the Edit button.
    ''' </summary>
    Private Sub DG1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellClick
        conIndex = e.RowIndex
    End Sub
    ''' <summary>
    ''' EditMode True means a cancelled dialog leaves the row as it was.
    ''' </summary>
    Private Sub DG1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellDoubleClick
        conIndex = e.RowIndex

        Dim EditMode As Boolean

        EditMode = True

        ' A header's double click (row -1) edits nothing.
        If chkAdvance.Checked And conIndex >= 0 Then
            ' HolidaysIndex was just set through conIndex, so this is the clicked row.
            Dim theDataRowView As DataRowView = dvHolidaysNew.Item(HolidaysIndex)
            EditHoliday_Sub(theDataRowView, EditMode)
        End If
    End Sub
    Private Sub DG1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellContentClick
        conIndex = e.RowIndex
    End Sub
#End Region

#Region "Public var"
    Private InterfaceLanguage As Byte
    ''' <summary>
    ''' Only the values 0 and 1 change this form's texts and layout direction; grid headers are set
    ''' separately by RefreshBinding from the stored value, so they follow a new language only at
    ''' the next rebind.
    ''' </summary>
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1 'Hebrew
                    Me.Text = "  רשימת החופשות"
                    tsbAdd.Text = "הוסף"
                    tsbDelete.Text = "מחק"
                    tsbDeleteAll.Text = "מחק הכל"
                    tsbEdit.Text = "ערוך"
                    tsbImports.Text = "טען"
                    tsbSave.Text = "שמור"
                    tsbSaveAs.Text = "שמור כ"
                    tsbToday.Text = "היום"
                    tsbNew.Text = "חדש"
                    btnOK.Text = "אשר"
                    chkAdvance.Text = "מתקדם"
                    lblSelect.Text = "בחר"
                    lblUpdatedAt.Text = "מעודכן לתאריך"

                    lblCurrent.Text = "תאריך נוכחי"


                    lblMessage.Text = "כדי לשנות את ימי החופשות לחץ על כפתור ״מתקדם״ ואח״כ על כפתור  ״ערוך״"
                    btnDownloadUpdateHolidays.Text = "עדכן את החופשות"
                    tsbDeleteFile.Text = "מחק קובץ"

                    tsbAdd.ToolTipText = "הוסף חופשה"
                    tsbDelete.ToolTipText = "מחק חופשה"
                    tsbDeleteAll.ToolTipText = "מחק את כל החופשות"
                    tsbEdit.ToolTipText = "ערוך את תאריך החופשה"
                    tsbImports.ToolTipText = "טען קובץ חופשות"
                    tsbSave.ToolTipText = "שמור קובץ נוכחי"
                    tsbSaveAs.ToolTipText = "שמור קובץ נוכחי בשם אחר"
                    tsbToday.ToolTipText = "עבור לתאריך של היום"

                    ToolTip1.SetToolTip(btnOK, "שמור וסגור")
                    ToolTip1.SetToolTip(chkAdvance, "הצג כלי עריכה")
                    ToolTip1.SetToolTip(btnToday, "הצג תאריך נוכחי")

                Case 0 'English
                    Me.Text = "  Holidays List"
                    tsbAdd.Text = "Add"
                    tsbDelete.Text = "Delete"
                    tsbDeleteAll.Text = "Delete All"
                    tsbEdit.Text = "Edit"
                    tsbImports.Text = "Imports"
                    tsbSave.Text = "Save"
                    tsbSaveAs.Text = "Save As"
                    tsbToday.Text = "Today"
                    tsbNew.Text = "New"
                    tsbDeleteFile.Text = "Erase File"
                    btnOK.Text = "OK"
                    chkAdvance.Text = "Advanced"
                    lblSelect.Text = "Select"
                    lblCurrent.Text = "Current"
                    lblUpdatedAt.Text = "Updated at"
                    lblMessage.Text = "To change the holiday days Click on the ""Advanced"" button and then ""Edit"""
                    btnDownloadUpdateHolidays.Text = "Update Holidays"

                    tsbAdd.ToolTipText = "Add holiday"
                    tsbDelete.ToolTipText = "Delete holiday"
                    tsbDeleteAll.ToolTipText = "Delete all holidays"
                    tsbEdit.ToolTipText = "Edit holiday properties"
                    tsbImports.ToolTipText = "Imports holidays file"
                    tsbSave.ToolTipText = "Save holidays file"
                    tsbSaveAs.ToolTipText = "Save holidays file as"
                    tsbToday.ToolTipText = "Set current date"

                    ToolTip1.SetToolTip(btnOK, "Save && Close")
                    ToolTip1.SetToolTip(chkAdvance, "Show Edit Tools")
                    ToolTip1.SetToolTip(btnToday, "Show Current Date")


            End Select
            '***************************************
            Select Case InterfaceLanguage
                ' Language 1 also mirrors the form's layout from right to left.
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
            '***************************************
            frmEditHolidayRecord.conInterfaceLanguage = InterfaceLanguage
        End Set
    End Property

#End Region
#Region "Form Events"
    ''' <summary>
    ''' Passes the unsaved-changes flag to Holidays_AlramAboutChange on every close, whether the
    ''' form is closed through btnOK or through the window's close box.
    ''' </summary>
    Private Sub frmHolidays_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Holidays_AlramAboutChange(conFileChanged)
    End Sub
    Private Sub frmHolidays_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' RefreshBinding runs first so that dvHolidaysNew exists before conFileName and conIndex
        ' use it; conIndex = 0 highlights the first holiday, or does nothing on an empty table.
        RefreshBinding()
        conFileName = pSettings.HolidaysFilename
        dg1.Font = New Font("Arial", 12)
        mc1.Font = New Font("Arial", 12)
        conIndex = 0
        ' Runs last: it clears the combo list and then restores the combo text from the stored
        ' file name.
        RefreshTableList()
    End Sub
    ''' <summary>
    ''' Fills cmbTables with the names, without extension, of the files getTableList returns for the
    ''' Holidays folder.
    ''' </summary>
    Private Sub RefreshTableList()
        Dim i As Int16
        Dim fi() As FileInfo
        fi = getTableList(MainPath & "Holidays\")

        cmbTables.Items.Clear()

        For i = 0 To fi.Length - 1
            ' Files whose names contain either of these two fixed strings are left out of the
            ' list.
            If Not fi(i).Name.Contains("תשעג") And Not fi(i).Name.Contains("5773") Then


                ' Zero-length files are left out too, so an empty .hol never appears as a choice.
                If fi(i).Length > 0 Then
                    cmbTables.Items.Add(fi(i).Name.Replace(fi(i).Extension, ""))
                End If
            End If
        Next i

        ' Uses the same stripping as conFileName, so the text matches the list entry for the
        ' current file.
        cmbTables.Text = pSettings.HolidaysFilename.Replace(".Hol", "").Replace(".hol", "")
    End Sub
    ''' <summary>
    ''' Adds a placeholder holiday and opens the editor on it in add mode.
    ''' </summary>
    Private Sub tsbAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAdd.Click
        Dim NewRec As DataRow
        NewRec = NewDataRowHolidaysNew(dtHolidaysNew)
        ' The name is numbered by the row count before adding, so a table with 4 rows gets
        ' "New_4".
        NewRec("Name") = "New_" & dtHolidaysNew.Rows.Count.ToString
        dtHolidaysNew.Rows.Add(NewRec)
        ' The new row is accepted at once, so that a cancel can later remove it with Delete and
        ' AcceptChanges like any stored row.
        dtHolidaysNew.AcceptChanges()
        RefreshBinding()
        ' The new row is selected by itself, not by its Days as SignRow does, since another range
        ' may start on the same day. The next lines edit the row that HolidaysIndex points to.
        dg1.CurrentCell = dg1.Item("Name", dvHolidaysNew.Cast(Of DataRowView).ToList.FindIndex(Function(r) r.Row Is NewRec))
        conIndex = dg1.CurrentCell.RowIndex

        Dim EditMode As Boolean

        ' EditMode False tells EditHoliday_Sub to delete the row if the dialog is cancelled.
        EditMode = False

        Dim theDataRowView As DataRowView = dvHolidaysNew.Item(HolidaysIndex)
        EditHoliday_Sub(theDataRowView, EditMode)

    End Sub
    ''' <summary>
    ''' Opens the editor on the selected row in edit mode.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click


        Dim EditMode As Boolean

        EditMode = True

        ' Beeps when the stored index is -1 (a header click) or past the last row, e.g. after
        ' rows were deleted.
        If conIndex >= 0 And conIndex <= dvHolidaysNew.Count - 1 Then
            Dim theDataRowView As DataRowView = dvHolidaysNew.Item(HolidaysIndex)
            EditHoliday_Sub(theDataRowView, EditMode)
        Else
            Beep()
        End If

    End Sub
    ''' <summary>
    ''' Runs the modal editor on one row, then applies or discards its result.
    ''' </summary>
    Private Sub EditHoliday_Sub(ByRef Dv As DataRowView, ByVal EditMode As Boolean)
        BindDataRowToForm(Dv)
        With frmEditHolidayRecord
            .conInterfaceLanguage = InterfaceLanguage
            ' Reset before showing, so the dialog counts as cancelled unless IsOkExit is set to
            ' True while it is open.
            .IsOkExit = False
            .ShowDialog()
            ' A cancel in edit mode matches neither branch, so the row keeps its values and the
            ' changed flag is not set.
            If Not .IsOkExit And Not EditMode Then
                '-Remove Recort, because User cancel in Add mode
                dvHolidaysNew.Item(HolidaysIndex).Delete()
                dtHolidaysNew.AcceptChanges()
                '----------------------------------------------
            ElseIf .IsOkExit Then
                '-Update Recort, because User agree
                BindDataRow_From_Form(Dv)
                dtHolidaysNew.AcceptChanges()
                dg1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                conFileChanged = True
                ' The new Days value can move the row within the view sorted by Days, so the row
                ' is looked up again by that value and reselected.
                SignRow(Dv("Days"))
                '----------------------------------------------
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the editor from a row: the start date comes from Day, Month and Year, and the end date
    ''' is DaysDuration - 1 days later, so a one-day holiday has equal start and end.
    ''' </summary>
    Private Sub BindDataRowToForm(ByVal Dv As DataRowView)
        With frmEditHolidayRecord
            Dim t As New DateTime(Dv("Year"), Dv("Month"), Dv("Day"))
            .dtpStart.Value = t
            Dim daysDuration As Int16
            daysDuration = Dv("DaysDuration")
            .dtpEnd.Value = t.AddDays(daysDuration - 1)

            .txtName.Text = Dv("Name")
            .ShowDateRange()
        End With
    End Sub
    ''' <summary>
    ''' Copies the editor back into the row and rebuilds the derived fields Days, StartStr and
    ''' EndStr.
    ''' </summary>
    Private Sub BindDataRow_From_Form(ByRef Dv As DataRowView)
        With frmEditHolidayRecord
            Dv("Name") = .txtName.Text
            Dv("Day") = .dtpStart.Value.Day
            Dv("Month") = .dtpStart.Value.Month
            Dv("Year") = .dtpStart.Value.Year
            ' The + 1 counts both ends, the reverse of the - 1 used by conIndex and
            ' BindDataRowToForm, so reading the row back gives the same end date.
            Dv("DaysDuration") = TicksToDays(.dtpEnd.Value.Ticks - .dtpStart.Value.Ticks) + 1
            ' Days is the value the view sorts on and the value SignRow searches for.
            Dv("Days") = TicksToDays(.dtpStart.Value.Ticks)
            Dim t As New DateTime(Dv("Year"), Dv("Month"), Dv("Day"))
            ' Both display strings are rebuilt from the stored fields in the current culture's
            ' short date format.
            Dv("StartStr") = FormatDateTime(t, DateFormat.ShortDate)
            Dv("EndStr") = FormatDateTime(t.AddDays(Dv("DaysDuration") - 1), DateFormat.ShortDate)
        End With
    End Sub
    ''' <summary>
    ''' Selects the row whose Days equals the given value; DataView.Find searches the view's sort
    ''' key, which RefreshBinding sets to Days.
    ''' </summary>
    Public Sub SignRow(ByVal Days As Integer)
        Dim index As Int16 = -1
        index = dvHolidaysNew.Find(Days)
        ' With no match the grid has no current cell and conIndex stores -1, which tsbEdit_Click
        ' and tsbDelete_Click treat as no selection; when several rows share a Days value, Find
        ' returns only one of them.
        If index = -1 Then
            dg1.CurrentCell = Nothing
        Else
            dg1.CurrentCell = dg1.Item("Name", index)
        End If
        conIndex = index
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the table's default view; it must run whenever dtHolidaysNew is
    ''' replaced, because the view is taken from the current table.
    ''' </summary>
    Private Sub RefreshBinding()
        dvHolidaysNew = dtHolidaysNew.DefaultView
        ' Under Mono, autosizing columns keep their headers' width (or throw while binding), so
        ' they are sized once bound.
        dg1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        ' Sorting by Days orders the holidays by start date and provides the key that SignRow's
        ' Find depends on.
        dvHolidaysNew.Sort = "Days"
        dg1.DataSource = dvHolidaysNew

        ' Only the name and the two date strings stay visible; the raw fields remain in the view
        ' for the code above.
        dg1.Columns("Days").Visible = False
        dg1.Columns("Day").Visible = False
        dg1.Columns("Month").Visible = False
        dg1.Columns("Year").Visible = False
        dg1.Columns("DaysDuration").Visible = False

        ' Headers are set for hidden columns as well; with a language other than 0 or 1, the
        ' column names remain as headers.
        Select Case InterfaceLanguage

            Case 0 'English
                dg1.Columns("DaysDuration").HeaderText = "Duration"
                dg1.Columns("Year").HeaderText = "Year"
                dg1.Columns("Month").HeaderText = "Month"
                dg1.Columns("Day").HeaderText = "Day"
                dg1.Columns("Name").HeaderText = "Holiday Name"
                dg1.Columns("StartStr").HeaderText = "Start"
                dg1.Columns("EndStr").HeaderText = "End"

            Case 1 'Hebrew
                dg1.Columns("DaysDuration").HeaderText = "משך"
                dg1.Columns("Year").HeaderText = "שנה"
                dg1.Columns("Month").HeaderText = "חודש"
                dg1.Columns("Day").HeaderText = "יום"
                dg1.Columns("Name").HeaderText = "שם החופשה"
                dg1.Columns("StartStr").HeaderText = "התחלה"
                dg1.Columns("EndStr").HeaderText = "סיום"

        End Select


        Dim i As Int16
        ' Header clicks can't re-sort the view, so its order stays by Days and row positions keep
        ' matching HolidaysIndex.
        For i = 0 To dg1.Columns.Count - 1
            dg1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i
        ' Columns are sized after binding and hiding, as the earlier comment requires.
        dg1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

    End Sub
    ''' <summary>
    ''' Deletes the selected holiday after confirmation.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        ' Nothing happens when there is no selection or the view is empty.
        If HolidaysIndex >= 0 And dvHolidaysNew.Count > 0 Then
            Dim LastIndex As Int16
            LastIndex = HolidaysIndex
            Dim Val As Integer

            Dim HolidayName As String

            ' The fallback text is used only as the message box caption.
            Try
                HolidayName = dvHolidaysNew.Item(HolidaysIndex).Item("Name")
            Catch ex As Exception
                HolidayName = "Nothing"
            End Try

            If InterfaceLanguage <> 1 Then
                Val = MsgBox("The select Holiday will delete!", MsgBoxStyle.YesNo, HolidayName)
            Else
                Val = MsgBox("החופשה הנבחרת תמחק!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.YesNo, HolidayName)
            End If
            ' Any answer but Yes cancels.
            If Not Val = MsgBoxResult.Yes Then Exit Sub

            ' The deletion is accepted and Save_Holidays_File is called at once, whereas Delete
            ' All only marks the table as changed.
            dvHolidaysNew.Item(HolidaysIndex).Delete()
            dtHolidaysNew.AcceptChanges()
            Save_Holidays_File()
            RefreshBinding()

            ' Selects the row above the deleted one, or the first row.
            If LastIndex > 0 Then
                ' Example: deleting row 3 selects row 2, and deleting row 0 selects the new first
                ' row.
                conIndex = LastIndex - 1
            Else
                conIndex = 0
            End If

        End If
    End Sub
    ''' <summary>
    ''' Removes every holiday after confirmation.
    ''' </summary>
    Private Sub tsbDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteAll.Click
        Dim Val As Integer

        If InterfaceLanguage <> 1 Then
            Val = MsgBox("All Holidays will delete!", MsgBoxStyle.YesNo, "")
        Else
            Val = MsgBox("כל החופשות ימחקו!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.YesNo, "")
        End If
        If Not Val = MsgBoxResult.Yes Then Exit Sub

        ' Walks backwards because a deleted row drops out of the view and the rows after it move
        ' up one place; walking forwards would skip rows.
        For i As Int16 = dvHolidaysNew.Count - 1 To 0 Step -1
            dvHolidaysNew.Item(i).Delete()
        Next i

        dtHolidaysNew.AcceptChanges()
        ' The emptied table is only marked as changed; no save is made here.
        conFileChanged = True
        RefreshBinding()

    End Sub
    ''' <summary>
    ''' Loads a chosen .hol file as the current table, copying it into the Holidays folder when it
    ''' lies elsewhere.
    ''' </summary>
    Private Sub tsbImports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbImports.Click

        Dim openfile As New OpenFileDialog

        ' Called before the dialog opens, so it runs even if the user then cancels.
        Holidays_AlramAboutChange(conFileChanged)

        With openfile
            .FileName = ""
            .Filter = "Holidyas Files (*.hol)|*.hol"
            .InitialDirectory = MainPath & "Holidays"
            If .ShowDialog = DialogResult.OK Then

                Try

                    Dim f As New FileInfo(.FileName)

                    ' Folder paths are compared as strings, with the Holidays path made absolute
                    ' first.
                    If Not f.DirectoryName = IO.Path.GetFullPath(MainPath & "Holidays") Then
                        FileCopy(.FileName, MainPath & "Holidays\" & f.Name)
                    End If

                    ' The table is read from the chosen path, not from the copy.
                    OpenHolidaysNewTable(.FileName)
                    RefreshBinding()
                    ' These steps run only after a successful load, and conFileName is set last,
                    ' so a failure leaves the name unchanged.
                    conFileChanged = False
                    conIndex = 0

                    conFileName = f.Name

                Catch ex As Exception
                    ' Any exception from copying or loading is shown as its message.
                    MsgBox(ex.Message)
                End Try

            Else
                Exit Sub
            End If
        End With

    End Sub
    ''' <summary>
    ''' Writes the current table under a new name, but only inside the Holidays folder.
    ''' </summary>
    Private Sub tsbSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveAs.Click
        Dim savefile As New SaveFileDialog
        With savefile
            .FileName = ""
            .Filter = "Holidays Files (*.hol)|*.hol"
            .InitialDirectory = MainPath & "Holidays"
            If .ShowDialog = DialogResult.OK Then
                Dim f As New FileInfo(.FileName)
                ' The full directory path is compared, with the initial one in its full form too.
                If f.Directory.FullName <> IO.Path.GetFullPath(.InitialDirectory) Then
                    MsgBox("Save only in Holidays directory")
                    Exit Sub
                End If

                ' The list is refreshed after saving, so the new file is already in it when
                ' conFileName sets the combo text to its name.
                SaveSimpleDataTable(.FileName, dtHolidaysNew)
                RefreshTableList()
                conFileChanged = False

                conFileName = f.Name

            Else
                Exit Sub
            End If
        End With
    End Sub
    Private Sub mc1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc1.DateChanged
    End Sub
    ''' <summary>
    ''' When the user picks dates on the focused calendar, assigning conIndex to itself reruns its
    ''' setter and puts the highlight back on the selected holiday; picks made while the calendar
    ''' lacks focus are left alone.
    ''' </summary>
    Private Sub mc1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc1.DateSelected
        If Not mc1.Focused Then
        Else
            conIndex = conIndex
        End If
    End Sub
    Private Sub tsbToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbToday.Click
        mc1.SetDate(Now)
    End Sub
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        Save_Holidays_File()
    End Sub

    ''' <summary>
    ''' The Advanced checkbox shows or hides the editing toolbar ts1.
    ''' </summary>
    Private Sub chkAdvance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdvance.CheckedChanged
        ts1.Visible = chkAdvance.Checked
    End Sub

    Private Sub btnToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToday.Click
        mc1.SetDate(Now)
    End Sub
    ''' <summary>
    ''' Loads the file named by the selected entry; the download button reuses it to reload after
    ''' updating.
    ''' </summary>
    Private Sub cmbTables_SelectedIndexChanged_Sub()
        ' With no selected entry, such as after the list has been cleared, nothing is loaded.
        If cmbTables.SelectedIndex < 0 Then Exit Sub
        ' The extension is added back in lower case before the name is stored.
        conFileName = cmbTables.Text & ".hol"

        Dim Path As String

        Path = MainPath & "Holidays\" & conFileName

        Dim fi As New FileInfo(Path)
        OpenHolidaysNewTable(Path)
        ' The update date shown is the file's last write time, read through FileInfo.
        txtUpdatedAt.Text = FormatDateTime(fi.LastWriteTime, DateFormat.ShortDate)

        RefreshBinding()
        ' A freshly loaded table counts as unchanged, and its first row is highlighted.
        conFileChanged = False
        conIndex = 0
    End Sub
    Private Sub cmbTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTables.SelectedIndexChanged
        cmbTables_SelectedIndexChanged_Sub()
    End Sub
    ''' <summary>
    ''' Creates an empty table under a typed name and stores it as a new file.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click

        Dim strName As String 'Name of new Holidays File

        If InterfaceLanguage = 1 Then
            strName = InputBox("הקלד שם חדש")
        Else
            strName = InputBox("Type a new name")
        End If

        ' An empty or blank answer, including a cancelled InputBox, stops here.
        If strName.Trim = "" Then Exit Sub

        strName = strName & ".hol"
        ' Asked before the name changes, so unsaved changes go to the file they belong to.
        Holidays_AlramAboutChange(conFileChanged)

        conFileName = strName

        ' The table is replaced before saving, so Save_Holidays_File sees the empty table under
        ' the new name; RefreshBinding then rebinds the grid to it.
        dtHolidaysNew = CreateNewHolidaysNewTable("Holidays")

        Save_Holidays_File()
        RefreshBinding()
        RefreshTableList()
    End Sub
    ''' <summary>
    ''' Calls Save_Holidays_File and then closes, which also runs frmHolidays_FormClosed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Save_Holidays_File()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the current holiday file after confirmation and selects a neighbouring entry.
    ''' </summary>
    Private Sub tsbDeleteFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteFile.Click

        If cmbTables.SelectedIndex >= 0 And cmbTables.Items.Count > 0 Then

            Dim Val As Integer
            Dim Filename As String
            Try
                Filename = cmbTables.Text
            Catch ex As Exception
                Filename = "Nothing"
            End Try

            If InterfaceLanguage <> 1 Then
                Val = MsgBox("The select file will delete!", MsgBoxStyle.YesNo, Filename)
            Else
                Val = MsgBox("הקובץ הנבחר ימחק!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.YesNo, Filename)
            End If
            If Not Val = MsgBoxResult.Yes Then Exit Sub

            ' The path uses conFileName, the stored name with its extension.
            Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(MainPath & "Holidays\" & conFileName)

            ' The old position is read before the list is rebuilt.
            Dim i As Int16 = cmbTables.SelectedIndex

            RefreshTableList()
            ' Setting SelectedIndex fires SelectedIndexChanged, which loads that file; index 0 on
            ' an empty list throws, and the exception is ignored.
            If i > 0 Then
                cmbTables.SelectedIndex = i - 1
            Else
                Try
                    cmbTables.SelectedIndex = 0
                Catch ex As Exception

                End Try

            End If

        End If
    End Sub

    ''' <summary>
    ''' Downloads six remote holiday tables into local .hol files, then reloads the selected one.
    ''' </summary>
    Private Sub btnDownloadUpdateHolidays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadUpdateHolidays.Click
        Dim OK As Boolean

        ' VB's And doesn't short-circuit, so all six downloads run even after a failure; OK is
        ' True only if every call returned True.
        OK = UpdateHolidayFile("druzi", "המגזר הדרוזי") _
               And UpdateHolidayFile("charedi banot", "המגזר החרדי בנות") _
               And UpdateHolidayFile("charedi banim", "המגזר החרדי בנים") _
               And UpdateHolidayFile("yehudi", "המגזר היהודי") _
               And UpdateHolidayFile("aravi", "המגזר הערבי") _
               And UpdateHolidayFile("dati leumi", "ישיבות תיכוניות ואולפנות")

        If OK Then
            ' Messages follow pSettings.InterfaceLanguage, not this form's InterfaceLanguage
            ' field.
            Select Case pSettings.InterfaceLanguage
                Case 1
                    showMsg("החופשות עודכנו בהצלחה", pSettings.InterfaceLanguage, "עדכון חופשות")
                Case 0
                    showMsg("Holidays were successfully updated", pSettings.InterfaceLanguage, "Holidays update")
            End Select
            ' Reloads the current entry so the grid shows any updated content; with no selection
            ' nothing is reloaded.
            cmbTables_SelectedIndexChanged_Sub()
        Else
            Select Case pSettings.InterfaceLanguage
                Case 1
                    showMsg("עדכון החופשות נכשל", pSettings.InterfaceLanguage, "עדכון חופשות")
                Case 0
                    showMsg("Holidays updated failed", pSettings.InterfaceLanguage, "Holidays update")
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Fetches one remote .txt table into Holidays\LocalFilename.hol and returns DownloadFile_To's
    ''' result.
    ''' </summary>
    Private Function UpdateHolidayFile(ByVal WebFilename As String, ByVal LocalFilename As String) As Boolean
        Dim HolidaysWebStoragePath As String = ""

        ' An empty local name falls back to the remote name.
        If LocalFilename = "" Then
            LocalFilename = WebFilename
        End If

        HolidaysWebStoragePath = "http://www.holiday-updates.example/storage/holidays/"
        Return DownloadFile_To(HolidaysWebStoragePath & WebFilename & ".txt", MainPath & "Holidays\" & LocalFilename & ".hol", False, 10000)
    End Function

#End Region

End Class
