''' <summary>
''' Keeps a protocol log of 200 rows in DtProtocol, used as a ring; each row holds date, time, file,
''' error and name as strings. OpenProtocolFile must run first. It loads the file, or creates 200
''' empty rows, saves them and sets pSettings.ProtocolIndex to -1 so that the first write lands on
''' row 0. WriteProtocolRow then overwrites the next row in turn and saves the table every tenth
''' row.
''' </summary>
Module modProtocol
    Public DtProtocol As DataTable
    Public Const ProtocolFileName As String = "Protocol.txt"
    Public Const pr_Date As String = "Date"
    Public Const pr_TimeStr As String = "TimeStr"
    Public Const pr_File As String = "File"
    Public Const pr_Error As String = "Error"
    Public Const pr_Name As String = "Name"
    Public Sub SaveProtocolFile(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable_Old(FileName, DT)

    End Sub
    Public Sub OpenProtocolFile(ByVal FileName As String)

        If FileExist(FileName) Then
            OpenSimpleDataTable_Old(FileName, DtProtocol)

            ' Each of the five columns goes through AddColumnToTable with an empty-string default.
            AddColumnToTable(DtProtocol, pr_Date, GetType(String), "")
            AddColumnToTable(DtProtocol, pr_Error, GetType(String), "")
            AddColumnToTable(DtProtocol, pr_File, GetType(String), "")
            AddColumnToTable(DtProtocol, pr_TimeStr, GetType(String), "")
            AddColumnToTable(DtProtocol, pr_Name, GetType(String), "")
        Else
            DtProtocol = CreateNewTable("Protocol")
            Dim Len As Int32 = 200
            For i As Int32 = 0 To Len - 1
                DtProtocol.Rows.Add(NewDataRowProtocol)
            Next
            SaveSimpleDataTable_Old(FileName, DtProtocol)
            pSettings.ProtocolIndex = -1

        End If
    End Sub
    Friend Sub WriteProtocolRow(ByVal seldate As CSS.Civil_Date, ByVal FileName As String, ByVal ErrorStr As String, ByVal Name As String)
        Try
            ' The index advances before the write and wraps from 199 to 0, so the oldest row is
            ' overwritten. If the write below fails, the index has still moved on and the error is
            ' swallowed.
            pSettings.ProtocolIndex += 1
            If modMain.pSettings.ProtocolIndex > 199 Then
                pSettings.ProtocolIndex = 0
            End If
            Dim dateStr As String = Format(seldate.Day, "00") & "-" & LangLoaziMonthName(seldate.Month, 0) & "-" & seldate.Year.ToString
            Dim TimeStr As String
            Dim dStart As Date = New Date(2000, 1, 1)
            ' Only the time of day is kept after adding Hours to a fixed midnight: an Hours value
            ' of 13.5 gives "13:30:00".
            TimeStr = Format(dStart.AddHours(seldate.Hours), "HH:mm:ss")
            With DtProtocol.Rows(pSettings.ProtocolIndex)
                .Item(pr_Date) = dateStr
                .Item(pr_TimeStr) = TimeStr
                .Item(pr_File) = FileName
                .Item(pr_Error) = ErrorStr
                .Item(pr_Name) = Name
            End With
            ' Saves at indexes 0, 10, ..., 190, so up to nine newer rows can exist only in memory.
            ' The path is fixed under GeneralData and does not use the name given to
            ' OpenProtocolFile.
            If pSettings.ProtocolIndex Mod 10 = 0 Then
                SaveProtocolFile(MainPath & "GeneralData\" & "Protocol.txt", DtProtocol)
            End If

        Catch ex As Exception
            ex = ex
        End Try
    End Sub
    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        Dim DT As New DataTable
        With DT
            .Columns.Add(pr_Date, GetType(String))
            .Columns.Add(pr_TimeStr, GetType(String))
            .Columns.Add(pr_File, GetType(String))
            .Columns.Add(pr_Error, GetType(String))
            .Columns.Add(pr_Name, GetType(String))
            .TableName = TableName
        End With
        Return DT
    End Function
    ''' <summary>
    ''' Needs DtProtocol already assigned. The row is returned empty and is not added to the table.
    ''' </summary>
    Public Function NewDataRowProtocol() As DataRow
        Dim DR As DataRow = DtProtocol.NewRow
        With DR
        End With
        Return DR
    End Function
End Module
