Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

''' <summary>
''' Three way switch control
''' </summary>
''' <remarks>This switch is made up of 3 separate text blocks. The texblocks are place in static positions in the controls region. </remarks>
Public Class ThreeStateSwitchControl
    Inherits System.Windows.Controls.Control
    ''' <summary>
    ''' Event that triggers when the switch positon has been changed, returns the switch position
    ''' </summary>
    ''' <remarks>Switch positions are defined in the ProfileType enum. </remarks>
    Public Shared ReadOnly SwitchPositionChangedEvent As System.Windows.RoutedEvent = EventManager.RegisterRoutedEvent("SwitchPositionChanged", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(ThreeStateSwitchControl))


    ''' <summary>
    ''' Read write text for extreme text field
    ''' </summary>
    ''' <remarks>Can be any string. Ideally a profile name. It is recomened that the size remain short </remarks>
    Public Shared ReadOnly ExtremeTextProperty As DependencyProperty = DependencyProperty.Register("ExtremeText", GetType(String), GetType(ThreeStateSwitchControl))

    ''' <summary>
    ''' Read write text for silent text field
    ''' </summary>
    ''' <remarks>Can be any string. Ideally a profile name. It is recomened that the size remain short</remarks>
    Public Shared ReadOnly SilentTextProperty As DependencyProperty = DependencyProperty.Register("SilentText", GetType(String), GetType(ThreeStateSwitchControl))

    ''' <summary>
    ''' Read write text for Custom text field
    ''' </summary>
    ''' <remarks>Can be any string. Ideally a profile name. It is recomened that the size remain short</remarks>
    Public Shared ReadOnly CustomTextProperty As DependencyProperty = DependencyProperty.Register("CustomText", GetType(String), GetType(ThreeStateSwitchControl))

    ''' <summary>
    ''' The default switch position on load
    ''' </summary>
    ''' <remarks>See Profiletype enum for the list of availbe switch positions</remarks>
    Public Shared ReadOnly KnobPositionProperty As DependencyProperty = DependencyProperty.Register("KnobPosition", GetType(ProfileMgmt.ProfileType), GetType(ThreeStateSwitchControl), New UIPropertyMetadata(ProfileMgmt.ProfileType.Extreme, AddressOf KnobPositionDefault))

    ''' <summary>
    ''' Sets the current switch positon of the control
    ''' </summary>
    ''' <remarks>Used for binding to a property.  Switch position are defined in the ProfileType enum.  </remarks>
    Public Shared ReadOnly CurrentSwitchPositionProperty As DependencyProperty = DependencyProperty.Register("CurrentSwitchPosition", GetType(ProfileMgmt.ProfileType), GetType(ThreeStateSwitchControl), New UIPropertyMetadata(ProfileMgmt.ProfileType.Custom, AddressOf CurrentSwitchPositionChanged))

    ' The angle of the default position, Custom, whose change callback does not run.
    Private _handleRotationTransform As New RotateTransform(-45)

    ''' <summary>
    ''' Event that triggers when the switch positon has been changed, returns the switch position
    ''' </summary>
    ''' <remarks>Switch positions are defined in the ProfileType enum.</remarks>
    Public Custom Event SwitchPositionChanged As RoutedEventHandler
        AddHandler(ByVal value As RoutedEventHandler)
            Me.AddHandler(SwitchPositionChangedEvent, value)
        End AddHandler

        RemoveHandler(ByVal value As RoutedEventHandler)
            Me.RemoveHandler(SwitchPositionChangedEvent, value)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Me.RaiseEvent(e)
        End RaiseEvent
    End Event

    Public Sub New()


    End Sub

    Public Sub OverrideDefaultStyleKey()
        DefaultStyleKeyProperty.OverrideMetadata(GetType(ThreeStateSwitchControl), New FrameworkPropertyMetadata(GetType(ThreeStateSwitchControl)))

    End Sub

    ''' <summary>
    ''' Read/write the current position of the switch
    ''' </summary>
    ''' <value></value>
    ''' <returns>profiletype</returns>
    ''' <remarks></remarks>
    Public Property CurrentSwitchPosition() As ProfileMgmt.ProfileType
        Get
            Return CType(GetValue(CurrentSwitchPositionProperty), Byte)
        End Get
        Set(ByVal value As ProfileMgmt.ProfileType)
            SetValue(CurrentSwitchPositionProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Returns a readwrite string for the extreme text value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExtremeText() As String
        Get
            Return CType(GetValue(ExtremeTextProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(ExtremeTextProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' returns a readwrite string for the Silent text value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SilentText() As String
        Get
            Return CType(GetValue(SilentTextProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(SilentTextProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Returns a readwrite string for the custom text value.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CustomText() As String
        Get
            Return CType(GetValue(CustomTextProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(CustomTextProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Readwrite the default start position of the switch
    ''' </summary>
    ''' <value></value>
    ''' <returns>Profile type</returns>
    ''' <remarks></remarks>
    Public Property KnobPosition() As ProfileMgmt.ProfileType
        Get
            Return CType(GetValue(KnobPositionProperty), ProfileMgmt.ProfileType)
        End Get
        Set(ByVal value As ProfileMgmt.ProfileType)
            SetValue(KnobPositionProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Function calls when the current switch is changed
    ''' </summary>
    ''' <param name="dpObj"></param>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Shared Sub CurrentSwitchPositionChanged(ByVal dpObj As DependencyObject, ByVal args As DependencyPropertyChangedEventArgs)
        Dim threeSwitch As ThreeStateSwitchControl = CType(dpObj, ThreeStateSwitchControl)
        Dim eventArg As New RoutedEventArgs(SwitchPositionChangedEvent)

        Select Case threeSwitch.CurrentSwitchPosition
            Case ProfileMgmt.ProfileType.Extreme
                threeSwitch._handleRotationTransform.Angle = 45
            Case ProfileMgmt.ProfileType.Silent
                threeSwitch._handleRotationTransform.Angle = 0
            Case ProfileMgmt.ProfileType.Custom
                threeSwitch._handleRotationTransform.Angle = -45
        End Select

        threeSwitch.RaiseEvent(eventArg)
    End Sub

    ''' <summary>
    ''' What happens when the KnobPosition is changed
    ''' </summary>
    ''' <param name="dpObj"></param>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Shared Sub KnobPositionDefault(ByVal dpObj As DependencyObject, ByVal args As DependencyPropertyChangedEventArgs)
        Dim threeSwitch As ThreeStateSwitchControl = CType(dpObj, ThreeStateSwitchControl)

        Select Case threeSwitch.KnobPosition
            Case ProfileMgmt.ProfileType.Extreme
                threeSwitch._handleRotationTransform.Angle = 45
            Case ProfileMgmt.ProfileType.Silent
                threeSwitch._handleRotationTransform.Angle = 0
            Case ProfileMgmt.ProfileType.Custom
                threeSwitch._handleRotationTransform.Angle = -45
        End Select
        threeSwitch.CurrentSwitchPosition = threeSwitch.KnobPosition

    End Sub


    Public Overrides Sub OnApplyTemplate()
        Dim handle As Shapes.Rectangle
        Dim txtCustom, txtExtreme, txtSilent As TextBlock


        MyBase.OnApplyTemplate()

        txtSilent = CType(GetTemplateChild("txtSilent"), TextBlock)
        If Not (txtSilent Is Nothing) Then
            AddHandler txtSilent.MouseLeftButtonDown, AddressOf txtSilent_MouseLeftButtonDown
        End If

        txtExtreme = CType(GetTemplateChild("txtExtreme"), TextBlock)
        If Not (txtExtreme Is Nothing) Then
            AddHandler txtExtreme.MouseLeftButtonDown, AddressOf txtExtreme_MouseLeftButtonDown
        End If

        txtCustom = CType(GetTemplateChild("txtCustom"), TextBlock)
        If Not (txtCustom Is Nothing) Then
            AddHandler txtCustom.MouseLeftButtonDown, AddressOf txtCustom_MouseLeftButtonDown
        End If

        handle = CType(GetTemplateChild("handle"), Shapes.Rectangle)
        If Not (handle Is Nothing) Then
            handle.RenderTransform = _handleRotationTransform
        End If

    End Sub

    Private Sub txtCustom_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
        _handleRotationTransform.Angle = -45
        CurrentSwitchPosition = ProfileMgmt.ProfileType.Custom
    End Sub


    Private Sub txtExtreme_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
        _handleRotationTransform.Angle = 45
        CurrentSwitchPosition = ProfileMgmt.ProfileType.Extreme
    End Sub


    Private Sub txtSilent_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
        _handleRotationTransform.Angle = 0
        CurrentSwitchPosition = ProfileMgmt.ProfileType.Silent
    End Sub
End Class
