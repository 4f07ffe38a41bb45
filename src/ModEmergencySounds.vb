''' <summary>
''' The emergency messages list, kept in Emergency Sounds\EmergencySounds.txt. Each row names a
''' file in the Emergency Sounds folder and how many extra times it is repeated.
''' </summary>
Module ModEmergencySounds
    Public dtEmergencySounds As DataTable
    Public dvEmergencySounds As DataView

    Public Function OpenEmergencySoundsTable(ByVal FileName As String) As DataTable
        Return ImportSimpleDataTable(FileName)
    End Function

    ''' <summary>
    ''' FileName must stay column 1: ucEmergency reads the grid cell by that position.
    ''' </summary>
    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        Dim Dt As New DataTable
        With Dt
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("FileName", GetType(String))
            .Columns.Add("AlarmName", GetType(String))
            .Columns.Add("Loop_Count", GetType(Integer))
            .TableName = TableName
        End With
        Return Dt
    End Function

    ''' <summary>
    ''' A detached row with no file; the caller names it and adds it. Loop_Count 0 plays the file
    ''' once.
    ''' </summary>
    Public Function NewDataRowEvent(ByVal Dt As DataTable, ByVal ID As Integer) As DataRow
        Dim Dr As DataRow = Dt.NewRow
        Dr("ID") = ID
        Dr("FileName") = ""
        Dr("AlarmName") = ""
        Dr("Loop_Count") = 0
        Return Dr
    End Function
End Module
