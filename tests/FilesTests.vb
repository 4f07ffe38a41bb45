Imports System.IO

''' <summary>Events tables, holidays, Setting.txt, My.Settings and the screens' resources.</summary>
Public Class FilesTests

    <Fact>
    Public Sub EventsTableSavedAndOpenedKeepsItsNameStartAndDays()
        ' The returned form is not used here; the call sets up the program's shared state before
        ' the events helpers below are used.
        TestApp.Main()
        ' A GUID in "N" form makes the name unique for each run, so parallel runs never share a
        ' file; the Finally deletes it even when an assertion fails.
        Dim FileName = Path.Combine(Path.GetTempPath(), "rules_" & Guid.NewGuid.ToString("N") & ".Events")
        Try
            ' The table's properties live in its TableName, as ucTables writes them.
            Dim Dt = modEvents.CreateNewTable("Name~x~DayEnd~ל~DayStart~א")
            Dim Dr = modEvents.NewDataRowEvent(Dt, True, "Relays")
            ' A start with seconds (30) shows that the round trip keeps the full TimeSpan and not
            ' only hours and minutes.
            Dr(Ev_Start) = New TimeSpan(7, 45, 30)
            Dt.Rows.Add(Dr)
            Save_Events_Table(FileName, Dt)
            Dim Back = Open_Events_Table(FileName)
            Assert.Equal(Dt.TableName, Back.TableName)
            Assert.Equal(GetType(TimeSpan), Back.Columns(Ev_Start).DataType)
            Assert.Equal(New TimeSpan(7, 45, 30), Back.Rows(0)(Ev_Start))
            Assert.Equal(GetType(Boolean), Back.Columns("7").DataType)
            ' Columns "1" to "7" hold the week's days. The row made with True comes back with the
            ' first six set and the seventh cleared, so each day keeps both its flag and its
            ' Boolean type.
            Assert.Equal({True, True, True, True, True, True, False}, Enumerable.Range(1, 7).Select(Function(i) CBool(Back.Rows(0)(i.ToString))))
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    ''' <summary>
    ''' The range below starts on day 2 and lasts 3 days, so it covers days 2, 3 and 4. Day 1 checks
    ''' the edge before the range and day 5 (2 + 3) checks that the range ends after its last day.
    ''' </summary>
    <Theory>
    <InlineData(1, False)>
    <InlineData(2, True)>
    <InlineData(4, True)>
    <InlineData(5, False)>
    Public Sub HolidayCoversItsDaysThroughTheLast(Day As Short, Holiday As Boolean)
        ' Is_Holiday_New reads the shared dtHolidaysNew, so the table is swapped for a test table
        ' here and put back in Finally for the other tests.
        Dim Kept = dtHolidaysNew
        Try
            ' 2 October for 3 days, as frmHolidays stores a range.
            dtHolidaysNew = CreateNewHolidaysNewTable("Test")
            Dim Dr = NewDataRowHolidaysNew(dtHolidaysNew)
            Dr("Day") = 2 : Dr("Month") = 10 : Dr("Year") = 2026 : Dr("DaysDuration") = 3
            dtHolidaysNew.Rows.Add(Dr)
            Assert.Equal(Holiday, Is_Holiday_New(CivilDate(2026, 10, Day, 9)))
        Finally
            dtHolidaysNew = Kept
        End Try
    End Sub

    ''' <summary>Runs a test with MainPath in a folder of its own, then puts it back.</summary>
    Private Shared Sub InOwnFolder(Test As Action(Of String))
        Dim Kept = MainPath
        ' The folder ends with a separator because callers join it directly with a file name, as
        ' in Folder & "Setting.txt".
        Dim Folder = Path.Combine(Path.GetTempPath(), "rules_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Folder)
        Try
            ' SaveSettings and LoadSettingFromFile work under MainPath, so they use this folder
            ' only while the test runs.
            MainPath = Folder
            Test(Folder)
        Finally
            MainPath = Kept
            ' MainPath is restored before the recursive delete, so a failed delete still leaves
            ' the program's path as it was.
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsSavedAfterResetAreLoadedBack()
        InOwnFolder(Sub(Folder)
                        Dim S As New cSettings
                        S.Reset()
                        S.PlaceName = "לונדון" : S.VirtualRelaysCount = 8 : S.Form_State = 0 : S.Mic_Volume = 0.5
                        ' The values are chosen to test types on the way back: a negative Y
                        ' coordinate, a fractional volume, a zero state and a Byte index.
                        S.Location = New Drawing.Point(5, -7) : S.IpActiv(1) = True : S.Request_Sended = True : S.MicrophoneIndex = 3
                        S.SaveSettings()
                        Dim L As New cSettings
                        L.LoadSettingFromFile()
                        Assert.Equal(("לונדון", 8, 0, 0.5F), (L.PlaceName, L.VirtualRelaysCount, L.Form_State, L.Mic_Volume))
                        Assert.Equal((New Drawing.Point(5, -7), True, True, CByte(3)), (L.Location, L.IpActiv(1), L.Request_Sended, L.MicrophoneIndex))
                        ' HolidaysFilename is not set by the test, so this checks that a value
                        ' left from Reset also survives saving and loading.
                        Assert.Equal(S.HolidaysFilename, L.HolidaysFilename)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SettingCutShortKeepsTheDefaultsOfTheLinesItLacks()
        InOwnFolder(Sub(Folder)
                        Dim S As New cSettings
                        S.PlaceName = "לונדון" : S.VirtualRelaysCount = 8 : S.InternetConnection = False
                        S.SaveSettings()
                        ' Only the first 25 lines (up to PA_Control) are left.
                        Dim Lines = File.ReadAllText(Folder & "Setting.txt", Text.Encoding.Unicode).Split({vbCrLf}, StringSplitOptions.None)
                        File.WriteAllText(Folder & "Setting.txt", String.Join(vbCrLf, Lines.Take(25)), Text.Encoding.Unicode)
                        Dim L As New cSettings
                        L.LoadSettingFromFile()
                        Assert.Equal("לונדון", L.PlaceName)
                        ' The relay count of 8 and the disabled connection were in the removed
                        ' lines. The loader therefore falls back to the defaults 32 and True,
                        ' while PlaceName, which sits in the kept lines, keeps its value.
                        Assert.Equal((32, True, True), (L.VirtualRelaysCount, L.InternetConnection, L.IpActiv(0)))
                        Assert.Equal(New cSettings().HolidaysFilename, L.HolidaysFilename)
                    End Sub)
    End Sub

    <Fact>
    Public Sub MySettingsValueIsReadBackByANewInstance()
        Dim S = LanneLor.My.MySettings.Default
        Dim Kept = S.AudioDeviceName
        Try
            S.AudioDeviceName = "Test device"
            ' Save persists the value, so the new instance can only pass by reading it back from
            ' storage. The Finally saves the old value again so the stored setting is left as it
            ' was.
            S.Save()
            Assert.Equal("Test device", New LanneLor.My.MySettings().AudioDeviceName)
        Finally
            S.AudioDeviceName = Kept
            S.Save()
        End Try
    End Sub

    <Fact>
    Public Sub MainOptionsAndUcMainFindTheirResources()
        ' Building a screen reads its images and icons; a missing one throws there.
        Dim f = TestApp.Main()
        Assert.NotNull(f.NotifyIcon1.Icon)
        Assert.NotNull(f.tsbMinimize.Image)
        ' The keys are compared in order, so a renamed or reordered image in the list fails the
        ' test.
        Assert.Equal({"1346242204_emergency.png", "Z_Tab2.png"}, f.ucMain1.ImageList1.Images.Keys.Cast(Of String))
        Using o As New frmOptions
            Assert.NotNull(o.PictureBox4.Image)
            Assert.NotNull(o.tpAbout.BackgroundImage)
        End Using
    End Sub
End Class
