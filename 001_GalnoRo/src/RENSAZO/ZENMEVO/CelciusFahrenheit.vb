Imports System.ComponentModel

Namespace RENSAZO.ZENMEVO
    ''' <summary>
    ''' Unit labels and temperature ranges for the bindings, always in the unit that
    ''' AppSettings.IsFahrenheit chooses. Writing UnitDegree or UnitDegreeGraph (the callers write
    ''' a Unit, "True" or True) only makes every binding read the values again.
    ''' </summary>
    Public Class CelciusFahrenheit
        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Enum Unit
            Celcius
            Fahrenheit
        End Enum

        ''' <summary>
        ''' Converts a Celsius value to the unit of the settings.
        ''' </summary>
        Friend Shared Function InUnit(ByVal celsius As Double) As Double
            If MyApplication.AppSettings.AppSettings.IsFahrenheit Then Return Core.Functions.Celsius2Fahrenheit(celsius)
            Return celsius
        End Function

        Public Property UnitDegree As String
            Get
                Return If(MyApplication.AppSettings.AppSettings.IsFahrenheit, "°F", "°C")
            End Get
            Set(ByVal value As String)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Empty))
            End Set
        End Property

        Public Property UnitDegreeGraph As String
            Get
                Return "Temperature " & UnitDegree
            End Get
            Set(ByVal value As String)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Empty))
            End Set
        End Property

        ' Dashboard bar and temperature axes: 0 to 70 °C (32 to 158 °F) in steps of 10 °C (18 °F).
        Public ReadOnly Property BarRangeMax As Double
            Get
                Return InUnit(70)
            End Get
        End Property

        Public ReadOnly Property BarRangeMin As Double
            Get
                Return InUnit(0)
            End Get
        End Property

        Public ReadOnly Property BarRangeTick As Double
            Get
                Return InUnit(10) - InUnit(0)
            End Get
        End Property

        ' The fan curves start at 20 °C (68 °F).
        Public ReadOnly Property FanControlRangeMin As Double
            Get
                Return InUnit(20)
            End Get
        End Property
    End Class
End Namespace
