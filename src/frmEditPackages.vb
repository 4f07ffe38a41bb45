''' <summary>
''' Lets the user edit a grid of packages and rename its package columns. The grid is bound to
''' dvPackages, with the Name column filled from the "!@!"-separated pSettings.Areas_Names. The
''' headers of columns "0" through "7" come from pSettings.PackagesNames. Clicking a header past the
''' first three columns makes it the selected column: it is highlighted, and its header is copied
''' into tstbPackageName, where typing renames both the header and the matching ucPackage1 entry.
''' The all-on and all-off buttons set every cell of the selected column, OK persists the header
''' names and the packages file, and Restore reloads the table and rebinds.
''' </summary>
Public Class frmEditPackages
    Private All As Boolean = True
    ''' <summary>
    ''' Starts at 3, the first column after Name, Grp and Rel, and is only ever set to values above
    ''' 2.
    ''' </summary>
    Private SelColIndex As Int16 = 3
    Private Sub frmEditPackages_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        RefreshBinding()
    End Sub
    Private Sub RefreshBinding()
        Dim StrNames As String() = Split(pSettings.Areas_Names, "!@!")
        dg1.DataSource = dvPackages
        Dim i As Int16
        ' Names are matched to rows by position, so the i-th name goes to the i-th row in the
        ' view's current order.
        For i = 0 To StrNames.Length - 1
            dg1("Name", i).Value = StrNames(i)
        Next
        For i = 0 To dg1.Columns.Count - 1
            ' Programmatic mode stops header clicks from re-sorting rows, which keeps rows in line
            ' with the name list and frees header clicks for selecting a column.
            dg1.Columns(i).SortMode = DataGridViewColumnSortMode.Programmatic
        Next

        dg1.Columns.Item("Name").ReadOnly = True
        dg1.Columns.Item("Grp").ReadOnly = True
        dg1.Columns.Item("Rel").ReadOnly = True

        dg1.Columns.Item("Name").HeaderText = "שם" & vbNewLine & "המימסר"
        dg1.Columns.Item("Grp").HeaderText = "מספר" & vbNewLine & "הקבוצה"
        dg1.Columns.Item("Rel").HeaderText = "מספר" & vbNewLine & "המימסר"

        Dim Names() As String = Split(pSettings.PackagesNames, "!@!")
        Dim n As Int16
        For n = 0 To 7
            ' With "A!@!B" stored, columns "0" and "1" get A and B, while Names(2) onward throws,
            ' so columns "2" to "7" get PP2 to PP7.
            Try
                dg1.Columns.Item(n.ToString).HeaderText = Names(n)
            Catch ex As Exception
                dg1.Columns.Item(n.ToString).HeaderText = "PP" & n.ToString
            End Try
        Next

        SelectColColor(SelColIndex)
    End Sub


    Private Sub tsbOK_Click(sender As System.Object, e As System.EventArgs) Handles tsbOK.Click
        pSettings.PackagesNames = GetAllPackagesStr()
        pSettings.SaveSettings()
        Save_Packages_File()

        Me.Close()
    End Sub


    Private Sub dg1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellContentClick

    End Sub

    Private Sub dg1_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg1.ColumnHeaderMouseClick
        If e.ColumnIndex > 2 Then
            SelColIndex = e.ColumnIndex
            SelectColColor(SelColIndex)
        End If
    End Sub

    Private Sub dg1_ColumnHeaderMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg1.ColumnHeaderMouseDoubleClick
        If e.ColumnIndex > 2 Then
            SelColIndex = e.ColumnIndex
            SelectColColor(SelColIndex)
        End If
    End Sub

    Private Sub SelectColColor(ByVal ColumnIndex As Int16)
        ' Reads the field SelColIndex, not the parameter; every caller passes the field anyway.
        tstbPackageName.Text = dg1.Columns(SelColIndex).HeaderText
        For c As Int16 = 3 To dg1.Columns.Count - 1
            For i As Int16 = 0 To dg1.Rows.Count - 1
                If c = ColumnIndex Then
                    dg1(c, i).Style.BackColor = Color.Yellow
                Else
                    dg1(c, i).Style.BackColor = Color.White
                End If
            Next
        Next
    End Sub

    Private Sub tsbAllOn_Click(sender As System.Object, e As System.EventArgs) Handles tsbAllOn.Click
        signAll(True, SelColIndex)
    End Sub
    Private Sub signAll(ByVal OnOff As Boolean, ByVal ColumnIndex As Int16)
        If ColumnIndex > 2 Then
            For i As Int16 = 0 To dg1.Rows.Count - 1
                dg1(ColumnIndex, i).Value = OnOff
            Next
        End If
    End Sub

    Private Sub tsbAllOf_Click(sender As System.Object, e As System.EventArgs) Handles tsbAllOf.Click
        signAll(False, SelColIndex)
    End Sub

    Private Sub tsbRestore_Click(sender As System.Object, e As System.EventArgs) Handles tsbRestore.Click
        If MsgBox("שחזר", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            OpenPackagesTable()
            RefreshBinding()
        End If
    End Sub

    Private Sub tstbPackageName_TextChanged(sender As System.Object, e As System.EventArgs) Handles tstbPackageName.TextChanged
        ' The focus check means only the user's typing renames anything, not the Text assignment
        ' made by SelectColColor.
        If tstbPackageName.Focused Then
            dg1.Columns(SelColIndex).HeaderText = tstbPackageName.Text
            ' Grid column 3 maps to ucPackage1 index 0.
            ucPackage1(SelColIndex - 3).prName = tstbPackageName.Text
        End If
    End Sub
End Class
