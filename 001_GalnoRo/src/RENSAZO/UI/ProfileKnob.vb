Namespace RENSAZO.UI
    ''' <summary>
    ''' The profile knob of the main window. Writing ExtremeName, SilentName or CustomName (the
    ''' callers write "Trigger") shows at that position the name the user gave that profile.
    ''' </summary>
    Public Class ProfileKnob
        Inherits Core.ThreeStateSwitchControl

        Public WriteOnly Property ExtremeName As String
            Set(ByVal value As String)
                ExtremeText = ZENMEVO.MyApplication.AppSettings.ProfileSettings("Extreme")
            End Set
        End Property

        Public WriteOnly Property SilentName As String
            Set(ByVal value As String)
                SilentText = ZENMEVO.MyApplication.AppSettings.ProfileSettings("Silent")
            End Set
        End Property

        Public WriteOnly Property CustomName As String
            Set(ByVal value As String)
                CustomText = ZENMEVO.MyApplication.AppSettings.ProfileSettings("Custom")
            End Set
        End Property
    End Class
End Namespace
