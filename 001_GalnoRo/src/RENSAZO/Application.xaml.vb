' At startup, settings stored next to the executable are loaded, or rebuilt from factory defaults
' when the file is absent or fails to load. The settings then pick the language and skin. The
' string and property dictionaries are merged into the application resources, and the skin is
' applied after them. The result is saved, and the settings object and string dictionary are
' handed to MyApplication. ApplySkin clears the application resources, so MyRes has to be loaded
' before the skin is applied, and ApplySkin adds it back afterwards.
#Region "Imports"

Imports System.IO
Imports System.Windows
Imports System.Linq
Imports System.Threading
Imports System.Reflection

Imports RENSAZO.ZENMEVO
Imports RENSAZO.Core
Imports RENSAZO.Core.DataSettings

#End Region

Namespace RENSAZO
Partial Public Class Application
    Inherits System.Windows.Application

    Public MyRes As New ResourceDictionary

    ''' <summary>
    ''' CodeBase is a file URI, so GetDirectoryName returns a form such as "file:\C:\dir"; removing
    ''' "file:\" leaves a plain folder path for SharedData.
    ''' </summary>
    Dim sPath As String = Strings.Replace(Path.GetDirectoryName(Assembly.GetExecutingAssembly.GetName.CodeBase), "file:\", "")
    Dim data As New SharedData(sPath)

#Region "Preload Event"

    Public Sub PreLoadEvent() Handles Me.Startup
        Debug.Print("Initializing (Preload)")

        If data.IsPresent = True Then 'Checks if the file is present then uses it
            Try
                data.LoadSettings()
            Catch ex As LCSException
                ' A settings file that fails to load is replaced by fresh factory defaults, which are
                ' written back by SaveSettings below.
                data = New SharedData(sPath, DataType.Factory) 'If there was a problem with the default settings, overwrite it.
            End Try
        Else

            ' The FanType resource sets the fan mode only when the settings are first created:
            ' "Power" selects non-PWM control, and any other value, including a missing resource,
            ' selects PWM.
            Dim sFanType As String = System.Windows.Application.Current.TryFindResource("FanType")
            data = New SharedData(sPath, DataType.Factory)

            If sFanType = "Power" Then
                data.AppSettings.IsPWMFanControl = False
            Else
                data.AppSettings.IsPWMFanControl = True
            End If

        End If


#Region "Language Settings"
        ' Any language loaded from the settings file is replaced with en-US, and ChangeLanguage
        ' runs only when en-US is in the language list and differs from the current thread
        ' culture.
        data.LanguageSettings.DefaultLanguage = "en-US"

        If data.LanguageSettings.ListOfLanguage.Contains(data.LanguageSettings.DefaultLanguage) Then
            If data.LanguageSettings.DefaultLanguage <> Thread.CurrentThread.CurrentCulture.Name Then 'Decide if we want to change the language.
                data.LanguageSettings.ChangeLanguage()
            End If
        End If

        ' MyRes is kept in a field so that ApplySkin can merge it back after clearing the
        ' resources.
        MyRes.Source = New Uri("pack://application:,,,/StringDictionary.xaml", UriKind.Absolute)
        Application.Current.Resources.MergedDictionaries.Add(MyRes)
        Application.Current.Resources.MergedDictionaries.Add(New ResourceDictionary With {.Source = New Uri("pack://application:,,,/Properties.xaml", UriKind.Absolute)})

#End Region


        If data.SkinSettings.ListofSkins.Contains(data.SkinSettings.DefaultSkin) Then
            ApplySkin()
        Else
            ' When the saved skin name is unknown, the first listed skin is used instead.
            If data.SkinSettings.NumberOfSkins <> 0 Then 'Used If the user used a premade default file with a wrong skin name.
                data.SkinSettings.DefaultSkin = data.SkinSettings.ListofSkins(0)
                ApplySkin()
            Else
                MsgBox(System.Windows.Application.Current.TryFindResource("sNoSkinFound"), MsgBoxStyle.Critical)
                System.Windows.Application.Current.Shutdown()
            End If
        End If

        ' Saving here writes any fallback skin or factory defaults back to disk before the
        ' settings object is published.
        data.SaveSettings()
        MyApplication.AppSettings = data
        MyApplication.MyRes = MyRes

        Debug.Print("System Language: " & data.LanguageSettings.SystemLanguage)
        Debug.Print("Selected Language: " & data.LanguageSettings.DefaultLanguage)
        For Each name As String In data.LanguageSettings.ListOfNames
            Debug.Print("Languages: " & name)
        Next
        Debug.Print("Selected Skin: " & data.SkinSettings.DefaultSkin)
        For Each sSkin As String In data.SkinSettings.ListofSkins
            Debug.Print("Skins: " & sSkin)
        Next
    End Sub

#End Region

#Region "Skin"

    Private Sub ApplySkin()
        Application.Current.Resources.Clear()
        ' The skin is loaded by assembly name through the pack URI, so DefaultSkin must name an
        ' assembly that contains Skin.xaml.
        Application.Current.Resources.Source = New Uri("pack://application:,,,/" & data.SkinSettings.DefaultSkin & ";Component/Skin.xaml")
        Application.Current.Resources.MergedDictionaries.Add(MyRes)
    End Sub

#End Region

End Class
End Namespace
