Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The jobs of the settings form, each started as the start command starts it.</summary>
Public Class SettingsFormTests
    ''' <summary>
    ''' Kept is KeptDefault's path: the splash folder combined with "welcomehead." &amp; dpi &amp;
    ''' ".png", where dpi is 96.
    ''' </summary>
    Private Shared ReadOnly Kept As String = Path.Combine(Phone.SPLASHES, "welcomehead.96.png")

    <Fact>
    Public Sub StartShowsTheDefaultSplashBesideNextBoot()
        Dim phone As New Phone()
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            ' The preview shows the gray picture the Phone constructor drew. With the settings
            ' value cleared, txtPath shows the default SPLAHES_DIR.
            Assert.Equal(Color.Gray.ToArgb(), Phone.Shown(form, "picNextBoot").ToArgb())
            Assert.Equal(Phone.SPLASHES, Phone.Find(Of TextBox)(form, "txtPath").Text)
        End Using
    End Sub

    <Fact>
    Public Sub RandomizeShowsPicturesOfTheSplashFolderAndUseDefaultTheDefault()
        Dim phone As New Phone()
        ' Only .png and .bmp files are picked, so notes.txt can never appear among the colours.
        Dim colors As Color() = {Color.Red, Color.Blue, Color.Lime}
        Phone.Picture(Path.Combine(Phone.SPLASHES, "red.png"), 240, 320, Color.Red)
        Phone.Picture(Path.Combine(Phone.SPLASHES, "blue.bmp"), 240, 320, Color.Blue)
        Phone.Picture(Path.Combine(Phone.SPLASHES, "lime.png"), 240, 320, Color.Lime)
        File.WriteAllText(Path.Combine(Phone.SPLASHES, "notes.txt"), "not a picture")
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Dim seen As New HashSet(Of Integer)
            ' With three pictures picked at random, 30 clicks make it very unlikely that only one
            ' colour is seen, which is what seen.Count > 1 needs.
            For i As Integer = 1 To 30
                Phone.Click(form, "btnRandom")
                seen.Add(Phone.Shown(form, "picNextBoot").ToArgb())
                ' In non-IO mode SetSplashValues writes the same path to both values.
                Assert.Equal(Phone.RegValue("MSBitmap"), Phone.RegValue("CarrierBitmap"))
            Next
            Assert.Subset(New HashSet(Of Integer)(colors.Select(Function(c) c.ToArgb())), seen)
            Assert.True(seen.Count > 1)

            ' Use Default is expected to bring back the gray preview, set MSBitmap to SCREEN_PATH
            ' and check chkSingle.
            Phone.Click(form, "btnReset")
            Assert.Equal(Color.Gray.ToArgb(), Phone.Shown(form, "picNextBoot").ToArgb())
            Assert.Equal(Phone.SCREEN_PATH, Phone.RegValue("MSBitmap"))
            Assert.True(Phone.Find(Of CheckBox)(form, "chkSingle").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub IOModeRandomizeReplacesTheDefaultFileAndUseDefaultPutsItBack()
        Dim phone As New Phone()
        Phone.Picture(Path.Combine(Phone.SPLASHES, "red.png"), 240, 320, Color.Red)
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Phone.Click(form, "btnRandom")
            ' IO mode is switched on inside Import/Multi and applied when Custom presses Done.
            Phone.Custom(form, Sub(custom) Phone.Find(Of CheckBox)(custom, "chkIOMode").Checked = True)
            ' red.png is the only picture, so the pick is certain. In IO mode the gray original is
            ' kept first, then red is copied over SCREEN_PATH.
            Phone.Click(form, "btnRandom")
            Assert.Equal(Color.Red.ToArgb(), Phone.Middle(Phone.SCREEN_PATH).ToArgb())
            Assert.Equal(Color.Gray.ToArgb(), Phone.Middle(Kept).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), Phone.Shown(form, "picNextBoot").ToArgb())
            Assert.Equal(Phone.SCREEN_PATH, Phone.RegValue("MSBitmap"))
            ' In IO mode both registry values name SCREEN_PATH, and the picture itself changes
            ' instead.
            Assert.Equal(Phone.SCREEN_PATH, Phone.RegValue("CarrierBitmap"))

            ' Asking for SCREEN_PATH in IO mode copies the kept original back over it.
            Phone.Click(form, "btnReset")
            Assert.Equal(Color.Gray.ToArgb(), Phone.Middle(Phone.SCREEN_PATH).ToArgb())
            Assert.Equal(Color.Gray.ToArgb(), Phone.Shown(form, "picNextBoot").ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceDefaultKeepsTheOriginalAndTakesTheShownPictureWhenConfirmed()
        Dim phone As New Phone()
        Phone.Picture(Path.Combine(Phone.SPLASHES, "red.png"), 240, 320, Color.Red)
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            ' Cancel on the confirmation leaves everything as it is, so no kept copy is made.
            Phone.Reply(DialogResult.Cancel)
            Phone.Click(form, "btnReplace")
            Assert.False(File.Exists(Kept))
            Assert.Contains(Phone.Messages, Function(m) m.Contains("'welcomehead.96.png'"))

            Phone.Click(form, "btnRandom")
            Phone.Reply(DialogResult.OK)
            Phone.Click(form, "btnReplace")
            ' ReplaceDefault keeps the gray original first, then copies the shown red picture over
            ' SCREEN_PATH.
            Assert.Equal(Color.Gray.ToArgb(), Phone.Middle(Kept).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), Phone.Middle(Phone.SCREEN_PATH).ToArgb())

            ' With the default shown, nothing is put in its place and the first copy stays.
            Phone.Click(form, "btnReset")
            ' With the default shown, currentSplash equals SCREEN_PATH, so no copy is made, and
            ' KeepDefault finds the existing kept file.
            Phone.Reply(DialogResult.OK)
            Phone.Click(form, "btnReplace")
            Assert.Equal(Color.Gray.ToArgb(), Phone.Middle(Kept).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), Phone.Middle(Phone.SCREEN_PATH).ToArgb())

            ' With no splash folder, one is made to keep the default in.
            Directory.Delete(Phone.SPLASHES, True)
            Phone.Reply(DialogResult.OK)
            ' Directory.CreateDirectory remakes the folder, and KeepDefault then copies the
            ' current SCREEN_PATH, which is red by now.
            Phone.Click(form, "btnReplace")
            Assert.Equal(Color.Red.ToArgb(), Phone.Middle(Kept).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub SaveKeepsTheFolderAndSpecificChoiceForTheNextStartAndCancelDoesNot()
        Dim phone As New Phone()
        Directory.CreateDirectory("pics")
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            ' PickFolder arms its answer before Browse opens the folder dialog.
            Phone.PickFolder("pics")
            Phone.Click(form, "btnBrowse")
            Assert.Equal(Path.GetFullPath("pics"), Phone.Find(Of TextBox)(form, "txtPath").Text)
            Phone.Find(Of CheckBox)(form, "chkSingle").Checked = True
            ' Menu index 0 is Save.
            Phone.Menu(form)
        End Using
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Assert.Equal(Path.GetFullPath("pics"), Phone.Find(Of TextBox)(form, "txtPath").Text)
            Assert.True(Phone.Find(Of CheckBox)(form, "chkSingle").Checked)
            ' After Save, no SplScrnRnd.lnk shortcut is expected in the StartUp folder.
            Assert.False(File.Exists("\Windows\StartUp\/SplScrnRnd.lnk"))
            Phone.Find(Of CheckBox)(form, "chkSingle").Checked = False
            Phone.PickFolder(Phone.SPLASHES)
            Phone.Click(form, "btnBrowse")
            ' Menu index 1 discards the changes, so the next start still shows pics and chkSingle
            ' checked.
            Phone.Menu(form, 1)
        End Using
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Assert.Equal(Path.GetFullPath("pics"), Phone.Find(Of TextBox)(form, "txtPath").Text)
            Assert.True(Phone.Find(Of CheckBox)(form, "chkSingle").Checked)
        End Using
        ' With no default splash file there is no preview, and Save still closes the form.
        File.Delete(Phone.SCREEN_PATH)
        ' Here there is no SCREEN_PATH file, and Save must still close the form, which IsDisposed
        ' confirms.
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Phone.Menu(form)
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseSpecificTakesAPngImportsAJpgAndRejectsOtherFiles()
        Dim phone As New Phone()
        Phone.Picture("red.png", 240, 320, Color.Red)
        Phone.Picture("photo.jpg", 240, 320, Color.Blue)
        File.WriteAllText("notes.txt", "not a picture")
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Phone.Find(Of CheckBox)(form, "chkSingle").Checked = True
            Dim specific As TextBox = Phone.Find(Of TextBox)(form, "txtSplashSpecific")
            Phone.PickFile("red.png")
            Phone.Click(form, "btnBrowseSpecific")
            ' A PNG is used as it is, by its full path.
            Assert.Equal(Path.GetFullPath("red.png"), specific.Text)
            Assert.Equal(Color.Red.ToArgb(), Phone.Shown(form, "picNextBoot").ToArgb())

            Phone.PickFile("photo.jpg")
            Phone.Click(form, "btnBrowseSpecific")
            ' A JPG is imported into the splash folder as a PNG, and the text box shows the new
            ' path.
            Assert.Equal(Path.Combine(Phone.SPLASHES, "photo.png"), specific.Text)
            Assert.True(Phone.Near(Color.Blue, Phone.Middle(specific.Text)))

            Phone.PickFile("notes.txt")
            Phone.Reply(DialogResult.OK)
            ' An invalid type shows a message box. The text box then falls back to SCREEN_PATH and
            ' the preview to gray.
            Phone.Click(form, "btnBrowseSpecific")
            Assert.Contains(Phone.Messages, Function(m) m.StartsWith("Invalid file type selected"))
            Assert.Equal(Phone.SCREEN_PATH, specific.Text)
            Assert.Equal(Color.Gray.ToArgb(), Phone.Shown(form, "picNextBoot").ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ResizeLaysBothFormsOutForThePortraitScreen()
        Dim phone As New Phone()
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea, helpWidth As Integer, scrollWidth As Integer
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            ' The layout is expected to follow the screen's working area, not the form's size. For
            ' a 240-wide area, btnRandom gets Floor(96.0), which is 96.
            form.Size = New Size(300, 400)
            Assert.Equal("Next Boot -->", Phone.Find(Of Label)(form, "lblNextBoot").Text)
            Assert.Equal(CInt(Math.Floor(area.Width * 0.4)), Phone.Find(Of Button)(form, "btnRandom").Width)
            Phone.Custom(form, Sub(custom)
                                   custom.Size = New Size(400, 500)
                                   helpWidth = Phone.Find(Of Label)(custom, "lblHelpText").Width
                                   scrollWidth = Phone.Find(Of VScrollBar)(custom, "VScrollBar1").Width
                               End Sub)
        End Using
        ' The help label fills the working area's width minus the scroll bar beside it.
        Assert.Equal(area.Width - scrollWidth, helpWidth)
    End Sub

    <Fact>
    Public Sub AboutNamesTheVersionAndIOMode()
        Dim phone As New Phone()
        Using form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
            Phone.Reply(DialogResult.OK)
            Phone.Raise(form, "lnklblAbout")
            ' With settings freshly cleared, the About text is expected to end with IOMode=False.
            Assert.Contains(Phone.Messages, Function(m) m.StartsWith("Splash Screen Randomizer v") AndAlso m.EndsWith("IOMode=False"))
        End Using
    End Sub
End Class
