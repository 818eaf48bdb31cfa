' WPF code-behind for a light color settings panel. The constructor binds its sliders, checkboxes
' and color swatches to the ColorSettings instance in ColorBucket. Two swatch buttons open modal
' color popups owned by the application's main frame. The factory-default button replaces the
' light settings with a new Core.Light, creates a fresh LightControl and rebuilds the settings
' bindings before switching the frame to "LightControl".
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Shapes

Namespace RENSAZO.UI
Public Class LightControl

    ''' <summary>
    ''' Holds only the most recently opened popup; each swatch click overwrites it.
    ''' </summary>
    Public popupFrame As PopupWindow

    ''' <summary>
    ''' Every binding set up in the constructor uses this object as its source, so each LightControl
    ''' instance has its own ColorSettings.
    ''' </summary>
    Public ColorBucket As New ColorSettings


    ''' <summary>
    ''' Order matters: the new settings object and the new control exist before
    ''' InitializeSettingsBindings runs, and the frame switches only after that.
    ''' </summary>
    Private Sub LightFactoryDefaultButton_Click(sender As Object, e As RoutedEventArgs) Handles LightFactoryDefaultButton.Click

        RENSAZO.ZENMEVO.MyApplication.AppSettings.LightSettings = New RENSAZO.Core.Light

        RENSAZO.ZENMEVO.MyApplication.hLightControl = New LightControl

        RENSAZO.ZENMEVO.MyApplication.InitializeSettingsBindings()

        RENSAZO.ZENMEVO.MyApplication.TempUnit.UnitDegree = CStr(True)

        RENSAZO.ZENMEVO.MyApplication.hFrame.ChangeWindow("LightControl")

    End Sub

    ''' <summary>
    ''' Owner is set before ShowDialog, which blocks until the popup closes, so "Returned" prints
    ''' only after the dialog is dismissed.
    ''' </summary>
    Public Sub OpenColorPopup() Handles HighTempColorDisplay.Click
        popupFrame = New PopupWindow(New ColorPopup)

        popupFrame.Owner = RENSAZO.ZENMEVO.MyApplication.hFrame

        popupFrame.ShowDialog()
        Debug.Print("Returned")
    End Sub

    ''' <summary>
    ''' Works like OpenColorPopup but shows the fade color popup.
    ''' </summary>
    Public Sub OpenColorPopupFade() Handles FadeColorDisplay.Click
        popupFrame = New PopupWindow(New ColorPopupFade)

        popupFrame.Owner = RENSAZO.ZENMEVO.MyApplication.hFrame

        popupFrame.ShowDialog()

    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim TempRedBind As New Binding("LightColorRed")
        ' Source is set directly instead of using DataContext, and a path that does not match a
        ' ColorSettings property fails silently at runtime.
        TempRedBind.Source = ColorBucket
        BindingOperations.SetBinding(RedColorSlider, Slider.ValueProperty, TempRedBind)

        Dim TempGreenBind As New Binding("LightColorGreen")
        TempGreenBind.Source = ColorBucket
        BindingOperations.SetBinding(GreenColorSlider, Slider.ValueProperty, TempGreenBind)

        Dim TempBlueBind As New Binding("LightColorBlue")
        TempBlueBind.Source = ColorBucket
        BindingOperations.SetBinding(BlueColorSlider, Slider.ValueProperty, TempBlueBind)

        Dim TempColorBind As New Binding("LightRGBColor")
        TempColorBind.Source = ColorBucket
        BindingOperations.SetBinding(ColorDisplayRectangle, Rectangle.FillProperty, TempColorBind)

        Dim TempColorBindHighTemp As New Binding("HighRGBColor")
        TempColorBindHighTemp.Source = ColorBucket
        BindingOperations.SetBinding(HighTempColorDisplay, Button.BackgroundProperty, TempColorBindHighTemp)

        Dim TempColorBindFade As New Binding("FadeToRGBColor")
        TempColorBindFade.Source = ColorBucket
        BindingOperations.SetBinding(FadeColorDisplay, Button.BackgroundProperty, TempColorBindFade)

        ' The effects and their settings.
        DisableLightCheckBox.SetBinding(CheckBox.IsCheckedProperty, New Binding("LightOff") With {.Source = ColorBucket})
        HighTempColorCheckBox.SetBinding(CheckBox.IsCheckedProperty, New Binding("HighTempOn") With {.Source = ColorBucket})
        FadeToColorCheckBox.SetBinding(CheckBox.IsCheckedProperty, New Binding("FadeOn") With {.Source = ColorBucket})
        ThrobCheckBox.SetBinding(CheckBox.IsCheckedProperty, New Binding("ThrobOn") With {.Source = ColorBucket})
        HighTempColorSlider.SetBinding(Slider.ValueProperty, New Binding("HighTempTemp") With {.Source = ColorBucket})
        ThrobSlider.SetBinding(Slider.ValueProperty, New Binding("ThrobSequence") With {.Source = ColorBucket})
        ThrobIntervalSlider.SetBinding(Slider.ValueProperty, New Binding("ThrobInterval") With {.Source = ColorBucket})

    End Sub
End Class
End Namespace
