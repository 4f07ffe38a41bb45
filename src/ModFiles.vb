Imports System.IO

''' <summary>
''' File helpers: the on-disk table format, Unicode text files, copying and downloading, and a few
''' small conversions.
''' </summary>
Module ModFiles

#Region "Tables"
    ''' <summary>
    ''' Writes the table as its own XML with the schema, so column names, column types (Boolean,
    ''' TimeSpan, Byte, Integer...) and TableName all come back on import. The folder is created when
    ''' it is missing. The XML needs a table name, so an unnamed table gets the file's name.
    ''' </summary>
    Public Sub SaveSimpleDataTable(ByVal FileName As String, ByVal Dt As DataTable)
        If Dt.TableName = "" Then Dt.TableName = Path.GetFileNameWithoutExtension(FileName)
        CreateFolderOf(FileName)
        Dt.WriteXml(FileName, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Returns a new table read from a file written by SaveSimpleDataTable.
    ''' </summary>
    Public Function ImportSimpleDataTable(ByVal FileName As String) As DataTable
        Dim Dt As New DataTable
        ' Read through a file stream: ReadXml(String) takes the name as a URL, and a "#" in the path
        ' would cut it.
        Using Fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Dt.ReadXml(Fs)
        End Using
        Return Dt
    End Function

    ''' <summary>
    ''' Replaces Dt with the table read from the file; an earlier table's rows and columns are not
    ''' kept.
    ''' </summary>
    Public Sub OpenSimpleDataTable(ByVal FileName As String, ByRef Dt As DataTable)
        Dt = ImportSimpleDataTable(FileName)
    End Sub

    ''' <summary>
    ''' Packages, audio sources and protocol tables. Same format, so Boolean columns stay Boolean
    ''' and text keys such as Grp "0" and Rel "03" stay text.
    ''' </summary>
    Public Sub SaveSimpleDataTable_Old(ByVal FileName As String, ByVal Dt As DataTable)
        SaveSimpleDataTable(FileName, Dt)
    End Sub

    ''' <summary>
    ''' Replaces the table passed in, so calling it again (Restore) reloads instead of adding rows.
    ''' </summary>
    Public Sub OpenSimpleDataTable_Old(ByVal FileName As String, ByRef Dt As DataTable)
        Dt = ImportSimpleDataTable(FileName)
    End Sub

    ''' <summary>
    ''' Fixed texts: the first line holds the column names, each later line one row, fields
    ''' separated by tabs. Every column is text. Empty lines are skipped; missing fields stay
    ''' DBNull.
    ''' </summary>
    Public Function ConvertTextToDataTable(ByVal Text As String) As DataTable
        Dim Dt As New DataTable
        Dim Lines() As String = Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
        Dim Header As Boolean = True
        For Each Line As String In Lines
            If Line.Trim = "" Then Continue For
            Dim Fields() As String = Line.Split(CChar(vbTab))
            If Header Then
                For Each Name As String In Fields
                    Dt.Columns.Add(Name.Trim, GetType(String))
                Next
                Header = False
            Else
                Dim Dr As DataRow = Dt.NewRow
                For i As Integer = 0 To Math.Min(Fields.Length, Dt.Columns.Count) - 1
                    Dr(i) = Fields(i)
                Next
                Dt.Rows.Add(Dr)
            End If
        Next
        Dt.AcceptChanges()
        Return Dt
    End Function

    ''' <summary>
    ''' Adds the column only when the table lacks it, and gives every existing row the default
    ''' converted to the column type (e.g. "False" to a Boolean column, 0 to a String column as "0").
    ''' </summary>
    Public Sub AddColumnToTable(ByVal Dt As DataTable, ByVal ColumnName As String, ByVal ColumnType As Type, ByVal DefaultValue As Object)
        If Dt.Columns.Contains(ColumnName) Then Exit Sub
        Dt.Columns.Add(ColumnName, ColumnType)
        Dim Value As Object = Convert.ChangeType(DefaultValue, ColumnType)
        For Each Dr As DataRow In Dt.Rows
            Dr(ColumnName) = Value
        Next
    End Sub

    ''' <summary>
    ''' All files of the folder; an empty list when the folder does not exist.
    ''' </summary>
    Public Function getTableList(ByVal DirName As String) As FileInfo()
        Dim Di As New DirectoryInfo(DirName)
        If Not Di.Exists Then Return New FileInfo() {}
        Return Di.GetFiles()
    End Function
#End Region

#Region "Files"
    Public Function FileExist(ByVal FileName As String) As Boolean
        Return File.Exists(FileName)
    End Function

    Public Function OpenUnicodeTextFile(ByVal FileName As String) As String
        Return File.ReadAllText(FileName, System.Text.Encoding.Unicode)
    End Function

    Public Sub SaveUnicodeTextFile(ByVal FileName As String, ByVal Text As String)
        CreateFolderOf(FileName)
        File.WriteAllText(FileName, Text, System.Text.Encoding.Unicode)
    End Sub

    ''' <summary>
    ''' Copies the file into DestDir under its own name, replacing a file of that name. A file that
    ''' is already there (source and target the same) is left as it is.
    ''' </summary>
    Public Sub CopyFileToSelectDir(ByVal SourceFile As String, ByVal DestDir As String)
        Dim Target As String = Path.Combine(DestDir, Path.GetFileName(SourceFile))
        If String.Compare(Path.GetFullPath(SourceFile), Path.GetFullPath(Target), True) = 0 Then Exit Sub
        Directory.CreateDirectory(DestDir)
        File.Copy(SourceFile, Target, True)
    End Sub

    Private Sub CreateFolderOf(ByVal FileName As String)
        Dim Folder As String = Path.GetDirectoryName(FileName)
        If Folder <> "" AndAlso Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>
    ''' Downloads Url into DestFile. The file is written only after the whole download arrived, so
    ''' a failure leaves an existing file untouched. Returns False on any failure, with a message
    ''' when ShowMsg is set.
    ''' </summary>
    Public Function DownloadFile_To(ByVal Url As String, ByVal DestFile As String, ByVal ShowMsg As Boolean, ByVal TimeoutMs As Integer) As Boolean
        Try
            Using Wc As New TimedWebClient(TimeoutMs)
                Dim Data() As Byte = Wc.DownloadData(Url)
                CreateFolderOf(DestFile)
                File.WriteAllBytes(DestFile, Data)
            End Using
            Return True
        Catch ex As Exception
            If ShowMsg Then MsgBox(ex.Message, MsgBoxStyle.OkOnly, Url)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' WebClient has no timeout of its own; this sets it on each request.
    ''' </summary>
    Private Class TimedWebClient
        Inherits System.Net.WebClient
        Private ReadOnly TimeoutMs As Integer
        Public Sub New(ByVal Timeout As Integer)
            TimeoutMs = Timeout
        End Sub
        Protected Overrides Function GetWebRequest(ByVal address As Uri) As System.Net.WebRequest
            Dim Request As System.Net.WebRequest = MyBase.GetWebRequest(address)
            Request.Timeout = TimeoutMs
            Return Request
        End Function
    End Class
#End Region

#Region "Conversions"
    ''' <summary>
    ''' 864000000000 ticks are one day; 1.5 days of ticks give 1.5.
    ''' </summary>
    Public Function TicksToDays(ByVal Ticks As Long) As Single
        Return CSng(Ticks / TimeSpan.TicksPerDay)
    End Function

    ''' <summary>
    ''' A typed start time: a number is hours ("7.5" gives 07:30), otherwise a time of day in the
    ''' current culture ("07:30", "7:30:00 PM"), otherwise a TimeSpan text. Anything else throws.
    ''' </summary>
    Public Function StringToTimeSpan(ByVal Str As String) As TimeSpan
        Dim D As Date
        If IsNumeric(Str) Then Return TimeSpan.FromHours(CDbl(Str))
        If Date.TryParse(Str, D) Then Return D.TimeOfDay
        Return TimeSpan.Parse(Str)
    End Function

    Public Function IsValidEmail(ByVal Address As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(Address, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function
#End Region

End Module
