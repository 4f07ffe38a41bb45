Namespace My.Resources

    ''' <summary>
    ''' The program's images and icon, read from My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LanneLor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Delete_File() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete_File"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P_Power_Green() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("P_Power_Green"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P_Power_Red() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("P_Power_Red"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pause() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pause"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Screen_Sample() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Screen_Sample"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Smart_Alarm_logo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Smart_Alarm_logo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Smart_alarm_power_s() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Smart_alarm_power_s"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property TF_Play() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TF_Play"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TF_Stop() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TF_Stop"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Teamviewer_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Teamviewer_32"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZZ_Copy() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZZ_Copy"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZZ_Music_EQ() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZZ_Music_EQ"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZZ_Paste() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZZ_Paste"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Add() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Add"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Book() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Book"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Cut() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Cut"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Delete() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Delete"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_DelteAll() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_DelteAll"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Edit() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Edit"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Find() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Find"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Holidays() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Holidays"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Imports() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Imports"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Microphone_OFF() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Microphone_OFF"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Minimize() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Minimize"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_NewHoliTable() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_NewHoliTable"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_OpenFile() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_OpenFile"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Options() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Options"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Pause() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Pause"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Play() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Play"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_RealTime() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_RealTime"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Refresh() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Refresh"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Save1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Save1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Simulation() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Simulation"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_Today() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_Today"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_emergency() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_emergency"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z_microphone() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z_microphone"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property expPng1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("expPng1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property new_document() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("new_document"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property record_red() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("record_red"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property restart() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("restart"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property upper_sample() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("upper_sample"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property z_SaveAs() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("z_SaveAs"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property z_SaveAs1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("z_SaveAs1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property z_save() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("z_save"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property נגן() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("נגן"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property צג() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("צג"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
