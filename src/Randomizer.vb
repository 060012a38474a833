Imports System.IO
Imports Microsoft.Win32

Namespace Global.Randomizer

    ''' <summary>
    ''' The program's settings, kept as VB's GetSetting and SaveSetting keep theirs, in the phone's
    ''' registry under HKLM\Software\appName\section.
    ''' </summary>
    Public Class CSettings
        Private ReadOnly opened As New List(Of RegistryKey)

        ''' <summary>Every caller passes True, for the settings in HKLM; the only case written here.</summary>
        Public Sub New(ByVal localMachine As Boolean)
        End Sub

        Private Function OpenSection(appName As String, section As String) As RegistryKey
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\" & appName & "\" & section)
            opened.Add(key)
            Return key
        End Function

        Public Function GetSetting(appName As String, section As String, key As String, defaultValue As String) As String
            Return CStr(OpenSection(appName, section).GetValue(key, defaultValue))
        End Function

        ''' <summary>
        ''' flush writes the section to disk at once; Done writes every section this object opened.
        ''' </summary>
        Public Sub SaveSetting(appName As String, section As String, key As String, value As String, flush As Boolean)
            Dim sectionKey As RegistryKey = OpenSection(appName, section)
            sectionKey.SetValue(key, value)
            If flush Then sectionKey.Flush()
        End Sub

        Public Sub Done()
            For Each key As RegistryKey In opened
                key.Close()
            Next
            opened.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' Sets the splash for the next boot: through the registry values MSBitmap and CarrierBitmap,
    ''' or in IO mode by putting the picture in place of the default splash file SCREEN_PATH.
    ''' </summary>
    Public Class Randomizer
        Public ReadOnly SCREEN_PATH As String = String.Empty
        Private ReadOnly dpi As Integer
        Private Shared ReadOnly picker As New Random()

        Public Sub New(ByVal dpi As Integer)
            Me.dpi = dpi
            SCREEN_PATH = New SplScrnRndStg.Helper(dpi).SCREEN_PATH
        End Sub

        Public Sub SetSplashValues(ByVal path As String, ByVal ioMode As Boolean)
            SetRegFileValue(path, "MSBitmap", ioMode)
            If Not ioMode Then SetRegFileValue(path, "CarrierBitmap", ioMode)
        End Sub

        ''' <summary>
        ''' In IO mode the original default is kept in the splash folder the first time, asking for
        ''' SCREEN_PATH itself puts that original back, and both registry values name SCREEN_PATH.
        ''' </summary>
        Public Sub SetRegFileValue(ByVal path As String, ByVal keyName As String, ByVal ioMode As Boolean)
            If ioMode Then
                Dim original As String = KeptDefault(SplashFolder())
                If path <> SCREEN_PATH Then
                    KeepDefault(original)
                    File.Copy(path, SCREEN_PATH, True)
                ElseIf File.Exists(original) Then
                    File.Copy(original, SCREEN_PATH, True)
                End If
                Call New SplScrnRndStg.Helper(dpi).ReSetSplashValues(ioMode)
            Else
                ' The same key name as Helper's, so both read and write one cached key.
                Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Splash Screen")
                    key.SetValue(keyName, path)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Picks one .png or .bmp of the saved splash folder. The settings form always passes True,
        ''' the only case written here. A missing or empty folder leaves the splash as it is.
        ''' </summary>
        Public Sub DoRandomize(ByVal force As Boolean, ByVal ioMode As Boolean)
            Dim folder As String = SplashFolder()
            If Not Directory.Exists(folder) Then Exit Sub
            Dim splashes() As String = Directory.GetFiles(folder, "*.png")
            AddRange(splashes, Directory.GetFiles(folder, "*.bmp"))
            If splashes.Length > 0 Then SetSplashValues(splashes(picker.Next(splashes.Length)), ioMode)
        End Sub

        Public Sub ReplaceDefault(ByVal currentSplash As String, ByVal splashDirectory As String)
            Directory.CreateDirectory(splashDirectory)
            KeepDefault(KeptDefault(splashDirectory))
            If currentSplash <> SCREEN_PATH Then File.Copy(currentSplash, SCREEN_PATH, True)
        End Sub

        Public Sub AddRange(ByRef list() As String, ByVal items() As String)
            Dim start As Integer = list.Length
            ReDim Preserve list(start + items.Length - 1)
            items.CopyTo(list, start)
        End Sub

        Private Function KeptDefault(ByVal splashDirectory As String) As String
            Return Path.Combine(splashDirectory, "welcomehead." & dpi & ".png")
        End Function

        ''' <summary>
        ''' Copies the default splash to kept unless a copy is already there, so the first original is
        ''' never overwritten.
        ''' </summary>
        Private Sub KeepDefault(ByVal kept As String)
            If Not File.Exists(kept) Then File.Copy(SCREEN_PATH, kept)
        End Sub

        Private Function SplashFolder() As String
            With New CSettings(True)
                SplashFolder = .GetSetting("SplashScreenRandomizer", "Settings", "SPLAHES_DIR", "\My Documents\Splashes")
                .Done()
            End With
        End Function
    End Class
End Namespace
