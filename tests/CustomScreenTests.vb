Imports System.IO

''' <summary>The jobs of Import/Multi..., opened from the settings form as the program opens it.</summary>
Public Class CustomScreenTests
    ''' <summary>Opens Import/Multi... from a new settings form, as Phone.Custom does.</summary>
    Private Shared Function WithCustomScreen(act As Action(Of Form)) As Global.SplScrnRndStg.SplScrnRndStg
        Dim form As Global.SplScrnRndStg.SplScrnRndStg = Phone.Start()
        Phone.Custom(form, act)
        Return form
    End Function

    <Fact>
    Public Sub OpensWithThreeTabsHelpThatScrollsAndHelpMessages()
        ' Constructing Phone makes a new folder under this process's temporary root and moves into
        ' it. It draws the gray default splash at SCREEN_PATH and clears the splash and program
        ' settings registry values. The instance is not used again.
        Dim phone As New Phone()
        ' The values are read inside the lambda, because the form is disposed before the asserts
        ' run.
        Dim tabs As Integer, help As String = Nothing, moved As Integer
        WithCustomScreen(Sub(custom)
                             tabs = Phone.Find(Of TabControl)(custom, "tabsCustom").TabCount
                             Dim text As Label = Phone.Find(Of Label)(custom, "lblHelpText")
                             help = text.Text
                             Dim top As Integer = text.Top
                             ' Setting the scroll bar's Value to 30 is expected to move
                             ' lblHelpText up by exactly 30 pixels, measured as the old Top minus
                             ' the new Top.
                             Phone.Find(Of VScrollBar)(custom, "VScrollBar1").Value = 30
                             moved = top - text.Top
                             For Each link As String In {"lblHelp", "lnkLblIO"}
                                 ' Each link shows a message box that blocks until answered, so
                                 ' Reply must arm its timer before Raise. The timer answers OK and
                                 ' copies the box's string fields into Messages.
                                 Phone.Reply(DialogResult.OK)
                                 ' Raise calls the protected OnClick by reflection, since a link
                                 ' label has no PerformClick.
                                 Phone.Raise(custom, link)
                             Next
                         End Sub).Dispose()
        ' Messages is shared but cleared by the Phone constructor, so it holds only this test's
        ' two boxes. StartsWith matches just the opening words of each help text.
        Assert.Contains(Phone.Messages, Function(m) m.StartsWith("Choose a file/folder below"))
        Assert.Contains(Phone.Messages, Function(m) m.StartsWith("IO Mode replaces the actual default"))
        Assert.Equal(3, tabs)
        Assert.Contains("Enable Multi Screen", help)
        Assert.Equal(30, moved)
    End Sub

    <Fact>
    Public Sub ImportFileLeavesALetterboxedPngInTheSplashFolder()
        Dim phone As New Phone()
        ' This picture is four times taller than wide, so it cannot fill a portrait screen's
        ' width. The screen-sized PNG is expected to keep red in the middle and black at its left
        ' edge.
        Phone.Picture("photo.jpg", 100, 400, Color.Red)
        Dim status As String = Nothing, missing As String = Nothing
        WithCustomScreen(Sub(custom)
                             ' PickFile arms the answer before btnBrowse opens the file dialog. It
                             ' types the full path into the dialog's editable combo box and
                             ' presses Open.
                             Phone.PickFile("photo.jpg")
                             Phone.Click(custom, "btnBrowse")
                             ' With no splash folder the import fails and says so.
                             Directory.Delete(Phone.SPLASHES, True)
                             ' Go runs with the splash folder deleted, and the status label is
                             ' expected to begin with "Error:".
                             Phone.Click(custom, "btnGo")
                             missing = Phone.Find(Of Label)(custom, "lblStatus").Text
                             Directory.CreateDirectory(Phone.SPLASHES)
                             ' With the folder made again, the second Go can write photo.png into
                             ' it.
                             Phone.Click(custom, "btnGo")
                             status = Phone.Find(Of Label)(custom, "lblStatus").Text
                         End Sub).Dispose()
        Assert.StartsWith("Error:", missing)
        ' The import keeps the picture's base name, swaps the extension for .png and saves into
        ' the splash folder.
        Dim saved As String = Path.Combine(Phone.SPLASHES, "photo.png")
        Assert.Equal("File @" & saved, status)
        Using bmp As New Bitmap(saved)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, bmp.Size)
            ' Near allows for the slight change to red that JPEG compression makes.
            Assert.True(Phone.Near(Color.Red, Phone.Middle(bmp)))
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(0, bmp.Height \ 2).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ImportFolderImportsEveryPictureAndAnEmptyPathAsksForOne()
        Dim phone As New Phone()
        Directory.CreateDirectory("pics")
        Phone.Picture("pics/a.jpg", 240, 320, Color.Red)
        Phone.Picture("pics/b.gif", 240, 320, Color.Blue)
        Dim status As String = Nothing
        WithCustomScreen(Sub(custom)
                             ' Go with an empty path shows a message box asking for a file or
                             ' folder; it is answered OK here.
                             Phone.Reply(DialogResult.OK)
                             Phone.Click(custom, "btnGo")
                             ' With rdoDirectory checked, Browse's dialog is answered through
                             ' PickFolder, which sets the FolderBrowserDialog's SelectedPath by
                             ' reflection.
                             Phone.Find(Of RadioButton)(custom, "rdoDirectory").Checked = True
                             Phone.PickFolder("pics")
                             Phone.Click(custom, "btnBrowse")
                             Phone.Click(custom, "btnGo")
                             status = Phone.Find(Of Label)(custom, "lblStatus").Text
                         End Sub).Dispose()
        Assert.Contains(Phone.Messages, Function(m) m.StartsWith("Please browse for a file or folder"))
        Assert.Equal("Files successfully scaled and imported", status)
        Assert.True(File.Exists(Path.Combine(Phone.SPLASHES, "a.png")))
        ' A JPEG and a GIF both come out as PNGs with the same base names.
        Assert.True(File.Exists(Path.Combine(Phone.SPLASHES, "b.png")))
    End Sub

    <Fact>
    Public Sub MultiSplashSetsBothBitmapsAndDoneWritesTheTimeouts()
        Dim phone As New Phone()
        Phone.Picture("one.png", 240, 320, Color.Red)
        Phone.Picture("two.png", 240, 320, Color.Blue)
        WithCustomScreen(Sub(custom)
                             ' Index 1 selects the second tab, where the multi-screen controls
                             ' are.
                             Phone.Find(Of TabControl)(custom, "tabsCustom").SelectedIndex = 1
                             Phone.Find(Of CheckBox)(custom, "chkmultiEnabled").Checked = True
                             Phone.PickFile("one.png")
                             Phone.Click(custom, "btnBrowseSplash1")
                             Phone.PickFile("two.png")
                             Phone.Click(custom, "btnBrowseSplash2")
                             ' The timeouts reach the registry only once Custom presses Done after
                             ' this lambda, so they are read back after Dispose.
                             Phone.Find(Of NumericUpDown)(custom, "updwnTimeOut1").Value = 500
                             Phone.Find(Of NumericUpDown)(custom, "updwnTimeOut2").Value = 9000
                         End Sub).Dispose()
        ' The browsed files are stored by full path, the first as MSBitmap and the second as
        ' CarrierBitmap.
        Assert.Equal(Path.GetFullPath("one.png"), Phone.RegValue("MSBitmap"))
        Assert.Equal(Path.GetFullPath("two.png"), Phone.RegValue("CarrierBitmap"))
        Assert.Equal(500, Phone.RegValue("MSTimeout"))
        Assert.Equal(9000, Phone.RegValue("CarrierTimeout"))
    End Sub

    <Fact>
    Public Sub IOModeTurnsMultiScreenOff()
        Dim phone As New Phone()
        Dim multiOn As Boolean, multiEnabled As Boolean
        WithCustomScreen(Sub(custom)
                             Dim multi As CheckBox = Phone.Find(Of CheckBox)(custom, "chkmultiEnabled")
                             multi.Checked = True
                             ' Checking chkIOMode is expected to uncheck chkmultiEnabled and
                             ' disable btnBrowseSplash1.
                             Phone.Find(Of CheckBox)(custom, "chkIOMode").Checked = True
                             multiOn = multi.Checked
                             multiEnabled = Phone.Find(Of Button)(custom, "btnBrowseSplash1").Enabled
                         End Sub).Dispose()
        Assert.False(multiOn)
        Assert.False(multiEnabled)
        ' The Phone constructor cleared MSTimeout, so the value 30000 must have been written by
        ' Done with multi screen off.
        Assert.Equal(30000, Phone.RegValue("MSTimeout"))
    End Sub
End Class
