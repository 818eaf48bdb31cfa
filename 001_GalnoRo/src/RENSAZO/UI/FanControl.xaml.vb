' Lets the user edit a fan curve on a chart, where each point maps a temperature (argument) to a
' fan speed (value). The constructor binds the profile selector to a FanControls object and fills
' the series from the current profile in application settings, converting temperatures to
' Fahrenheit when that setting is on. Mouse handlers drag, add and remove points while keeping
' them ordered and apart, and SelectedPoint carries a drag from mouse down to mouse up. Save
' converts the points back to Celsius control points, stores them through FanControls, replaces
' the application's profile settings and sends them. Reset does the same with default points and
' redraws.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Runtime.CompilerServices
Imports DevExpress.Xpf.Charts
Imports RENSAZO.Core
Imports RENSAZO.ZENMEVO
Imports System.ComponentModel

Namespace RENSAZO.UI
   
   Partial Public Class FanControl
      Inherits Page

      ''' <summary>
      ''' Reassigned in the constructor to the diagram and series declared on the page, so edits act
      ''' on the displayed chart.
      ''' </summary>
      Private Diagram As XYDiagram2D = New XYDiagram2D()
      Private FanSeries As LineSeries2D = New LineSeries2D()
      ''' <summary>
      ''' Point being dragged; it is Nothing outside a drag, which makes MouseMove do nothing.
      ''' </summary>
      Private SelectedPoint As SeriesPoint = Nothing
      Private profile As ProfileObj
      Public popUpFrame As PopupWindow
      ''' <summary>
      ''' Minimum distance, in diagram units after rounding to Integer, that a moved or inserted
      ''' point must keep from its neighbours.
      ''' </summary>
      Private buffRadius As Integer = 1

      Private localProfileMgmt As NewProfileMgmt
      Private localProfile As ProfileObj

      '-------------------------------------
      Public fanControlObj As New FanControls

      Public Sub New()

         ' This call is required by the designer.
         InitializeComponent()

         ' LoadCurrentProfile reads from localProfileMgmt, so this assignment must come first.
         localProfileMgmt = MyApplication.AppSettings.ProfileSettings
         LoadCurrentProfile()

         ' Create the binding to the FanControls object's NameList property.
         Dim myBinding As New Binding("NameList")
         myBinding.Source = fanControlObj
         myBinding.Mode = BindingMode.OneWay
         ProfileSelectBox.SetBinding(ItemsControl.ItemsSourceProperty, myBinding)

         ' Two-way with a PropertyChanged trigger, so choosing a profile in the box writes
         ' SelectedProfile at once.
         Dim SelectedBinding As New Binding("SelectedProfile")
         SelectedBinding.Source = fanControlObj
         SelectedBinding.Mode = BindingMode.TwoWay
         SelectedBinding.UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged
         ProfileSelectBox.SetBinding(Primitives.Selector.SelectedItemProperty, SelectedBinding)

         ' Must follow InitializeComponent, because the chart and series it takes are created
         ' there.
         Diagram = FanControlChart.Diagram
         FanSeries = FanControlSeries
         UpdateDiagram()
      End Sub

      ''' <summary>
      ''' Re-reads the settings object because save and reset replace it; without this the chart
      ''' would keep showing the old profile.
      ''' </summary>
      Private Sub UpdateProfile()
         ' Update Local monitor obj
         localProfileMgmt = MyApplication.AppSettings.ProfileSettings
         ' Update Local profile obj
         localProfile = localProfileMgmt.Profile
      End Sub

      Private Sub CreateSeries()
         UpdateProfile()

         ' BeginInit and EndInit batch the clear-and-refill into one update.
         FanSeries.BeginInit()
         FanSeries.Label = FanSeries.Label
         FanSeries.Points.Clear()
         For Each point As ControlPoint In localProfile.ControlPoints
            If MyApplication.AppSettings.AppSettings.IsFahrenheit Then
               ' CUInt rounds the converted temperature to a whole number; a negative result would
               ' raise OverflowException.
               FanSeries.Points.Add(New SeriesPoint(CUInt(Core.Functions.Celsius2Fahrenheit(point.Temperature)), point.FanSpeed))
            Else
               FanSeries.Points.Add(New SeriesPoint(point.Temperature, point.FanSpeed))
            End If
         Next
         FanSeries.UpdateLayout()
         FanSeries.EndInit()
      End Sub

      Sub UpdateDiagram()
         Diagram.BeginInit()
         CreateSeries()
         Diagram.EndInit()
      End Sub

      Private Sub LoadCurrentProfile()
         localProfile = localProfileMgmt.Profile
      End Sub

      Private Sub TestFanSpeed_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles TestFanSpeed.Click
         popUpFrame = New PopupWindow(New FanControlPopup())

         ' Manual mode is switched on before ShowDialog, which blocks until the popup closes; this
         ' handler does not switch it back.
         popUpFrame.Owner = MyApplication.hFrame
         ' Change to manual mode
         MyApplication.TxData.Manual = True
         popUpFrame.ShowDialog()
      End Sub

      Private Sub FanControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
         If SelectedPoint Is Nothing Then
            Exit Sub
         End If

         ' Converts the cursor to chart coordinates: NumericalArgument is temperature and
         ' NumericalValue is fan speed.
         Dim chart As ChartControl = CType(sender, ChartControl)
         Dim chartDiagram As XYDiagram2D = chart.Diagram
         Dim dc As DiagramCoordinates = chartDiagram.PointToDiagram(e.GetPosition(chart))
         Dim currentSeriesPoint As Integer = FanSeries.Points.IndexOf(SelectedPoint)

         ' The first point may only move vertically, between 25 and the next point's speed. The
         ' last point is fixed. Middle points move in both axes but stay inside the box formed by
         ' their neighbours, so the curve stays ordered.
         Select Case currentSeriesPoint
            Case 0 'Highest 
               Dim nextPoint As SeriesPoint = FanSeries.Points(1)
               ' The Double distance is rounded into an Integer, so with buffRadius 1 a distance
               ' of 0.4 becomes 0 and the move is rejected.
               Dim xdisNext As Integer = Math.Sqrt((dc.NumericalValue - nextPoint.Value) ^ 2 + (dc.NumericalArgument - nextPoint.Argument) ^ 2)
               If 25 <= dc.NumericalValue And dc.NumericalValue <= nextPoint.Value And xdisNext >= buffRadius Then
                  SelectedPoint.Value = dc.NumericalValue
               End If
            ' Empty case: the last point never moves.
            Case FanSeries.Points.Count - 1 'Last Always OK
            Case Else 'Mid
               Dim nextPoint As SeriesPoint = FanSeries.Points(currentSeriesPoint + 1)
               Dim prevPoint As SeriesPoint = FanSeries.Points(currentSeriesPoint - 1)
               Dim xdisNext As Integer = Math.Sqrt((dc.NumericalValue - nextPoint.Value) ^ 2 + (dc.NumericalArgument - nextPoint.Argument) ^ 2)
               Dim xdisPrev As Integer = Math.Sqrt((dc.NumericalValue - prevPoint.Value) ^ 2 + (dc.NumericalArgument - prevPoint.Argument) ^ 2)

               ' Check the position against the neighbouring points
               If prevPoint.Value <= dc.NumericalValue And dc.NumericalValue <= nextPoint.Value And Math.Min(xdisNext, xdisPrev) >= buffRadius And _
                           prevPoint.Argument <= dc.NumericalArgument And dc.NumericalArgument <= nextPoint.Argument And
                           Math.Min(xdisNext, xdisPrev) >= buffRadius Then

                  ' Example: with neighbours at (40, 30) and (60, 50) as (temperature, speed), a
                  ' drag to (50, 40) is accepted, but one to (65, 40) is rejected because 65
                  ' exceeds 60.
                  SelectedPoint.Value = dc.NumericalValue
                  SelectedPoint.Argument = dc.NumericalArgument
               End If
         End Select
      End Sub

      Private Sub FanControl_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
         Dim chart As ChartControl = CType(sender, ChartControl)
         Dim hi As ChartHitInfo = chart.CalcHitInfo(e.GetPosition(chart))

         If hi.InSeries Then
            ' Marking the press handled keeps it from routing further once a series point is hit.
            e.Handled = True
            SelectedPoint = hi.SeriesPoint
         End If
      End Sub

      Private Sub FanControl_MouseUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
         ' Ends any drag, because a release anywhere clears the selection.
         SelectedPoint = Nothing
      End Sub

      Private Sub FanControl_MouseRight(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
         Dim chart As ChartControl = CType(sender, ChartControl)
         Dim hi As ChartHitInfo = chart.CalcHitInfo(e.GetPosition(chart))

         If hi.InSeries Then
            Debug.Print("Case: " & FanSeries.Points.IndexOf(hi.SeriesPoint))
            Dim currentSeriesPoint As Integer = FanSeries.Points.IndexOf(hi.SeriesPoint)

            ' The first and last points cannot be removed, so the curve always keeps its end
            ' points.
            Select Case currentSeriesPoint
               Case 0 'Highest 
               Case FanSeries.Points.Count - 1 'Last Always OK
               Case Else 'Mid
                  FanSeries.Points.Remove(hi.SeriesPoint)
            End Select
         End If
      End Sub

      Private Sub FanControl_MouseDouble(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
         Dim chart As ChartControl = CType(sender, ChartControl)
         Dim hi As ChartHitInfo = chart.CalcHitInfo(e.GetPosition(chart))

         If hi.InSeries Then
            ' Stop if max point reach
            If FanSeries.Points.Count >= 6 Then Exit Sub
            ' The six-point cap above is checked before any coordinates are computed.
            Dim chartDiagram As XYDiagram2D = CType(chart.Diagram, XYDiagram2D)
            Dim dc As DiagramCoordinates = chartDiagram.PointToDiagram(e.GetPosition(chart))

            Dim insertPoint As New SeriesPoint
            insertPoint.Value = dc.NumericalValue
            insertPoint.Argument = dc.NumericalArgument
            Dim i As Integer = 0
            ' i becomes the index of the first point whose argument, rounded by CUInt, is at least
            ' the new one. For example, arguments 30, 50 and 70 with a click at 55 give i = 2.
            For Each p As SeriesPoint In FanSeries.Points
               If insertPoint.Argument <= CUInt(p.Argument) Then
                  Exit For
               End If
               i += 1
            Next

            Debug.Print(i)

            ' An i of 0 or Count would place the point before the first or after the last, so only
            ' insertions between existing points are made.
            Select Case i
               Case 0 'Highest 
               Case FanSeries.Points.Count 'Last Always OK
               Case Else 'Mid
                  Dim nextPoint As SeriesPoint = FanSeries.Points(i)
                  Dim prevPoint As SeriesPoint = FanSeries.Points(i - 1)
                  Dim xdisNext As Integer = Math.Sqrt((dc.NumericalValue - nextPoint.Value) ^ 2 + (dc.NumericalArgument - nextPoint.Argument) ^ 2)
                  Dim xdisPrev As Integer = Math.Sqrt((dc.NumericalValue - prevPoint.Value) ^ 2 + (dc.NumericalArgument - prevPoint.Argument) ^ 2)

                  Debug.Print(Math.Min(xdisNext, xdisPrev))
                  ' The rounded distance to the nearer neighbour must reach buffRadius. The new
                  ' point's speed is taken exactly as clicked.
                  If Math.Min(xdisNext, xdisPrev) >= buffRadius Then
                     ' Don't insert too close points
                     FanSeries.Points.Insert(i, insertPoint)
                     FanSeries.UpdateLayout()
                  End If

            End Select
         End If
      End Sub

      Public Sub SaveProfileButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles SaveProfileButton.Click

         Dim controlPointArray As ArrayList = New ArrayList
         ' Convert Array to Control point
         For Each point As SeriesPoint In FanSeries.Points
            If MyApplication.AppSettings.AppSettings.IsFahrenheit Then
               ' Fahrenheit arguments are converted back to Celsius first. CType to SByte rounds
               ' and raises OverflowException outside -128 to 127.
               controlPointArray.Add(New ControlPoint(CType(Functions.Fahrenheit2Celsius(CType(point.Argument, Single)), SByte), CType(point.Value, SByte)))
            Else
               controlPointArray.Add(New ControlPoint(CType(point.Argument, SByte), CType(point.Value, SByte)))
            End If

         Next
         ' Pads the list to at least five entries with (0, 0) points; lists of five or more are
         ' left as they are.
         While controlPointArray.Count < 5
            controlPointArray.Add(New ControlPoint(0, 0))
         End While

         ' Set object
         localProfile.Name = ProfileSelectBox.Text
         localProfile.ControlPoints = controlPointArray

         ' Hands the edited profile to FanControls, and the next line replaces its name list with
         ' an empty one.
         fanControlObj.SaveProfile = localProfile

         fanControlObj.NameList = New BindingList(Of String)

         ' init and set knobs
         MyApplication.AppSettings.ProfileSettings = fanControlObj.GetManager
         ' After the settings are replaced, all three knob names are set to the same "Trigger"
         ' string.
         MyApplication.hFrame.KnobControl.ExtremeName = "Trigger"
         MyApplication.hFrame.KnobControl.SilentName = "Trigger"
         MyApplication.hFrame.KnobControl.CustomName = "Trigger"
         ' Sends the new profile data. Reset does not make this call.
         MyApplication.SendProfileData()
      End Sub

      Public Sub ResetToDefaultProfile_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ResetToDefaultProfile.Click
         ' Two separate default profiles are built from DefaultName and 5; the name comes from one
         ' and the points from the other.
         localProfile.Name = New ProfileObj(localProfile.DefaultName, 5).Name
         localProfile.ControlPoints = New ProfileObj(localProfile.DefaultName, 5).ControlPoints
         fanControlObj.SaveProfile = localProfile
         fanControlObj.NameList = New BindingList(Of String)

         ' init and set knobs
         MyApplication.AppSettings.ProfileSettings = fanControlObj.GetManager
         MyApplication.hFrame.KnobControl.ExtremeName = "Trigger"
         MyApplication.hFrame.KnobControl.SilentName = "Trigger"
         MyApplication.hFrame.KnobControl.CustomName = "Trigger"
         ' Redraws from MyApplication.AppSettings.ProfileSettings, which now holds the object
         ' returned by GetManager, so the chart shows that object's profile.
         UpdateDiagram()
      End Sub

   End Class


End Namespace
