''' <summary>
''' Keeps the relay-to-package table: one row per group and relay, keyed by Grp and a two-digit Rel
''' string, with a Name column and eight Boolean columns "0" to "7", one per package.
''' OpenPackagesTable loads the table from the GeneralData folder, or builds 3 groups of 32 relays
''' and saves them. It then sorts dvPackages by Grp and Rel so that lookups with Find work.
''' PackagesFileChanged is cleared whenever the table is loaded or saved.
''' </summary>
Module modPackages
    Public dtPackages As New DataTable
    Public dvPackages As DataView
    Public Const PackagesFileName As String = "Packages.txt"
    Dim Fn As String = MainPath & "GeneralData\" & "Packages.txt"

    Public Const RL_Grp As String = "Grp"
    Public Const RL_Rel As String = "Rel"
    Public Const RL_Name As String = "Name"
    Public Const RL_Package0 As String = "0"
    Public Const RL_Package1 As String = "1"
    Public Const RL_Package2 As String = "2"
    Public Const RL_Package3 As String = "3"
    Public Const RL_Package4 As String = "4"
    Public Const RL_Package5 As String = "5"
    Public Const RL_Package6 As String = "6"
    Public Const RL_Package7 As String = "7"
    Public PackagesFileChanged As Boolean

    ''' <summary>
    ''' The row is created but not added to the table. Rel is zero-padded, so relay 5 becomes "05";
    ''' Name is left unset.
    ''' </summary>
    Public Function NewDataRowRelay(ByVal DT As DataTable, ByVal Grp As Int16, ByVal rel As Int16) As DataRow
        Dim DR As DataRow = DT.NewRow
        With DR
            .Item(RL_Grp) = Grp.ToString
            .Item(RL_Rel) = Format(rel, "00")
            For n As Int16 = 0 To 7
                .Item(n.ToString) = False
            Next
        End With
        Return DR
    End Function
    Public Sub OpenPackagesTable()
        Try
            If FileExist(Fn) Then
                OpenSimpleDataTable_Old(Fn, dtPackages)
            Else
                dtPackages = CreateNewPackagesTable()
                Save_Packages_File()
            End If
        Catch ex As Exception
            ' On failure, dvPackages and PackagesFileChanged are left as they were.
            MsgBox(ex.Message)
            Exit Sub
        End Try
        dvPackages = dtPackages.DefaultView
        dvPackages.Sort = "Grp, Rel ASC"
        PackagesFileChanged = False
    End Sub
    ''' <summary>
    ''' Joins the eight package names with SepStr and no trailing separator: "A!@!B!@!...!@!H".
    ''' </summary>
    Friend Function GetAllPackagesStr() As String
        Dim str As String = ""
        For n As Int16 = 0 To 7
            str &= ucPackage1(n).prName
            If n < 7 Then str &= SepStr
        Next
        Return str
    End Function
    Public Sub Save_Packages_File()
        SaveSimpleDataTable_Old(Fn, dtPackages)
        PackagesFileChanged = False
    End Sub
    Friend Function CreateNewPackagesTable() As DataTable
        Dim DT As New DataTable
        With DT
            .Columns.Add(RL_Grp, GetType(String))
            .Columns.Add(RL_Rel, GetType(String))
            .Columns.Add(RL_Name, GetType(String))
            For i As Int16 = 0 To 7
                .Columns.Add(i.ToString, GetType(Boolean))
            Next
        End With
        For Grp As Int16 = 0 To 2
            For i As Int16 = 0 To 31
                Dim DR As DataRow = NewDataRowRelay(DT, Grp.ToString, i)
                DT.Rows.Add(DR)
            Next
        Next
        ' AcceptChanges marks all 96 rows as unchanged.
        DT.AcceptChanges()
        Return DT
    End Function
End Module
