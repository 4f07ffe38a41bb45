Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once for the whole test run, as its Startup event and main window do: the
''' shared parts, then frmMain loaded from the program folder (the test output folder). A timer
''' answers every dialog the program opens with Cancel, as a user would close it, and keeps the
''' dialog's title and text in Dialogs, so that no test waits on a modal window. The customer is
''' one who has sent the offer-licence form; the licence client still answers unregistered.
''' </summary>
Friend Module TestApp
    Friend ReadOnly Dialogs As New List(Of String)
    Private WithEvents Closer As Timer

    ' Answers the next modal dialogs in order, one step each, from the dialog's own message loop (so
    ' a message box a step opens gets the next step); later ones are cancelled. TestApp's closer is
    ' paused meanwhile: often overdue when a dialog opens, it would cancel it before any answer.
    Friend Class Answerer
        Implements IDisposable
        Private ReadOnly Steps As Queue(Of Action(Of Form))
        Private WithEvents Tm As New Timer With {.Interval = 1}
        ' Dialogs being answered (the program's own are shown again and again, so until hidden).
        Private ReadOnly Busy As New HashSet(Of Form)

        Public Sub New(ParamArray s() As Action(Of Form))
            Steps = New Queue(Of Action(Of Form))(s)
            Closer.Stop()
            Tm.Start()
        End Sub

        Private Sub Tm_Tick(sender As Object, e As EventArgs) Handles Tm.Tick
            Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not Busy.Contains(x))
            If f Is Nothing Then Return
            Busy.Add(f)
            Dim Done As EventHandler = Nothing
            Done = Sub(x, a)
                       If f.Visible Then Return
                       RemoveHandler f.VisibleChanged, Done
                       Busy.Remove(f)
                   End Sub
            AddHandler f.VisibleChanged, Done
            If Steps.Count > 0 Then
                Dim s = Steps.Dequeue()
                f.BeginInvoke(Sub() s(f))
            Else
                Dialogs.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                f.DialogResult = DialogResult.Cancel
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tm.Stop()
            Tm.Dispose()
            Closer.Start()
        End Sub
    End Class

    Friend ReadOnly Property Folder As String
        Get
            Return IO.Path.GetDirectoryName(GetType(frmMain).Assembly.Location) & "\"
        End Get
    End Property

    Friend Function Main() As frmMain
        If Closer Is Nothing Then
            LanneLor.My.MyApplication.CreateParts()
            ' A customer who has already sent the offer-licence form: closing it again goes on.
            MainPath = Folder
            pSettings.Request_Sended = True
            pSettings.SaveSettings()
            Closer = New Timer With {.Interval = 100, .Enabled = True}
            LanneLor.My.MyProject.Forms.frmMain.Show()
            Pump(1500)
        End If
        Return LanneLor.My.MyProject.Forms.frmMain
    End Function

    Friend Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>A silent 16-bit mono 8000 Hz WAV of the given length.</summary>
    Friend Sub WriteWav(FileName As String, Seconds As Double)
        Dim Data = CInt(8000 * Seconds) * 2
        Using w As New IO.BinaryWriter(IO.File.Create(FileName))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + Data) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(16000) : w.Write(CShort(2)) : w.Write(CShort(16))
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(Data) : w.Write(New Byte(Data - 1) {})
        End Using
    End Sub

    ''' <summary>The cell is wide enough for its text, and high enough for its font inside its padding
    ''' and border (Mono draws no text in a lower cell).</summary>
    Friend Function ShowsText(c As DataGridViewCell) As Boolean
        Dim s = c.InheritedStyle
        Return c.Visible AndAlso c.Size.Width >= TextRenderer.MeasureText(CStr(c.FormattedValue), s.Font).Width AndAlso
            c.Size.Height - s.Padding.Vertical - 2 >= s.Font.Height
    End Function

    ''' <summary>Lets the program's timers and events run for a while.</summary>
    Friend Sub Pump(ms As Integer)
        Dim Until = Now.AddMilliseconds(ms)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Lets the program run until Done holds, for ms at most; says whether it holds.</summary>
    Friend Function Wait(Done As Func(Of Boolean), ms As Integer) As Boolean
        Dim Until = Now.AddMilliseconds(ms)
        Do Until Done() OrElse Now > Until
            Pump(50)
        Loop
        Return Done()
    End Function

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal Then
                Dialogs.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub
End Module
