Imports System.ComponentModel
Imports System.Windows.Media

Namespace RENSAZO.UI
    ''' <summary>
    ''' Colours (0 to 255 per channel) and effects of the light page and its popups, kept in
    ''' AppSettings.LightSettings and copied into TxData, whose RUNTIME frame carries them to the
    ''' devices on the next reading tick.
    ''' </summary>
    Public Class ColorSettings
        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The Light object is read from AppSettings on every access rather than kept here, so the
        ''' getters and setters always work on whatever object AppSettings holds at that moment,
        ''' including one put there by a reset. The setters assign through this chain, so they
        ''' change that object in place.
        ''' </summary>
        Private ReadOnly Property Light As Core.Light
            Get
                Return ZENMEVO.MyApplication.AppSettings.LightSettings
            End Get
        End Property

        ''' <summary>
        ''' The light page is built with the saved (or, after a reset, fresh) colours, and the
        ''' devices get them too.
        ''' </summary>
        Public Sub New()
            ' Copying at construction puts the saved or freshly reset values into TxData before
            ' any control is moved.
            CopyToDevice()
        End Sub

        ''' <summary>
        ''' Runs after every set, even when the value is unchanged. The copy comes first, so TxData
        ''' is current before bindings react. The empty property name tells WPF that all properties
        ''' changed, which also refreshes the three brush properties that depend on the changed
        ''' channel.
        ''' </summary>
        Private Sub Changed()
            CopyToDevice()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Empty))
        End Sub

        ''' <summary>
        ''' Copies all sixteen fields each time, not just the one that changed, so TxData always
        ''' matches the whole Light object. A new light field must be added here and in TxData to
        ''' reach the devices.
        ''' </summary>
        Private Sub CopyToDevice()
            With Light
                ZENMEVO.MyApplication.TxData.RedLED = .LightColor.red
                ZENMEVO.MyApplication.TxData.GreenLED = .LightColor.green
                ZENMEVO.MyApplication.TxData.BlueLED = .LightColor.blue
                ZENMEVO.MyApplication.TxData.fadeRed = .FadeToColor.red
                ZENMEVO.MyApplication.TxData.fadeGreen = .FadeToColor.green
                ZENMEVO.MyApplication.TxData.fadeBlue = .FadeToColor.blue
                ZENMEVO.MyApplication.TxData.highTempRed = .HighTempColor.red
                ZENMEVO.MyApplication.TxData.highTempGreen = .HighTempColor.green
                ZENMEVO.MyApplication.TxData.highTempBlue = .HighTempColor.blue
                ZENMEVO.MyApplication.TxData.isLightEnable = .IsLightOn
                ZENMEVO.MyApplication.TxData.isHighTempEnable = .IsHighColorTemp
                ZENMEVO.MyApplication.TxData.isFadeEnable = .IsFadeTo
                ZENMEVO.MyApplication.TxData.isThrobEnable = .IsStrobeOn
                ZENMEVO.MyApplication.TxData.highTempTemp = .HighTempColorTemp
                ZENMEVO.MyApplication.TxData.throbSequence = .ThrobSeq
                ZENMEVO.MyApplication.TxData.throbFadeInterval = .ThrobInt
            End With
        End Sub

        ''' <summary>
        ''' FromRgb gives an opaque colour (alpha 255); for example, red 255, green 128 and blue 0
        ''' become #FFFF8000. A new brush is made on every read.
        ''' </summary>
        Private Shared Function ToBrush(ByVal c As Core.Color) As Brush
            Return New SolidColorBrush(System.Windows.Media.Color.FromRgb(c.red, c.green, c.blue))
        End Function

        ''' <summary>
        ''' Every channel property follows this pattern: the getter reads the Light object, and the
        ''' setter writes one channel and then calls Changed. One slider step therefore resends all
        ''' light fields and refreshes every binding.
        ''' </summary>
        Public Property LightColorRed As Byte
            Get
                Return Light.LightColor.red
            End Get
            Set(ByVal value As Byte)
                Light.LightColor.red = value
                Changed()
            End Set
        End Property

        Public Property LightColorGreen As Byte
            Get
                Return Light.LightColor.green
            End Get
            Set(ByVal value As Byte)
                Light.LightColor.green = value
                Changed()
            End Set
        End Property

        Public Property LightColorBlue As Byte
            Get
                Return Light.LightColor.blue
            End Get
            Set(ByVal value As Byte)
                Light.LightColor.blue = value
                Changed()
            End Set
        End Property

        Public Property FadeColorRed As Byte
            Get
                Return Light.FadeToColor.red
            End Get
            Set(ByVal value As Byte)
                Light.FadeToColor.red = value
                Changed()
            End Set
        End Property

        Public Property FadeColorGreen As Byte
            Get
                Return Light.FadeToColor.green
            End Get
            Set(ByVal value As Byte)
                Light.FadeToColor.green = value
                Changed()
            End Set
        End Property

        Public Property FadeColorBlue As Byte
            Get
                Return Light.FadeToColor.blue
            End Get
            Set(ByVal value As Byte)
                Light.FadeToColor.blue = value
                Changed()
            End Set
        End Property

        Public Property HighColorRed As Byte
            Get
                Return Light.HighTempColor.red
            End Get
            Set(ByVal value As Byte)
                Light.HighTempColor.red = value
                Changed()
            End Set
        End Property

        Public Property HighColorGreen As Byte
            Get
                Return Light.HighTempColor.green
            End Get
            Set(ByVal value As Byte)
                Light.HighTempColor.green = value
                Changed()
            End Set
        End Property

        Public Property HighColorBlue As Byte
            Get
                Return Light.HighTempColor.blue
            End Get
            Set(ByVal value As Byte)
                Light.HighTempColor.blue = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' These read-only brushes have no setter and are refreshed only through the all-properties
        ''' notification in Changed.
        ''' </summary>
        Public ReadOnly Property LightRGBColor As Brush
            Get
                Return ToBrush(Light.LightColor)
            End Get
        End Property

        Public ReadOnly Property FadeToRGBColor As Brush
            Get
                Return ToBrush(Light.FadeToColor)
            End Get
        End Property

        Public ReadOnly Property HighRGBColor As Brush
            Get
                Return ToBrush(Light.HighTempColor)
            End Get
        End Property

        ''' <summary>
        ''' Inverted so the page's disable checkbox can bind to it directly: ticking it sets
        ''' LightOff to True, which stores IsLightOn as False and sends isLightEnable as False.
        ''' </summary>
        Public Property LightOff As Boolean
            Get
                Return Not Light.IsLightOn
            End Get
            Set(ByVal value As Boolean)
                Light.IsLightOn = Not value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' Each effect flag is copied to its own TxData enable flag, so turning one on does not
        ''' change the others.
        ''' </summary>
        Public Property HighTempOn As Boolean
            Get
                Return Light.IsHighColorTemp
            End Get
            Set(ByVal value As Boolean)
                Light.IsHighColorTemp = value
                Changed()
            End Set
        End Property

        Public Property FadeOn As Boolean
            Get
                Return Light.IsFadeTo
            End Get
            Set(ByVal value As Boolean)
                Light.IsFadeTo = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' ThrobOn reads and writes IsStrobeOn, which CopyToDevice sends as isThrobEnable.
        ''' </summary>
        Public Property ThrobOn As Boolean
            Get
                Return Light.IsStrobeOn
            End Get
            Set(ByVal value As Boolean)
                Light.IsStrobeOn = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' HighTempColorTemp is held as a Byte, so only 0 to 255 can be stored. CopyToDevice passes
        ''' it to TxData.highTempTemp with no unit conversion.
        ''' </summary>
        Public Property HighTempTemp As Byte
            Get
                Return Light.HighTempColorTemp
            End Get
            Set(ByVal value As Byte)
                Light.HighTempColorTemp = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' ThrobSequence and ThrobInterval map to ThrobSeq and ThrobInt, and through CopyToDevice
        ''' to throbSequence and throbFadeInterval.
        ''' </summary>
        Public Property ThrobSequence As Byte
            Get
                Return Light.ThrobSeq
            End Get
            Set(ByVal value As Byte)
                Light.ThrobSeq = value
                Changed()
            End Set
        End Property

        Public Property ThrobInterval As Byte
            Get
                Return Light.ThrobInt
            End Get
            Set(ByVal value As Byte)
                Light.ThrobInt = value
                Changed()
            End Set
        End Property
    End Class
End Namespace
