Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up images from Resources.resx.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  The cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalnoRo.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Close_Notify_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Close_Notify_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close_Notify_Hover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Close_Notify_Hover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Frame_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Frame_small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Frame_small_ocean() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Frame_small_ocean", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iconError() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconError", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iconInfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconInfo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iconWarning() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconWarning", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Button_____() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Button_____", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Button_FW_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Button_FW_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Button_FW_Hover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Button_FW_Hover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Button_Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Button_Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Button_SetMode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Button_SetMode", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Button_Update() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Button_Update", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Checkbox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Checkbox", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Checkmark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Checkmark", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Close_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Close_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Close_Notify() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Close_Notify", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_CloseButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_CloseButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_CloseButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_CloseButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_CloseButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_CloseButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Frame_Main_ChillControlIV() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Frame_Main_ChillControlIV", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Frame_Notify() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Frame_Notify", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Help_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Help_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_HelpButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_HelpButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_Dashboard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_Dashboard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_Fan_Control() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_Fan_Control", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_FanRPM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_FanRPM", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_Graphs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_Graphs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_Hover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_Hover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_Settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_Settings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MenuButton_SystemInfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MenuButton_SystemInfo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_Minimize_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_Minimize_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_MinimizeButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_MinimizeButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_NumericDown_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_NumericDown_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_NumericDown_Hover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_NumericDown_Hover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_NumericUp_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_NumericUp_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_NumericUp_Hover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_NumericUp_Hover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_NumericUpDownButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_NumericUpDownButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SubmenuButton_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SubmenuButton_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SubmenuButton_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SubmenuButton_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SubmenuButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SubmenuButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SubmenuButton_Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SubmenuButton_Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SubmenuButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SubmenuButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_BIOS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_BIOS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_CPU() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_CPU", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_Motherboard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_Motherboard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_OS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_OS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_SoundCard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_SoundCard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Night_SysInfoButton_VGA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Night_SysInfoButton_VGA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Button_____() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Button_____", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Button_Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Button_Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Button_SetMode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Button_SetMode", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Button_Update() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Button_Update", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Checkbox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Checkbox", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Checkmark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Checkmark", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Close_Notify() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Close_Notify", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_CloseButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_CloseButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_CloseButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_CloseButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_CloseButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_CloseButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Frame_Main_ChillControlIV() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Frame_Main_ChillControlIV", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_Frame_Notify() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_Frame_Notify", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_HelpButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_HelpButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MenuButton_FanRPM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MenuButton_FanRPM", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MenuButton_Graphs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MenuButton_Graphs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MenuButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MenuButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MenuButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MenuButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MenuButton_Settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MenuButton_Settings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MenuButton_SystemInfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MenuButton_SystemInfo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_MinimizeButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_MinimizeButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_NumericUpDownButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_NumericUpDownButton", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SubmenuButton_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SubmenuButton_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SubmenuButton_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SubmenuButton_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SubmenuButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SubmenuButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SubmenuButton_Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SubmenuButton_Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SubmenuButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SubmenuButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_BIOS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_BIOS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_CPU() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_CPU", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_Dashboard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_Dashboard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_Fan_Control() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_Fan_Control", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_LeftCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_LeftCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_Motherboard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_Motherboard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_OS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_OS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_RightCap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_RightCap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_SoundCard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_SoundCard", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ocean_SysInfoButton_VGA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ocean_SysInfoButton_VGA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubmenuButton_Click() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SubmenuButton_Click", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubmenuButton_Click_Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SubmenuButton_Click_Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubmenuButton_Hover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SubmenuButton_Hover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubmenuButton_Hover_Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SubmenuButton_Hover_Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
