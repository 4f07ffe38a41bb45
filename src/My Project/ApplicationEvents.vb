Namespace My
    Partial Friend Class MyApplication
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            CreateParts()
        End Sub

        ''' <summary>
        ''' Creates the program's shared parts before frmMain.New builds ucMain, which uses them:
        ''' the settings, one player for each audio state, the relay and package buttons, the
        ''' relay controllers and the colours.
        ''' </summary>
        Friend Shared Sub CreateParts()
            pSettings = New cSettings
            ReDim bsp(AudioStateEnum.Siren)
            For i As Integer = 0 To bsp.Length - 1
                bsp(i) = New cBassPlayer
            Next
            ReDim ucRelaysPro1(31, 0)
            ReDim ucPackage1(7)
            ReDim cIaWeb1(cIaWebCount - 1)
            ' Refresh_PrivateEvents reads the jumper of cIaWeb1(0) whatever the controller kind.
            For i As Integer = 0 To cIaWeb1.Length - 1
                cIaWeb1(i) = New clsIAHAL.cIaWeb
            Next
            All_BackColor = Color.White
            Sel_Back_Color = Color.LightSkyBlue
            sel_Fore_Color = Color.Black
            Shabat_Chag_BackColor = Color.LightYellow
            Shabat_Chag_ForeColor = Color.DarkRed
        End Sub
    End Class
End Namespace
