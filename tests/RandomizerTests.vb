Imports System.IO
Imports Microsoft.Win32

''' <summary>The rules under the jobs: settings, the random pick, IO mode's kept original, file types.</summary>
Public Class RandomizerTests
    <Fact>
    Public Sub SettingsLiveInHKLMUnderAppAndSectionAndReachTheDisk()
        ' The registry lives under this process's own temporary root, so TestApp starts empty and
        ' the first read returns the fallback.
        Dim phone As New Phone()
        Dim settings As New Randomizer.CSettings(True)
        Assert.Equal("fallback", settings.GetSetting("TestApp", "Section", "KEY", "fallback"))
        ' flush True calls Flush on the section key, and the values.xml check below expects the
        ' value to be on disk already.
        settings.SaveSetting("TestApp", "Section", "KEY", "stored", True)
        settings.Done()
        ' Mono keeps each key as a lowercase folder holding a values.xml file.
        Dim values As String = Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "LocalMachine/software/testapp/section/values.xml")
        Assert.Contains("stored", File.ReadAllText(values))
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\TestApp\Section")
            Assert.Equal("stored", key.GetValue("KEY"))
        End Using
        ' A second CSettings object reads back what the first one stored.
        Assert.Equal("stored", New Randomizer.CSettings(True).GetSetting("TestApp", "Section", "KEY", "fallback"))
    End Sub

    <Fact>
    Public Sub RandomizeLeavesTheSplashWhenTheFolderHasNoPictureOrIsMissing()
        Dim phone As New Phone()
        Dim rnd As New Randomizer.Randomizer(96)
        ' In non-IO mode both MSBitmap and CarrierBitmap are set to SCREEN_PATH, which is the
        ' baseline here.
        rnd.SetSplashValues(Phone.SCREEN_PATH, False)
        File.WriteAllText(Path.Combine(Phone.SPLASHES, "notes.txt"), "not a picture")
        ' The folder holds only notes.txt, not a .png or .bmp, so the list of splashes is empty
        ' and nothing changes.
        rnd.DoRandomize(True, False)
        Assert.Equal(Phone.SCREEN_PATH, Phone.RegValue("MSBitmap"))
        Directory.Delete(Phone.SPLASHES, True)
        ' With the folder gone, DoRandomize exits before touching the registry.
        rnd.DoRandomize(True, False)
        Assert.Equal(Phone.SCREEN_PATH, Phone.RegValue("CarrierBitmap"))
    End Sub

    <Fact>
    Public Sub IOModeKeepsOnlyTheFirstOriginal()
        Dim phone As New Phone()
        Dim rnd As New Randomizer.Randomizer(96), kept As String = Path.Combine(Phone.SPLASHES, "welcomehead.96.png")
        ' Asking for SCREEN_PATH itself in IO mode only restores a kept copy if one exists; none
        ' does, so nothing is kept and the file stays gray.
        rnd.SetSplashValues(Phone.SCREEN_PATH, True)
        Assert.False(File.Exists(kept))
        Assert.Equal(Color.Gray.ToArgb(), Phone.Middle(Phone.SCREEN_PATH).ToArgb())
        Phone.Picture("red.png", 240, 320, Color.Red)
        Phone.Picture("blue.png", 240, 320, Color.Blue)
        rnd.SetSplashValues("red.png", True)
        ' KeepDefault copies only when no kept file exists. After red and then blue, the kept copy
        ' is therefore still the gray original.
        rnd.SetSplashValues("blue.png", True)
        Assert.Equal(Color.Blue.ToArgb(), Phone.Middle(Phone.SCREEN_PATH).ToArgb())
        Assert.Equal(Color.Gray.ToArgb(), Phone.Middle(kept).ToArgb())
        Assert.Equal(Phone.SCREEN_PATH, Phone.RegValue("MSBitmap"))
    End Sub

    <Fact>
    Public Sub CheckFileNamesTheImageTypeAndPooForAnythingElse()
        ' A dpi of 96 matches the welcomehead.96.png names used throughout.
        Dim hlp As New Global.SplScrnRndStg.Helper(96)
        Assert.Equal(".png", hlp.CheckFile("a.PNG"))
        Assert.Equal(".jpg", hlp.CheckFile("b.jpeg"))
        Assert.Equal(".tif", hlp.CheckFile("c.tif"))
        ' Any extension outside the accepted set, such as .tiff, is expected to come back as
        ' ".poo".
        Assert.Equal(".poo", hlp.CheckFile("d.tiff"))
    End Sub
End Class
