' Models fan curves as points that map a temperature to a fan speed, in two separate forms.
' ControlPoint, ProfileObj and NewProfileMgmt keep each profile as a sortable ArrayList of points.
' NewProfileMgmt finds profiles by name and holds a current-profile name and a bindable list of
' names. ProfileMgmt and Profile keep three profiles in a fixed array indexed by the ProfileType
' enum. Each profile has a six-slot FanControlPoint array where temperature 0 marks an empty slot,
' and ProfileMgmt edits those arrays in place through ByRef calls on Profile. The Custom and
' Silent presets carry the same numbers in both forms, while Extreme's differ.
Imports System.ComponentModel

<Serializable()>
Public Class ControlPoint
    Implements IComparable
    Private vFanSpeed As Byte
    Private vTemperature As Byte

    ''' <summary>
    ''' Arguments come temperature first, then fan speed, which is the reverse of
    ''' Profile.CreateControlPoint.
    ''' </summary>
    Public Sub New(ByVal temperature As Byte, ByVal fanSpeed As Byte)
        vFanSpeed = fanSpeed
        vTemperature = temperature
    End Sub

    ''' <summary>
    ''' Orders by temperature alone, so two points with equal temperature compare as equal whatever
    ''' their fan speeds. An argument that is not a ControlPoint fails the CType cast.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Return vTemperature.CompareTo(CType(obj, ControlPoint).Temperature)
    End Function

    Public Property FanSpeed() As Byte
        Get
            Return vFanSpeed
        End Get
        Set(ByVal value As Byte)
            vFanSpeed = value
        End Set
    End Property
    Public Property Temperature() As Byte
        Get
            Return vTemperature
        End Get
        Set(ByVal value As Byte)
            vTemperature = value
        End Set
    End Property
End Class

<Serializable()>
Public Class ProfileObj
    Private vName As String
    ''' <summary>
    ''' Set once here and never changed by Name, so DefaultName lets NewProfileMgmt map a renamed
    ''' profile back to its preset.
    ''' </summary>
    Private originalName As String
    ''' <summary>
    ''' Comes only from the constructor and Count. Adding or removing points does not update it, so
    ''' it can differ from ControlPoints.Count.
    ''' </summary>
    Private vControls As Byte
    Private vControlPoints As New ArrayList()

    Public Sub New(ByVal name As String, ByVal controls As Byte)
        vName = name
        originalName = name
        vControls = controls
        ' The three preset names get six fixed points each, in rising temperature, and controls is
        ' ignored for them.
        Select Case name
            Case "Custom"
                vControlPoints.Add(New ControlPoint(20, 25))
                vControlPoints.Add(New ControlPoint(32, 35))
                vControlPoints.Add(New ControlPoint(42, 60))
                vControlPoints.Add(New ControlPoint(46, 75))
                vControlPoints.Add(New ControlPoint(52, 90))
                vControlPoints.Add(New ControlPoint(60, 100))
            Case "Silent"
                vControlPoints.Add(New ControlPoint(20, 25))
                vControlPoints.Add(New ControlPoint(34, 25))
                vControlPoints.Add(New ControlPoint(44, 35))
                vControlPoints.Add(New ControlPoint(52, 55))
                vControlPoints.Add(New ControlPoint(58, 75))
                vControlPoints.Add(New ControlPoint(60, 100))
            Case "Extreme"
                vControlPoints.Add(New ControlPoint(20, 50))
                vControlPoints.Add(New ControlPoint(25, 50))
                vControlPoints.Add(New ControlPoint(30, 75))
                vControlPoints.Add(New ControlPoint(35, 75))
                vControlPoints.Add(New ControlPoint(55, 85))
                vControlPoints.Add(New ControlPoint(60, 100))
            Case Else
                ' Any other name gets controls points at fan speed 100, with temperatures from 20
                ' in steps of 5. For example, controls 3 gives temperatures 20, 25 and 30, and
                ' controls 0 leaves the list empty.
                For i As Byte = 4 To controls + 3
                    vControlPoints.Add(New ControlPoint(i * 5, 100))
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Replaces the point without sorting, so the caller must keep temperatures in order. An index
    ''' past the end throws.
    ''' </summary>
    Public Sub SetControlPoint(ByVal index As Byte, ByVal point As ControlPoint)
        vControlPoints.Item(index) = point
    End Sub

    ''' <summary>
    ''' Sorting after each add keeps rising temperature through CompareTo. For example, adding
    ''' temperature 38 to the Custom preset places it between 32 and 42.
    ''' </summary>
    Public Sub AddControlPoint(ByVal controlPoint As ControlPoint)
        vControlPoints.Add(controlPoint)
        vControlPoints.Sort()
    End Sub
    Public Sub RemoveControlPoint(ByVal index As Byte)
        vControlPoints.RemoveAt(index)
    End Sub

    Public Property Name() As String
        Get
            Return vName
        End Get
        Set(ByVal value As String)
            vName = value
        End Set
    End Property
    Public Property Count() As Byte
        Get
            Return vControls
        End Get
        Set(ByVal value As Byte)
            vControls = value
        End Set
    End Property
    ''' <summary>
    ''' The getter hands out the live list, so changes made through it skip the sort in
    ''' AddControlPoint.
    ''' </summary>
    Public Property ControlPoints() As ArrayList
        Get
            Return vControlPoints
        End Get
        Set(ByVal value As ArrayList)
            vControlPoints = value
        End Set
    End Property
    Public ReadOnly Property DefaultName()
        Get
            Return originalName
        End Get
    End Property
End Class

<Serializable()>
Public Class NewProfileMgmt
    Private vCurrentProfile As String
    Private vProfiles As New ArrayList
    Private vListofNames As BindingList(Of String)

    ''' <summary>
    ''' Starts with the three presets, each holding six points, and makes Custom current; the name
    ''' list is built from them.
    ''' </summary>
    Public Sub New()
        vProfiles.Add(New ProfileObj("Custom", 6))
        vProfiles.Add(New ProfileObj("Silent", 6))
        vProfiles.Add(New ProfileObj("Extreme", 6))
        vCurrentProfile = "Custom"
        MakeNameList()
    End Sub

    ''' <summary>
    ''' Builds a new BindingList rather than editing the old one. Anything still bound to the
    ''' previous NameList therefore keeps the old names, so call this again after renames or
    ''' replacements.
    ''' </summary>
    Public Sub MakeNameList()
        Dim list As New BindingList(Of String)
        For Each p As ProfileObj In vProfiles
            Debug.Print("Make name: " & p.Name)
            list.Add(p.Name)
        Next
        vListofNames = list

    End Sub

    Public Property Profile() As ProfileObj
        Get
            ' When no stored profile has the current name, a new Custom preset is returned. That
            ' preset is not in the list, so edits to it are not kept.
            Dim mProfile As New ProfileObj("Custom", 6)
            For Each p As ProfileObj In vProfiles
                If p.Name = vCurrentProfile Then
                    mProfile = p
                    Exit For
                End If
            Next
            Return mProfile
        End Get
        Set(ByVal value As ProfileObj)
            Debug.Print(vProfiles.IndexOf(value))
            For Each p As ProfileObj In vProfiles
                If p.Name = vCurrentProfile Then
                    vProfiles(vProfiles.IndexOf(p)) = value
                    Debug.Print("List name: " & vListofNames(2))
                    vCurrentProfile = value.Name
                    Debug.Print("I ran - " & p.Name)
                    Return
                End If
            Next
            Debug.Print("Warning: Profile not saved properly!")
        End Set
    End Property

    Public Property CurrentProfile() As String
        Get
            Return vCurrentProfile
        End Get
        Set(ByVal value As String)
            vCurrentProfile = value
        End Set
    End Property
    Public Property NameList() As BindingList(Of String)
        Get
            Return vListofNames
        End Get
        Set(ByVal value As BindingList(Of String))
            vListofNames = value
        End Set
    End Property
    ''' <summary>
    ''' Default property mapping a preset name to that profile's current name. For example, "Silent"
    ''' renamed to "Quiet" gives "Quiet"; names with no match give "Error".
    ''' </summary>
    Default Public ReadOnly Property ProfileName(ByVal oName As String)
        Get
            For Each p As ProfileObj In vProfiles
                If p.DefaultName = oName Then Return p.Name
            Next
            Return "Error"

        End Get
    End Property
    ''' <summary>
    ''' Works the other way from ProfileName, mapping a current name to its preset name, or to
    ''' "Error" when none matches.
    ''' </summary>
    Public ReadOnly Property GetDefaultName(ByVal name As String)
        Get
            For Each p As ProfileObj In vProfiles
                If p.Name = name Then Return p.DefaultName
            Next
            Return "Error"
        End Get
    End Property
End Class

<Serializable()>
Public Class ProfileMgmt
    Public Enum ProfileType As Byte
        Custom
        Silent
        Extreme
    End Enum
    Public Const NumberOfProfiles As Byte = 3

    Public CurrentProfile As ProfileType
    Public Profiles() As Profile
    ''' <summary>
    ''' Not saved, so after deserialization this is Nothing, because BinaryFormatter skips the
    ''' constructor and UpdateNames has not run.
    ''' </summary>
    <NonSerialized()> Public ProfileNames() As String

    ''' <summary>
    ''' ReDim with the count gives four slots, 0 to 3. Only the three enum slots are filled, so
    ''' index 3 stays Nothing in both arrays.
    ''' </summary>
    Sub New()
        ReDim ProfileNames(NumberOfProfiles)
        ReDim Profiles(NumberOfProfiles)

        Profiles(ProfileType.Custom) = New Profile()
        Profiles(ProfileType.Silent) = New Profile("Silent")
        Profiles(ProfileType.Extreme) = New Profile("Extreme")

        UpdateNames()
        CurrentProfile = ProfileType.Custom
    End Sub
    Private Sub UpdateNames()
        For i As Byte = 0 To NumberOfProfiles - 1
            ProfileNames(i) = Profiles(i).Name
        Next
    End Sub
    ''' <summary>
    ''' Renames the first profile with a matching name; an unmatched name only prints a debug
    ''' message. The names array is refreshed either way.
    ''' </summary>
    Public Sub ChangeProfileName(ByVal currentName As String, ByVal newName As String)
        Dim flagName As Boolean = False
        For i As Byte = 0 To NumberOfProfiles - 1
            If Profiles(i).Name = currentName Then
                Profiles(i).Name = newName
                flagName = True
                Exit For
            End If
        Next

        If flagName = False Then Debug.Print("ChangeProfileName (Error): Current name (" & currentName & ") not found")

        UpdateNames()
    End Sub
    ''' <summary>
    ''' The array element is passed ByRef, so CreateControlPoint writes straight into the profile's
    ''' Data. The sort then moves the point into temperature order, so pointNumber need not be its
    ''' final index.
    ''' </summary>
    Public Sub ChangePointValue(ByVal profileType As ProfileType, ByVal pointNumber As Byte, ByVal fanSpeed As Byte, ByVal temperature As Byte)
        Profiles(profileType).CreateControlPoint(Profiles(profileType).Data(pointNumber), fanSpeed, temperature)
        Sort(profileType)
    End Sub
    ''' <summary>
    ''' Orders points by rising temperature. A temperature of 0 marks an unused slot and ends
    ''' both loops, so filled points must come first with empty slots after them. All slots, 0 to
    ''' ControlPoints, are compared.
    ''' </summary>
    Private Sub Sort(ByVal profileType As ProfileType)
        Dim currentFanSpeed As Byte
        Dim currentTemperature As Byte
        ' Arrays are references, so the swaps below change the profile's Data directly, and the
        ' final assignment stores the same array.
        Dim Data() As Profile.FanControlPoint = Profiles(profileType).Data
        For currentPoint As Byte = 0 To Profile.ControlPoints - 1 'For every point in the control
            If Data(currentPoint).Temperature <> 0 Then
                For targetPoint As Byte = currentPoint + 1 To Profile.ControlPoints 'For my temp point, compare it to every other point in the array
                    If Data(targetPoint).Temperature <> 0 Then
                        ' Example: with temperatures 20, 45 and 32 in slots 0 to 2, the pass at
                        ' slot 1 finds 45 > 32 and swaps them, giving 20, 32, 45. Fan speeds move
                        ' together with their temperatures.
                        If Data(currentPoint).Temperature > Data(targetPoint).Temperature Then 'As soon as it finds a value that is larger than my base point, swap the values
                            currentTemperature = Data(currentPoint).Temperature
                            currentFanSpeed = Data(currentPoint).FanSpeed
                            Data(currentPoint).Temperature = Data(targetPoint).Temperature
                            Data(targetPoint).Temperature = currentTemperature
                            Data(currentPoint).FanSpeed = Data(targetPoint).FanSpeed
                            Data(targetPoint).FanSpeed = currentFanSpeed
                        End If
                    Else
                        Exit For
                    End If
                Next
            Else
                Exit For
            End If
        Next
        Profiles(profileType).Data = Data
    End Sub
    ''' <summary>
    ''' Counts the filled points, those with a nonzero temperature, and writes the new point
    ''' into the first slot after them. When all ControlPoints + 1 slots are filled the call does
    ''' nothing.
    ''' </summary>
    Public Sub AddPoint(ByVal profileType As ProfileType, ByVal fanSpeed As Byte, ByVal temperature As Byte)
        Dim NumberOfPoints As Byte = 0
        For Each p As Profile.FanControlPoint In Profiles(profileType).Data
            ' For a Byte, Nothing is 0, so empty slots are not counted. For example, Extreme has
            ' five filled slots, so the new point goes into slot 5 and is then sorted.
            If Not p.Temperature = Nothing Then NumberOfPoints += 1
        Next

        If NumberOfPoints > Profile.ControlPoints Then Exit Sub

        ChangePointValue(profileType, NumberOfPoints, fanSpeed, temperature)
        Debug.Print("Number: " & NumberOfPoints)
    End Sub
    ''' <summary>
    ''' The first and last filled points cannot be removed, so the curve keeps its end points.
    ''' Later points move down one slot, and the last slot, ControlPoints, is set to 0 to mark
    ''' it unused.
    ''' </summary>
    Public Sub RemovePoint(ByVal profileType As ProfileType, ByVal index As Byte)
        ' data is the same array as the profile's Data, so the shifts below change the profile
        ' without writing it back.
        Dim data() As Profile.FanControlPoint = Profiles(profileType).Data
        Dim lastPosition As Byte = Profile.ControlPoints
        Dim num As Byte = 0
        For Each p As Profile.FanControlPoint In Profiles(profileType).Data
            If Not p.Temperature = Nothing Then num += 1
        Next

        ' num - 1 is computed as Integer, so when num is 0 it compares against -1 instead of
        ' wrapping.
        If index = 0 Or index = num - 1 Then Exit Sub

        ' Example: Custom has six filled points, so indexes 0 and 5 are refused. Removing index 2
        ' copies slots 3 to 5 down into slots 2 to 4 and clears slot 5.
        For i As Byte = index To Profile.ControlPoints - 1
            data(i).Temperature = data(i + 1).Temperature
            data(i).FanSpeed = data(i + 1).FanSpeed
        Next

        data(lastPosition).Temperature = Nothing
        data(lastPosition).FanSpeed = Nothing

    End Sub

    ''' <summary>
    ''' Returns the index of the first point within 4 of both values, because both bounds are strict
    ''' with tol 5. It returns 255 when nothing matches or when either argument is 0. Example: on
    ''' Custom, temperature 42 with fan speed 60 passes over slots 0 and 1 and matches slot 2,
    ''' returning 2.
    ''' </summary>
    Public Function FindIndex(ByVal profileType As ProfileType, ByVal fanSpeed As Byte, ByVal temperature As Byte) As Byte
        Dim pos As Byte = 0
        Dim data() As Profile.FanControlPoint = Profiles(profileType).Data
        Dim tol As Integer = 5
        Dim iFlag As Boolean = False

        If Not temperature = Nothing And Not fanSpeed = Nothing Then
            For Each p As Profile.FanControlPoint In data
                ' tol is an Integer, so temperature - tol is computed as Integer: a temperature of
                ' 2 gives -3 instead of wrapping the Byte.
                If p.Temperature > (temperature - tol) And p.Temperature < (temperature + tol) Then
                    If p.FanSpeed > (fanSpeed - tol) And p.FanSpeed < (fanSpeed + tol) Then
                        iFlag = True
                        Exit For
                    End If
                End If
                pos += 1
            Next
            If iFlag = True Then Return pos
        End If
        Return 255
    End Function

    ''' <summary>
    ''' Edits the point in place through ByRef but, unlike ChangePointValue, does not re-sort. A new
    ''' temperature can therefore leave Data out of order.
    ''' </summary>
    Public Sub ChangeTemperatureValue(ByVal profileType As ProfileType, ByVal pointNumber As Byte, ByVal temperature As Byte)
        Profiles(profileType).ChangeTemperature(Profiles(profileType).Data(pointNumber), temperature)
    End Sub
    Public Sub ChangeFanSpeedValue(ByVal profileType As ProfileType, ByVal pointNumber As Byte, ByVal fanSpeed As Byte)
        Profiles(profileType).ChangeFanSpeed(Profiles(profileType).Data(pointNumber), fanSpeed)
    End Sub
    ''' <summary>
    ''' FanControlPoint is a structure, so the caller receives a copy, and changing it leaves the
    ''' profile untouched.
    ''' </summary>
    Public Function GetDataPoint(ByVal profileType As ProfileType, ByVal pointNumber As Byte) As Profile.FanControlPoint
        Return Profiles(profileType).GetControlPoint(pointNumber)
    End Function
End Class

<Serializable()>
Public Class Profile
    <Serializable()>
    Structure FanControlPoint
        Dim FanSpeed As Byte
        Dim Temperature As Byte
    End Structure

    ''' <summary>
    ''' This is the highest index, not the count: arrays dimensioned with it have six slots, 0 to 5.
    ''' </summary>
    <NonSerialized()> Public Const ControlPoints As Byte = 5
    Public Name As String
    Public Data() As FanControlPoint

    Sub New()
        Name = "Custom"
        Dim point(ControlPoints) As FanControlPoint
        CreateControlPoint(point(0), 25, 20)
        CreateControlPoint(point(1), 35, 32)
        CreateControlPoint(point(2), 60, 42)
        CreateControlPoint(point(3), 75, 46)
        CreateControlPoint(point(4), 90, 52)
        CreateControlPoint(point(5), 100, 60)
        Data = point
    End Sub

    Sub New(ByVal profileType As String)
        ' Slots left unwritten keep 0 in both fields, marking them empty; the Extreme preset fills
        ' only slots 0 to 4.
        Dim point(ControlPoints) As FanControlPoint
        Name = profileType

        Select Case profileType
            Case "Extreme"
                CreateControlPoint(point(0), 50, 20)
                CreateControlPoint(point(1), 75, 30)
                CreateControlPoint(point(2), 80, 40)
                CreateControlPoint(point(3), 90, 50)
                CreateControlPoint(point(4), 100, 60)
            Case "Silent"
                CreateControlPoint(point(0), 25, 20)
                CreateControlPoint(point(1), 25, 34)
                CreateControlPoint(point(2), 35, 44)
                CreateControlPoint(point(3), 55, 52)
                CreateControlPoint(point(4), 75, 58)
                CreateControlPoint(point(5), 100, 60)
            ' Any unrecognized type name falls back to the Custom preset and takes the name
            ' Custom.
            Case Else
                Name = "Custom"
                CreateControlPoint(point(0), 25, 20)
                CreateControlPoint(point(1), 35, 32)
                CreateControlPoint(point(2), 60, 42)
                CreateControlPoint(point(3), 75, 46)
                CreateControlPoint(point(4), 90, 52)
                CreateControlPoint(point(5), 100, 60)
        End Select
        Data = point

    End Sub

    ''' <summary>
    ''' Arguments come fan speed first, then temperature, and because obj is ByRef, passing an array
    ''' element writes into it. For example, point(1), 35, 32 stores temperature 32 with fan speed
    ''' 35.
    ''' </summary>
    Sub CreateControlPoint(ByRef obj As FanControlPoint, ByVal fanSpeed As Byte, ByVal temperature As Byte)
        obj.FanSpeed = fanSpeed
        obj.Temperature = temperature
    End Sub

    Function GetControlPoint(ByVal pointNumber As Byte) As FanControlPoint
        Return Data(pointNumber)
    End Function

    Sub ChangeTemperature(ByRef obj As FanControlPoint, ByVal temperature As Byte)
        obj.Temperature = temperature
    End Sub
    Sub ChangeFanSpeed(ByRef obj As FanControlPoint, ByVal fanSpeed As Byte)
        obj.FanSpeed = fanSpeed
    End Sub

End Class
