Imports System.ComponentModel

Namespace RENSAZO.UI
    ''' <summary>
    ''' Version numbers of the settings page. Writing FWVersion (any value) makes the label read the
    ''' firmware revision again once the device has reported it.
    ''' </summary>
    Public Class RevisionClass
        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public ReadOnly Property SWVersion As String
            Get
                Return Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            End Get
        End Property

        Public Property FWVersion As String
            Get
                Return ZENMEVO.MyApplication.Conn.FWRevision.PrintString
            End Get
            Set(ByVal value As String)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("FWVersion"))
            End Set
        End Property
    End Class
End Namespace
