''' <summary>
''' Tests profile handling at two levels: NewProfileMgmt hands out, replaces and renames whole
''' curves, ProfileObj builds and edits a single curve, and ProfileMgmt edits fixed six-slot point
''' arrays per profile type. The two helpers render points as "temperature:fan" text so that a whole
''' curve is checked with one string comparison.
''' </summary>
Public Class ProfileTests
    Private Const Custom As ProfileMgmt.ProfileType = ProfileMgmt.ProfileType.Custom
    Private Const Extreme As ProfileMgmt.ProfileType = ProfileMgmt.ProfileType.Extreme

    ''' <summary>
    ''' Takes an untyped ArrayList, so each item is cast to ControlPoint before formatting.
    ''' </summary>
    Private Shared Function Points(ByVal list As ArrayList) As String
        Return String.Join(" ", list.Cast(Of ControlPoint).Select(Function(p) p.Temperature & ":" & p.FanSpeed))
    End Function

    ''' <summary>
    ''' Reads the six-slot Data array of one profile type, free slots included.
    ''' </summary>
    Private Shared Function Curve(ByVal mgmt As ProfileMgmt, ByVal type As ProfileMgmt.ProfileType) As String
        Return String.Join(" ", mgmt.Profiles(type).Data.Select(Function(p) p.Temperature & ":" & p.FanSpeed))
    End Function

    <Fact>
    Public Sub TheManagerHandsOutTheCurrentCurveKeepsAReplacedOneAndMapsItsNames()
        Dim mgmt As New NewProfileMgmt
        Assert.Equal({"Custom", "Silent", "Extreme"}, mgmt.NameList)
        Assert.Equal("20:25 32:35 42:60 46:75 52:90 60:100", Points(mgmt.Profile.ControlPoints))

        Dim night As New ProfileObj("Silent", 6)
        night.Name = "Night"
        ' CurrentProfile picks the default-name slot that the next Profile assignment fills.
        mgmt.CurrentProfile = "Silent"
        mgmt.Profile = night
        Assert.Same(night, mgmt.Profile)
        ' The indexer maps a default name to its current display name, and GetDefaultName maps it
        ' back.
        Assert.Equal("Night", mgmt("Silent"))
        Assert.Equal("Silent", mgmt.GetDefaultName("Night"))
    End Sub

    <Fact>
    Public Sub UnknownProfileNamesGiveErrorAndAFreshCustomCurveThatIsNotKept()
        Dim mgmt As New NewProfileMgmt
        Assert.Equal({"Error", "Error"}, {mgmt("Quiet"), mgmt.GetDefaultName("Quiet")})
        mgmt.CurrentProfile = "Quiet"
        mgmt.Profile = New ProfileObj("Extreme", 6)
        Assert.Equal("Quiet", mgmt.CurrentProfile)
        Assert.Equal("Custom", mgmt.Profile.Name)
        ' An unknown current name makes every read build a new Custom curve, so two reads are
        ' different objects.
        Assert.NotSame(mgmt.Profile, mgmt.Profile)
        Assert.Equal("Custom", New Profile("Quiet").Name)
    End Sub

    <Fact>
    Public Sub AProfileCurveSortsAddedPointsAndAnOtherNameGetsFullSpeedPoints()
        Dim curve As New ProfileObj("Fan", 3)
        ' An unrecognised name yields the given number of points, 5 degrees apart from 20, all at
        ' fan 100.
        Assert.Equal("20:100 25:100 30:100", Points(curve.ControlPoints))
        curve.AddControlPoint(New ControlPoint(22, 40))
        ' After the insert, index 3 holds 30:100, so that point is removed.
        curve.RemoveControlPoint(3)
        Assert.Equal("20:100 22:40 25:100", Points(curve.ControlPoints))
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() curve.RemoveControlPoint(3))
        Assert.Empty(New ProfileObj("Fan", 0).ControlPoints)
    End Sub

    <Fact>
    Public Sub ProfileMgmtSortsChangedPointsAcrossAllSixSlots()
        Dim mgmt As New ProfileMgmt
        ' The fourth name slot stays Nothing.
        Assert.Equal({"Custom", "Silent", "Extreme", Nothing}, mgmt.ProfileNames)
        ' The point at index 5 becomes temperature 15, fan 10 and is sorted to the front, dropping
        ' 60:100.
        mgmt.ChangePointValue(Custom, 5, 10, 15)
        Assert.Equal("15:10 20:25 32:35 42:60 46:75 52:90", Curve(mgmt, Custom))
        mgmt.ChangeProfileName("Silent", "Night")
        ' Renaming a name that is not present changes nothing.
        mgmt.ChangeProfileName("Quiet", "Loud")
        Assert.Equal({"Custom", "Night", "Extreme", Nothing}, mgmt.ProfileNames)
    End Sub

    <Fact>
    Public Sub PointsAreAddedOnlyToAFreeSlotAndTheEndPointsCannotBeRemoved()
        Dim mgmt As New ProfileMgmt
        ' Custom already fills all six slots, so nothing is added.
        mgmt.AddPoint(Custom, 50, 44)
        Assert.Equal("20:25 32:35 42:60 46:75 52:90 60:100", Curve(mgmt, Custom))
        ' Extreme has a free slot, so temperature 55 with fan 95 is sorted in before 60:100.
        mgmt.AddPoint(Extreme, 95, 55)
        Assert.Equal("20:50 30:75 40:80 50:90 55:95 60:100", Curve(mgmt, Extreme))
        mgmt.RemovePoint(Extreme, 0)
        mgmt.RemovePoint(Extreme, 5)
        mgmt.RemovePoint(Extreme, 2)
        ' Indexes 0 and 5 are left alone; removing index 2 drops 40:80 and leaves 0:0 in the last
        ' slot.
        Assert.Equal("20:50 30:75 50:90 55:95 60:100 0:0", Curve(mgmt, Extreme))
    End Sub

    <Fact>
    Public Sub FindIndexMatchesAPointWithinFourOfBothValues()
        Dim mgmt As New ProfileMgmt
        ' Fan 64 and temperature 38 are each within 4 of point 2 (42:60).
        Assert.Equal(2, mgmt.FindIndex(Custom, 64, 38))
        ' Fan 65 is 5 away from 60, so no point matches and 255 is returned.
        Assert.Equal(255, mgmt.FindIndex(Custom, 65, 42))
        Assert.Equal(255, mgmt.FindIndex(Custom, 0, 42))
        Assert.Equal(255, mgmt.FindIndex(Custom, 3, 2))
    End Sub
End Class
