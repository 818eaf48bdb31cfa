' One-sentence overview: binds three sliders to the red, green and blue fade color values of the
' shared light control's color bucket, and closes that control's popup frame from a button.
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace RENSAZO.UI
Partial Public Class ColorPopupFade

    ''' <summary>
    ''' Slider.Value binds two-way by default, so moving a slider writes its value back into the
    ''' bucket.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ColorPopFadeSliderRed.SetBinding(Slider.ValueProperty, New Binding("FadeColorRed") With {.Source = RENSAZO.ZENMEVO.MyApplication.hLightControl.ColorBucket})
        ColorPopFadeSliderGreen.SetBinding(Slider.ValueProperty, New Binding("FadeColorGreen") With {.Source = RENSAZO.ZENMEVO.MyApplication.hLightControl.ColorBucket})
        ColorPopFadeSliderBlue.SetBinding(Slider.ValueProperty, New Binding("FadeColorBlue") With {.Source = RENSAZO.ZENMEVO.MyApplication.hLightControl.ColorBucket})
    End Sub

    Public Sub Close() Handles ColorPopFadeCloseButton.Click
        RENSAZO.ZENMEVO.MyApplication.hLightControl.popupFrame.Close()
    End Sub
End Class
End Namespace
