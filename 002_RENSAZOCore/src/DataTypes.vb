' Defines the application's stored settings and the object that saves and loads them. SharedData
' picks a settings folder and builds default AppSetup, Skin, Language, light and profile objects.
' LoadSettings can then replace these with the objects stored in Settings.lcs by BinaryFormatter,
' and SaveSettings writes the whole object back. Skin and Language fill their lists by scanning
' folders when they are built, so a freshly built copy reflects the disk. A loaded copy carries
' the lists that were saved with it. Fields marked NonSerialized, such as the folder paths, are
' not written and stay with the live object.
Imports System.IO
Imports System.Windows
<Serializable()>
Public Class AppSetup
    Public IsFahrenheit As Boolean
    Public IsRunAtStartup As Boolean
    Public IsRunMinimized As Boolean
    Public IsPWMFanControl As Boolean
    Public IsEnableLog As Boolean
    Public IsLiquidNotify As Boolean
    Public IsFanSpeedNotify As Boolean
    Public LiquidNotifyTemp As Byte
    Public LiquidNotifyTol As Byte
    Public FanSpeedNotifySpeed As Short
    Public FanSpeedNotifyTol As Short
    Public LogTime As Byte
    Public StatisticTime As Byte

    ''' <summary>
    ''' Every flag starts off except IsPWMFanControl. Nothing here limits the numeric fields, so a
    ''' later caller may store any value their type allows.
    ''' </summary>
    Public Sub New()
        IsFahrenheit = False
        IsRunAtStartup = False
        IsRunMinimized = False
        IsPWMFanControl = True
        IsEnableLog = False
        IsLiquidNotify = False
        IsFanSpeedNotify = False
        LiquidNotifyTemp = 60
        LiquidNotifyTol = 2
        FanSpeedNotifySpeed = 500
        FanSpeedNotifyTol = 100
        LogTime = 1
        StatisticTime = 5
    End Sub
End Class

<Serializable()>
Public Class Skin
    Private MyDefaultSkin As String
    Public NumberOfSkins As Integer
    Public ListofSkins As ArrayList
    ''' <summary>
    ''' This field is not saved, so a Skin read back by LoadSettings has this path as Nothing and
    ''' keeps the skin list stored with it.
    ''' </summary>
    <NonSerialized()> Private sPath As String

    ''' <summary>
    ''' The skin scan runs at once, so path must name an existing folder, with a Graphics subfolder
    ''' outside design mode. Otherwise Directory.GetFiles throws and the object is not built.
    ''' </summary>
    Public Sub New(ByVal path As String)
        sPath = path
        ListofSkins = Search4Skin()
        NumberOfSkins = ListofSkins.Count
        ' This is set after the scan, so the default is "Black" whether or not such a skin was
        ' found. CheckDefaultSkin is what reconciles it with the list.
        MyDefaultSkin = "Black"
    End Sub

    Property DefaultSkin() As String
        Get
            Return MyDefaultSkin
        End Get
        Set(ByVal value As String)
            MyDefaultSkin = value
        End Set
    End Property

    Public Function Search4Skin() As ArrayList
        Dim list As New ArrayList
        Dim skinPath As String
        ' In the designer the given path itself is searched; at run time its Graphics subfolder is
        ' searched.
        If System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            skinPath = sPath
        Else
            skinPath = sPath & Path.DirectorySeparatorChar & "Graphics"
            Debug.Print(sPath)
        End If
        ' Each DLL's file name without extension becomes a skin name, so Graphics\Black.dll gives
        ' "Black". Sorting afterwards puts the alphabetically first name at index 0.
        Dim sF As String() = Directory.GetFiles(skinPath, "*.dll")
        For Each s As String In sF
            Debug.Print(Path.GetFileNameWithoutExtension(s))
            list.Add(Path.GetFileNameWithoutExtension(s))
        Next
        list.Sort()
        Return list
    End Function

    ''' <summary>
    ''' Keeps the saved skin if it is still on disk. Otherwise it takes the first name in
    ''' sorted order, so the list needs at least one entry.
    ''' </summary>
    Public Sub CheckDefaultSkin()
        For Each s As String In ListofSkins
            If DefaultSkin = s Then Exit Sub
        Next
        DefaultSkin = ListofSkins.Item(0)
    End Sub

End Class

<Serializable()>
Public Class Language

    Private SystemCulture As String
    Private MyDefaultLanguage As String
    Private LanguageName As String
    Public ListOfLanguage As ArrayList
    Public ListOfNames As ArrayList
    Public NumberOfLanguages As Integer

    ''' <summary>
    ''' The folder scan runs first. Then DefaultLanguage is set to the thread's culture name through
    ''' the property, which also fills LanguageName. SystemCulture keeps that starting culture even
    ''' if DefaultLanguage changes later.
    ''' </summary>
    Public Sub New()
        Search4Languages()
        NumberOfLanguages = ListOfLanguage.Count
        DefaultLanguage = System.Threading.Thread.CurrentThread.CurrentCulture.Name
        SystemCulture = System.Threading.Thread.CurrentThread.CurrentCulture.Name
    End Sub

    ReadOnly Property SystemLanguage() As String
        Get
            Return SystemCulture
        End Get
    End Property
    ReadOnly Property LanguageFullName()
        Get
            Return LanguageName
        End Get

    End Property
    Public Property DefaultLanguage() As String
        Get
            Return MyDefaultLanguage
        End Get
        Set(ByVal value As String)
            MyDefaultLanguage = value
            LanguageName = GetLanguageName(value)
        End Set
    End Property

    Public Sub Search4Languages()
        ListOfLanguage = New ArrayList
        ListOfNames = New ArrayList
        Dim langPath As String
        ' In design mode the scan looks in a fixed build folder below the working directory;
        ' otherwise it uses the working directory itself.
        If System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            langPath = Environment.CurrentDirectory & Path.DirectorySeparatorChar & "ChillControlVI" & Path.DirectorySeparatorChar & "bin" & _
Path.DirectorySeparatorChar & "Debug"
        Else
            langPath = Environment.CurrentDirectory
        End If
        ' Any exception during the scan is swallowed, whether from listing folders or from
        ' CultureInfo rejecting a folder name. This means the language lists can end up empty.
        Try
            Dim a As Array
            For Each dir As String In Directory.GetDirectories(langPath)
                ' A subfolder counts as a language only if it holds at least one *.resources.dll.
                ' The last part of its path, such as de-DE, is stored as the code.
                If Not Directory.GetFiles(dir, "*.resources.dll").Length = 0 Then
                    a = Split(dir, Path.DirectorySeparatorChar)
                    ListOfLanguage.Add(a(a.Length - 1))
                    ListOfNames.Add(GetLanguageName(a(a.Length - 1)))
                End If
            Next
        Catch ex As Exception
        End Try
        ' Sorted together by name, so each name keeps its code at the same index.
        Dim names As Object() = ListOfNames.ToArray(), codes As Object() = ListOfLanguage.ToArray()
        Array.Sort(names, codes)
        ListOfNames = New ArrayList(names)
        ListOfLanguage = New ArrayList(codes)
    End Sub

    ''' <summary>
    ''' Applies MyDefaultLanguage to both CurrentCulture and CurrentUICulture of the calling thread
    ''' only; other threads keep their own cultures.
    ''' </summary>
    Public Sub ChangeLanguage()
        Dim newCulture As New System.Globalization.CultureInfo(MyDefaultLanguage)
        System.Threading.Thread.CurrentThread.CurrentCulture = newCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = newCulture
    End Sub

    ''' <summary>
    ''' Returns the first word of the culture's English name: de-DE has "German (Germany)", so this
    ''' gives "German". A code CultureInfo does not know makes it throw.
    ''' </summary>
    Private Function GetLanguageName(ByVal languageCode As String)
        Dim a As Array

        Dim lang As New System.Globalization.CultureInfo(languageCode)
        a = lang.EnglishName.Split(New Char() {" "c})
        Return a(0)
    End Function

    ''' <summary>
    ''' Looks up a code by display name. When several codes share a name, as en-US and en-GB both
    ''' give "English", the first one in the list wins. A name not in the list gives index -1, which
    ''' makes the ArrayList indexer throw.
    ''' </summary>
    Public Function GetLanguageCode(ByVal language As String) As String
        Dim i = ListOfNames.IndexOf(language)
        Return ListOfLanguage(i)
    End Function
End Class

<Serializable()>
Public Class SharedData
    <NonSerialized()> Private sPath As String
    ''' <summary>
    ''' Only this fixed name is read and written, yet Search4Settings, and so IsPresent, reports
    ''' true for any .lcs file in the folder.
    ''' </summary>
    <NonSerialized()> Private FileName As String = "Settings.lcs"
    <NonSerialized()> Private IsAvailable As Boolean
    Public LightSettings As Light
    Public AppSettings As AppSetup
    Public ProfileSettings As NewProfileMgmt
    Public SkinSettings As Skin
    Public LanguageSettings As Language

    ReadOnly Property IsPresent()
        Get
            Return IsAvailable
        End Get
    End Property

    ''' <summary>
    ''' Chooses the settings folder, records whether a settings file exists, then builds fresh
    ''' defaults; nothing is loaded until LoadSettings runs. With a debugger attached or in the
    ''' designer, the working directory is used. Otherwise it uses a folder under
    ''' LocalApplicationData named after the assembly that called this constructor, creating that
    ''' folder if missing.
    ''' </summary>
    Public Sub New(ByVal path As String)
        Dim [NameSpace] As String = Reflection.Assembly.GetCallingAssembly.GetName.Name

        If (Debugger.IsAttached Or System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject())) Then
            sPath = Environment.CurrentDirectory
        Else
            sPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & System.IO.Path.DirectorySeparatorChar & [NameSpace]
            If Not Directory.Exists(sPath) Then Directory.CreateDirectory(sPath)
        End If

        ' The check runs before any default objects exist, so the flag only tells whether a file
        ' was on disk at construction.
        IsAvailable = Search4Settings()
        LightSettings = New Light()
        AppSettings = New AppSetup()
        ProfileSettings = New NewProfileMgmt
        ' path goes only to Skin, which searches it for skins; it is separate from sPath, the
        ' settings folder.
        SkinSettings = New Skin(path)
        LanguageSettings = New Language()
    End Sub
    ''' <summary>
    ''' Runs the same steps as the first constructor.
    ''' </summary>
    Public Sub New(ByVal path As String, ByVal type As DataType)
        Dim [NameSpace] As String = Reflection.Assembly.GetCallingAssembly.GetName.Name

        If (Debugger.IsAttached Or System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject())) Then
            sPath = Environment.CurrentDirectory
        Else
            sPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & System.IO.Path.DirectorySeparatorChar & [NameSpace]
            If Not Directory.Exists(sPath) Then Directory.CreateDirectory(sPath)
        End If

        IsAvailable = Search4Settings()
        LightSettings = New Light()
        AppSettings = New AppSetup()
        ProfileSettings = New NewProfileMgmt()
        SkinSettings = New Skin(path)
        LanguageSettings = New Language()
    End Sub

    Public Function Search4Settings() As Boolean
        ' True when the folder holds at least one .lcs file, whatever its name.
        Dim sF As String() = Directory.GetFiles(sPath, "*.lcs")
        If Not sF.Length = 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' FileMode.Create replaces any earlier file, and the whole object graph is written except
    ''' NonSerialized fields. Any failure is printed and rethrown as LCSException, carrying the
    ''' message and the current time.
    ''' </summary>
    Public Sub SaveSettings()
        Dim sFilePath As String = sPath & Path.DirectorySeparatorChar & FileName
        Try
            Dim myWriter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            Using FStream As Stream = New FileStream(sFilePath, FileMode.Create, FileAccess.Write, FileShare.None)
                myWriter.Serialize(FStream, Me)
            End Using

        Catch ex As Exception
            Debug.Print("ZENMEVO failed to save settings (error): " & ex.Message)
            Throw New LCSException("ZENMEVO faild to save settings", ex.Message, DateTime.Now)
        End Try

    End Sub
    ''' <summary>
    ''' Deserializes a complete SharedData, then copies its five settings objects onto this
    ''' instance, so this object's folder, file name and IsPresent stay unchanged. A missing file
    ''' makes FileMode.Open fail, and that failure is rethrown as LCSException.
    ''' </summary>
    Public Sub LoadSettings()
        Try
            Dim myReader As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            Dim FSetting As SharedData
            Dim sFilePath As String = sPath & Path.DirectorySeparatorChar & FileName
            Using FStream As Stream = New FileStream(sFilePath, FileMode.Open, FileAccess.Read)
                ' BinaryFormatter does not run constructors, so the loaded Skin and Language keep
                ' their saved lists instead of rescanning the disk.
                FSetting = CType(myReader.Deserialize(FStream), SharedData)
            End Using
            AppSettings = FSetting.AppSettings
            ProfileSettings = FSetting.ProfileSettings
            LightSettings = FSetting.LightSettings
            SkinSettings = FSetting.SkinSettings
            LanguageSettings = FSetting.LanguageSettings
        Catch ex As Exception
            Debug.Print("ZENMEVO failed to load settings (error): " & ex.Message)
            Throw New LCSException("Failed to load settings", ex.Message, Date.Now)
        End Try
    End Sub
End Class
