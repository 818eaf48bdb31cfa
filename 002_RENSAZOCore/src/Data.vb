Imports System.IO
Imports System.Windows


''' <summary>
''' Creates object to store all user settings, profiles and factory settings. Inintializes profiles to defaults
''' </summary>
''' <remarks>
''' Responsibility: 
''' -Creates and initializes objects for storing data
''' -Saves or loads User settings and profiles to disk
''' -Provides read/Write access to profile data between RENSAZO.Core and the DLL for RENSAZO.UI
''' 
''' This is the model layer to the UI (View)
''' </remarks>
Public Class Data
    '#Regions Structure        

#Region "Data Structures"
    <Serializable()> _
    Public Structure Color
        Dim Red As Byte
        Dim Green As Byte
        Dim Blue As Byte

        ''' <summary>
        ''' Structure that holds a color based on RGB.
        ''' </summary>
        ''' <param name="r">RED value</param>
        ''' <param name="g">GREEN vaule</param>
        ''' <param name="b">BLUE value</param>
        ''' <remarks>Function saves having to type all three values each time</remarks>
        Function SetColor(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte) As Color
            Dim clr As Color

            clr.Red = r
            clr.Green = g
            clr.Blue = b
            Return clr
        End Function
    End Structure

    <Serializable()> _
    Public Structure Settings
        Dim Application As Application
        Dim Profile As Profile
        Dim Light As Light
        Dim Notify As Notify
        Dim Graph As Graph
    End Structure

    <Serializable()> _
    Public Structure Application
        Dim CurrentSkin As Byte
        Dim InFahrenheit As Boolean
        Dim RunAtStartup As Boolean
        Dim RunMinimized As Boolean
        Dim EnableLog As Boolean
    End Structure

    <Serializable()> _
    Public Structure Graph
        Dim TimeScale As UInt16
        Dim Resolution As UInt16
    End Structure

    <Serializable()> _
    Public Structure Light
        Dim LightOn As Boolean
        Dim StrobeOn As Boolean
        Dim FadeToColor As Color
        Dim StartColor As Color
        Dim HighTempColor As Color
        Dim ThrobSequence As Byte
        Dim ThrobInterval As Byte
    End Structure

    <Serializable()> _
    Public Structure Notify
        Dim LiquidTemp As Byte
        Dim FanSpeed As UInt16
        Dim PumpSpeed As UInt16
        Dim EnableNotify As Boolean
    End Structure
#End Region

    '#Region Variables
    ''' <summary>
    ''' Holds all UI parameters in the settings structure
    ''' </summary>
    ''' <remarks></remarks>
    Public Profile As ProfileMgmt

    Private Const MaxProfileNumber As Byte = 255

    Private Const MaxNameLength As Byte = 25

    Private Const MaxControlPointNumber As Byte = 6

    '#Region Functions
    ''' <summary>
    ''' Initializes default color parameters for each profile
    ''' </summary>
    ''' <remarks>Reason for childing into another class use to the vreient use as data storage for the UI core. Profile is in this class because it needs to be accessible to the backup class. </remarks>
    Public Sub New(ByRef setting As Settings)
        'INITIALIZSE OBJECTS

        'Try to create objects
        Try
            Profile = New ProfileMgmt

            'Default Application settings
            setting.Application.CurrentSkin = 0

            setting.Application.RunAtStartup = False

            setting.Application.EnableLog = False

            setting.Application.InFahrenheit = False
            setting.Application.RunMinimized = False

            'Light settings
            setting.Light.FadeToColor = setting.Light.FadeToColor.SetColor(128, 128, 128)
            setting.Light.HighTempColor = setting.Light.HighTempColor.SetColor(255, 128, 128)
            setting.Light.LightOn = True
            setting.Light.StartColor = setting.Light.StartColor.SetColor(128, 255, 128)
            setting.Light.StrobeOn = False
            setting.Light.ThrobInterval = 0
            setting.Light.ThrobSequence = 0


            'Notify settings
            setting.Notify.EnableNotify = True
            setting.Notify.FanSpeed = 500
            setting.Notify.LiquidTemp = 60
            setting.Notify.PumpSpeed = 2500

            'Graph settings
            setting.Graph.TimeScale = 300
            setting.Graph.Resolution = 30

        Catch ex As Exception
            Debug.Print("InitializeSettings (Error): Failed to initialize settings!")
        End Try
    End Sub

    Public Sub SaveSettings(ByVal obj As Settings, ByVal fileName As String)
        'create serial object to save objects to binary file
        Dim serialObj As New Runtime.Serialization.Formatters.Binary.BinaryFormatter

        Try
            Using streamWriter As Stream = New FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.None)
                'Save information

                serialObj.Serialize(streamWriter, obj)
            End Using
        Catch ex As Exception
            Debug.Print("SaveSettings (error): Has thrown an exception! " & ex.Message)
            Throw New LCSException("Failed to save settings", ex.Message, DateTime.Now)
        End Try
    End Sub

    Public Sub LoadSettings(ByRef obj As Settings, ByVal fileName As String)
        'create serial object to load objects from binary file
        Dim serialObj As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ex As Exception

        Try
            Using streamReader As Stream = File.OpenRead(fileName)


                'Load information
                obj = CType(serialObj.Deserialize(streamReader), Settings)
            End Using
        Catch ex
        End Try
    End Sub

End Class
