' Stand-in for DevExpress WPF charts and gauges: compile-only; the circular gauge members the
' dashboard uses.
Namespace DevExpress.Xpf.Gauges

    Public Class CircularGaugeControl
        Inherits System.Windows.Controls.Control
        Public ReadOnly Property Scales As New ObservableCollection(Of ArcScale)
    End Class

    Public Class ArcScale
        Inherits FrameworkElement
        Public ReadOnly Property Needles As New ObservableCollection(Of ArcScaleNeedle)
    End Class

    Public MustInherit Class ValueIndicatorBase
        Inherits FrameworkElement
        ''' <summary>
        ''' Only stored here; in DevExpress the needle's Value turns it on its scale.
        ''' </summary>
        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(ValueIndicatorBase), New PropertyMetadata(0.0))
    End Class

    Public Class ArcScaleNeedle
        Inherits ValueIndicatorBase
    End Class

End Namespace
