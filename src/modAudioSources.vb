''' <summary>
''' Keeps the audio sources table in memory along with a view sorted by ID. If the file exists, it
''' is loaded and Name, Volume ("100") and String relay columns "00" onward, one per virtual relay
''' with default "True", are ensured. Otherwise a table is built with Name, 32 Boolean relay
''' columns, Volume and ID, filled with seven default sources, and saved. NewDataRowAudioSource
''' calls dtAudioSources.NewRow, so the table must be assigned before any row is created. Both
''' branches end by resetting dvAudioSources to the table's default view sorted by AS_ID.
''' </summary>
Module modAudioSources

    Public dtAudioSources As DataTable
    Public dvAudioSources As DataView

    Public Const AS_Name As String = "Name"
    Public Const AS_Volume As String = "Volume"
    Public Const AS_ID As String = "ID"

    Public Const AudioSourcesFileName As String = "GeneralData\AudioSources.dat"

    Public Sub SaveAudioSourcesFile(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable_Old(FileName, DT)
    End Sub

    Public Sub OpenAudioSourcesTableFile(ByVal FileName As String)
        If FileExist(FileName) Then
            OpenSimpleDataTable_Old(FileName, dtAudioSources)
            ' add name and volume columns and a column for each relay
            AddColumnToTable(dtAudioSources, AS_Name, GetType(String), 0)
            AddColumnToTable(dtAudioSources, AS_Volume, GetType(String), "100")
            For i As Short = 0 To pSettings.VirtualRelaysCount * 1 - 1
                AddColumnToTable(dtAudioSources, Format(i, "00"), GetType(String), "True")
            Next
        Else
            dtAudioSources = CreateNewTable("AudioSources")
            Dim a(6) As DataRow
            a(0) = NewDataRowAudioSource("Bell", "00")
            a(1) = NewDataRowAudioSource("Microphone", "01")
            a(2) = NewDataRowAudioSource("Emergency_Sound", "02")
            a(3) = NewDataRowAudioSource("User_Alarm", "03")
            a(4) = NewDataRowAudioSource("Play_Dir", "04")
            a(5) = NewDataRowAudioSource("Siren", "05")
            a(6) = NewDataRowAudioSource("Stand By", "06")

            For i As Short = 0 To 6
                dtAudioSources.Rows.Add(a(i))
            Next
            SaveSimpleDataTable_Old(FileName, dtAudioSources)
        End If
        dvAudioSources = dtAudioSources.DefaultView
        dvAudioSources.Sort = AS_ID
    End Sub

    ''' <summary>
    ''' Create New Table
    ''' </summary>
    ''' <param name="TableName">Table Name</param>
    ''' <returns>Empty audio sources table</returns>
    ''' <remarks></remarks>
    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        Dim pDtAudioSources As New DataTable
        With pDtAudioSources
            .Columns.Add(AS_Name, GetType(String))
            For i As Short = 0 To 31
                .Columns.Add(Format(i, "00"), GetType(Boolean))
            Next
            .Columns.Add(AS_Volume, GetType(String))
            .Columns.Add(AS_ID, GetType(String))
            .TableName = TableName
        End With
        Return pDtAudioSources
    End Function

    Public Function NewDataRowAudioSource(ByVal Name As String, ByVal ID As String) As DataRow
        Dim pNewDataRowAudioSource As DataRow
        pNewDataRowAudioSource = dtAudioSources.NewRow
        With pNewDataRowAudioSource
            .Item(AS_Name) = Name
            For i As Short = 0 To 31
                .Item(Format(i, "00")) = True
            Next
            .Item(AS_Volume) = "100"
            .Item(AS_ID) = ID

        End With
        Return pNewDataRowAudioSource
    End Function
End Module
