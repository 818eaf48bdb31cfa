Imports System.ComponentModel

Namespace RENSAZO.UI
    ''' <summary>
    ''' Binding source of the fan-control page over the application's profile manager: the profile
    ''' names of the combo box, the selected profile, and saving a changed profile.
    ''' </summary>
    Public Class FanControls
        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public ReadOnly Property GetManager As Core.NewProfileMgmt
            Get
                Return ZENMEVO.MyApplication.AppSettings.ProfileSettings
            End Get
        End Property

        ''' <summary>
        ''' Assigning a list (the page assigns an empty one after a change) rebuilds the names from
        ''' the manager; the combo box then shows the new names with the current profile selected.
        ''' </summary>
        Public Property NameList As BindingList(Of String)
            Get
                Return GetManager.NameList
            End Get
            Set(ByVal value As BindingList(Of String))
                GetManager.MakeNameList()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("NameList"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedProfile"))
            End Set
        End Property

        ''' <summary>
        ''' Choosing a profile makes it the current one and draws its curve. The combo box writes
        ''' Nothing while its list is replaced; that is no choice.
        ''' </summary>
        Public Property SelectedProfile As String
            Get
                Return GetManager.CurrentProfile
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Exit Property
                GetManager.CurrentProfile = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedProfile"))
                ZENMEVO.MyApplication.hFanControl.UpdateDiagram()
            End Set
        End Property

        Public WriteOnly Property SaveProfile As Core.ProfileObj
            Set(ByVal value As Core.ProfileObj)
                GetManager.Profile = value
            End Set
        End Property
    End Class
End Namespace
