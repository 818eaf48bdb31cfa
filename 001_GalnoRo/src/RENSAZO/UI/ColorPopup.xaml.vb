Imports System.Windows.Controls
Imports System.Windows.Data

Namespace RENSAZO.UI
    ''' <summary>
    ''' Popup for the high-temperature colour; the sliders (0 to 255) write into the light page's
    ''' ColorBucket.
    ''' </summary>
    Partial Public Class ColorPopup

        Public Sub New()
            InitializeComponent()
            ' Each slider binds to the high-temperature channel of the ColorBucket that the
            ' current light page holds when this popup is built. Slider moves reach the light page
            ' and the devices through that bucket's setters.
            ColorPopSliderRed.SetBinding(Slider.ValueProperty, New Binding("HighColorRed") With {.Source = ZENMEVO.MyApplication.hLightControl.ColorBucket})
            ColorPopSliderGreen.SetBinding(Slider.ValueProperty, New Binding("HighColorGreen") With {.Source = ZENMEVO.MyApplication.hLightControl.ColorBucket})
            ColorPopSliderBlue.SetBinding(Slider.ValueProperty, New Binding("HighColorBlue") With {.Source = ZENMEVO.MyApplication.hLightControl.ColorBucket})
        End Sub

        Public Sub Close() Handles ColorPopCloseButton.Click
            ' Closes the window that the light page stored before calling ShowDialog, which ends
            ' that call.
            ZENMEVO.MyApplication.hLightControl.popupFrame.Close()
        End Sub
    End Class
End Namespace
