' Settings form for choosing a folder of splash images or a single splash file, previewing the
' splash the next boot will show, and storing those choices. On load it reads the display DPI and
' creates the Helper and Randomizer objects that every handler shares. It then records the stored
' settings in a SettingsHelper and fills the preview. The check box and the browse, random, reset,
' replace and custom handlers change the module-level flags and the MSBitmap splash path as soon
' as they run. SaveSettings writes the flags when the form closes, and Cancel first uses the
' recorded settings to roll flags and splash path back. Resize lays the controls out again for
' portrait or landscape once per orientation change.
Imports System.Reflection, System.IO, MobilePractices.OpenFileDialogEx

Public Class SplScrnRndStg
  ''' <summary>
  ''' Form-wide state used by all handlers. The four do* flags and splashDirectory are what
  ''' SaveSettings writes, and fname is the default folder GetSettings falls back to. hlp and rnd
  ''' are created in Load and used by every button. bmpNew is the preview bitmap, reused between
  ''' calls. loaded keeps the layout routines idle until Load has finished. landscapeRan and
  ''' PortraitRan record which layout was last applied so repeated Resize events do not redo it.
  ''' </summary>
  Dim isFirstRun As Boolean = True, doMulti As Boolean = False, doRandom1 As Boolean = True, doRandom2 As Boolean = True, doIOMode As Boolean = False, hlp As Helper, rnd As Randomizer.Randomizer, fname As String = "\My Documents\Splashes", _
  bmpNew As Image = Nothing, splashDirectory As String = String.Empty, _appPath As String = String.Empty, loaded As Boolean = False, dpi As Integer = 96, setHelper As SettingsHelper, landscapeRan As Boolean = False, PortraitRan As Boolean = False

  ''' <summary>
  ''' Copy of the settings as they stood after GetSettings, which mnuCancel_Click uses to undo
  ''' changes made during the session. specSplash starts as the DPI-named path passed in by Load,
  ''' and GetSettings overwrites it with the current MSBitmap value.
  ''' </summary>
  Private Class SettingsHelper
    Public splashDirectory As String, specSplash As String = String.Empty, doMulti As Boolean = False, doRandom1 As Boolean = True, doRandom2 As Boolean = True, doIOMode As Boolean = False
    Public Sub New(ByVal screenPath As String)
      specSplash = screenPath
    End Sub
  End Class

  ''' <summary>
  ''' Shows the splash currently set for next boot. If the MSBitmap path exists, the image is scaled
  ''' into bmpNew, which is sized to the picture box when first created. If the path is missing, the
  ''' splash values are reset to the Randomizer's SCREEN_PATH and the method calls itself once;
  ''' secondrun set to True prevents further recursion.
  ''' </summary>
  Private Sub LoadPicBox(Optional ByVal secondrun As Object = False)
    Dim bmpPath As String = hlp.ReadRegFileValue("MSBitmap")
    If File.Exists(bmpPath) Then
      Dim bmpCurrent As Image = New Bitmap(bmpPath)
      If bmpNew Is Nothing Then
        ' Allocated only on first use and reused by later calls; mnuSave_Click and mnuCancel_Click
        ' dispose it.
        bmpNew = New Bitmap(picNextBoot.Width, picNextBoot.Height)
      End If
      With New Helper(dpi)
        .ScaleBitmap(bmpNew, bmpCurrent)
      End With
      picNextBoot.Image = bmpNew
      ' The source image is released right after scaling, so the form does not keep the file at
      ' bmpPath open; a Bitmap built from a path holds its file.
      bmpCurrent.Dispose()
      bmpCurrent = Nothing
    Else
      With New Randomizer.Randomizer(dpi)
        .SetSplashValues(.SCREEN_PATH, doIOMode)
      End With
      ' secondrun is typed Object, so this compares a boxed Boolean; the default False allows
      ' exactly one retry.
      If secondrun = False Then LoadPicBox(True)
    End If
  End Sub

  ''' <summary>
  ''' Returns 6 when the OS major version is 6 or more. Below that it returns 5, unless the minor
  ''' version is at least 2 and the build is 19000 or higher, which also gives 6. Example: version
  ''' 5.1 gives 5 from the minor test, while version 5.2 with build 19000 gives 6. GetSettings turns
  ''' IO mode on by default for a first run when the result is under 6.
  ''' </summary>
  Private Function CheckCompatabilityMode() As Integer
    Dim major As Integer = Environment.OSVersion.Version.Major
    If major < 6 Then
      Dim minor As Integer = Environment.OSVersion.Version.Minor
      If minor < 2 Then
        Return 5
      Else
        Dim build As Integer = Environment.OSVersion.Version.Build
        If build < 19000 Then
          Return 5
        Else
          Return 6
        End If
      End If
    End If
    If major >= 6 Then Return 6
  End Function

  ''' <summary>
  ''' Reads each flag from the settings store, using the given default when no value is stored. It
  ''' then copies the flags into setHelper as the Cancel snapshot and updates the text boxes. It
  ''' needs hlp and setHelper to exist, which Load arranges before calling it.
  ''' </summary>
  Private Sub GetSettings()
    With New Randomizer.CSettings(True)
      splashDirectory = .GetSetting("SplashScreenRandomizer", "Settings", "SPLAHES_DIR", fname)
      doMulti = .GetSetting("SplashScreenRandomizer", "Settings", "MULTI_SCREEN", False)
      doRandom1 = .GetSetting("SplashScreenRandomizer", "Settings", "RANDOMIZE1", True)
      doRandom2 = .GetSetting("SplashScreenRandomizer", "Settings", "RANDOMIZE2", True)
      ' FIRST_RUN defaults to False here, so IO mode is derived from the OS check only when the
      ' store holds True.
      isFirstRun = .GetSetting("SplashScreenRandomizer", "Settings", "FIRST_RUN", False)
      Dim IOOn As Boolean = False
      If isFirstRun = True Then
        If CheckCompatabilityMode() < 6 Then
          IOOn = True
        Else
          IOOn = False
        End If
      End If
      ' IOOn is only the fallback; a stored IOMODE value takes precedence. Example: a first run
      ' where CheckCompatabilityMode returns 5 and no IOMODE is stored gives doIOMode True.
      doIOMode = .GetSetting("SplashScreenRandomizer", "Settings", "IOMODE", IOOn)
      .Done()
    End With

    txtPath.Text = splashDirectory
    setHelper.splashDirectory = splashDirectory
    setHelper.doMulti = doMulti
    setHelper.doRandom1 = doRandom1
    setHelper.doRandom2 = doRandom2
    setHelper.doIOMode = doIOMode

    ' Both multi and first randomizing off means single-splash mode. If checking the box changes
    ' its state, chkSingle_CheckStateChanged also runs and removes the startup shortcut.
    If doMulti = False And doRandom1 = False Then
      chkSingle.Checked = True
      txtSplashSpecific.Text = hlp.ReadRegFileValue("MSBitmap")
      setHelper.doRandom1 = doRandom1
      setHelper.specSplash = txtSplashSpecific.Text
    Else
      ' In random modes the snapshot still records the current splash, so Cancel can write it
      ' back.
      setHelper.specSplash = hlp.ReadRegFileValue("MSBitmap")
    End If
  End Sub
  ''' <summary>
  ''' Writes the flags to the settings store. In single mode it first forces multi and first
  ''' randomizing off and resets the timeouts; otherwise it makes sure the startup shortcut exists.
  ''' FIRST_RUN is always written as False, so IO mode is taken from the OS check only until the
  ''' first save.
  ''' </summary>
  Private Sub SaveSettings()
    If chkSingle.Checked = True Then
      doMulti = False
      doRandom1 = False
      hlp.ReSetSplashTimeouts()
    Else
      CreateShortcutInStartUp()
    End If
    With New Randomizer.CSettings(True)
      .SaveSetting("SplashScreenRandomizer", "Settings", "SPLAHES_DIR", splashDirectory, False)
      .SaveSetting("SplashScreenRandomizer", "Settings", "MULTI_SCREEN", doMulti, False)
      .SaveSetting("SplashScreenRandomizer", "Settings", "RANDOMIZE1", doRandom1, False)
      .SaveSetting("SplashScreenRandomizer", "Settings", "IOMODE", doIOMode, False)
      .SaveSetting("SplashScreenRandomizer", "Settings", "RANDOMIZE2", doRandom2, False)
      .SaveSetting("SplashScreenRandomizer", "Settings", "FIRST_RUN", False, True)
      .Done()
    End With
  End Sub

  ''' <summary>
  ''' Switches between single-splash and random mode. Checking enables the specific-file controls,
  ''' shows the current MSBitmap path, disables Random and removes the startup shortcut. Unchecking
  ''' turns first randomizing back on, clears the path, re-enables Random and recreates the
  ''' shortcut; doMulti is left as it is.
  ''' </summary>
  Private Sub chkSingle_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSingle.CheckedChanged
    If chkSingle.Checked = True Then
      doMulti = False
      doRandom1 = False
      btnBrowseSpecific.Enabled = True
      txtSplashSpecific.Enabled = True
      txtSplashSpecific.Text = hlp.ReadRegFileValue("MSBitmap")
      btnRandom.Enabled = False
      DeleteShortcutFromStartUp()
    Else
      doRandom1 = True
      btnBrowseSpecific.Enabled = False
      txtSplashSpecific.Enabled = False
      txtSplashSpecific.Text = ""
      btnRandom.Enabled = True
      CreateShortcutInStartUp()
    End If
  End Sub


  ''' <summary>
  ''' Folder of the running assembly, taken from its CodeBase; CreateShortcutInStartUp uses it as
  ''' the location of SplashScreenRandomizer.exe.
  ''' </summary>
  Private Function AppPath() As String
    Return Path.GetDirectoryName(Assembly.GetExecutingAssembly.GetName.CodeBase.ToString)
  End Function

  ''' <summary>
  ''' Writes a startup entry whose content is the target's length, a '#', then the target, so a
  ''' 30-character target is written as "30#" followed by the path. An existing entry is left
  ''' untouched, so repeated calls do not rewrite it.
  ''' </summary>
  Private Sub CreateShortcutInStartUp()
    Dim shortcutPath As String = System.IO.Path.Combine("\Windows\StartUp\", "SplScrnRnd.lnk")
    Dim targetPath As String = System.IO.Path.Combine(_appPath, "SplashScreenRandomizer.exe")
    ' Paths containing a space are wrapped in double quotes before the length is taken, so the
    ' count includes the two quote characters.
    If InStr(targetPath, " ") <> 0 Then
      targetPath = Chr(34) & targetPath & Chr(34)
    End If
    If Not System.IO.File.Exists(shortcutPath) Then
      Using writer = System.IO.File.CreateText(shortcutPath)
        writer.WriteLine(targetPath.Length & "#" & targetPath)
      End Using
    End If

  End Sub
  ''' <summary>
  ''' Removes the startup entry if it exists; a missing file is simply skipped.
  ''' </summary>
  Private Sub DeleteShortcutFromStartUp()
    Dim shortcutPath As String = System.IO.Path.Combine("\Windows\StartUp\", "SplScrnRnd.lnk")
    If System.IO.File.Exists(shortcutPath) Then
      System.IO.File.Delete(shortcutPath)
    End If
  End Sub

  ''' <summary>
  ''' Lets the user pick one file as the only splash, with the extension returned by hlp.CheckFile
  ''' choosing the path. png and bmp files are used directly. jpg, jpeg, gif and tif files are first
  ''' converted into the splash folder by Helper.CreateSplashFromFile, and that folder must exist.
  ''' Any other result resets the splash to SCREEN_PATH and shows a message. The preview is
  ''' refreshed whether the dialog was accepted or cancelled.
  ''' </summary>
  Private Sub btnBrowseSpecific_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSpecific.Click
    Using openFileDlg As New OpenFileDialogEx
      openFileDlg.Text = "Choose a File"
      openFileDlg.Filter = "*.*"
      Dim splashFile As String = String.Empty
      Select Case openFileDlg.ShowDialog()
        Case System.Windows.Forms.DialogResult.OK
          splashFile = openFileDlg.FileName
          Try
            Select Case hlp.CheckFile(splashFile).ToLower
              Case ".png", ".bmp"
                rnd.SetSplashValues(splashFile, doIOMode)
                txtSplashSpecific.Text = splashFile
                doMulti = False
                doRandom1 = False
                hlp.ReSetSplashTimeouts()
              Case ".jpg", ".jpeg", ".gif", ".tif"
                ' The folder check uses the text box while the conversion writes to
                ' splashDirectory; btnBrowse_Click and GetSettings set both to the same value.
                If Directory.Exists(txtPath.Text) Then
                  With New Helper(dpi)
                    splashFile = .CreateSplashFromFile(openFileDlg.FileName, splashDirectory)
                  End With
                  rnd.SetSplashValues(splashFile, doIOMode)
                  txtSplashSpecific.Text = splashFile
                  doMulti = False
                  doRandom1 = False
                  hlp.ReSetSplashTimeouts()
                Else
                  MsgBox("There is no Splash folder to import this file to. Please create or choose a splash folder before trying to import a file", MsgBoxStyle.Information, "No Splash Folder")
                End If
              ' This extension gets the same reset to SCREEN_PATH as an unrecognised file, with a
              ' different message.
              Case ".poo"
                txtSplashSpecific.Text = rnd.SCREEN_PATH
                rnd.SetSplashValues(rnd.SCREEN_PATH, doIOMode)
                doMulti = False
                doRandom1 = False
                hlp.ReSetSplashTimeouts()
                MsgBox("Invalid file type selected only '.bmp, .gif, .jpg, .jpeg, .png, and .tif' files may be imported. Splash values reset to default.", MsgBoxStyle.Information, "Not an Image?")
              Case Else
                txtSplashSpecific.Text = rnd.SCREEN_PATH
                rnd.SetSplashValues(rnd.SCREEN_PATH, doIOMode)
                doMulti = False
                doRandom1 = False
                hlp.ReSetSplashTimeouts()
                MsgBox("Problem detecting image. Only '.bmp, .gif, .jpg, .jpeg, .png, and .tif' files may be imported. Splash values reset to default.", MsgBoxStyle.Information, "Error")
            End Select
            doMulti = False
            doRandom1 = False
          Catch ex As Exception
            doMulti = False
            doRandom1 = True
            chkSingle.Checked = False
            txtSplashSpecific.Text = ex.Message
          End Try
        Case System.Windows.Forms.DialogResult.Cancel
      End Select
      LoadPicBox(False)
    End Using
  End Sub

  ''' <summary>
  ''' Picks the splash folder; the dialog created with True returns its choice through Folder.
  ''' fname, the text box and splashDirectory are updated together, and nothing is stored until
  ''' SaveSettings runs.
  ''' </summary>
  Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
    Using openFileDlg As New OpenFileDialogEx(True)
      openFileDlg.Text = "Choose a Directory"
      openFileDlg.Filter = "*.*"
      Select Case openFileDlg.ShowDialog()
        Case System.Windows.Forms.DialogResult.OK
          fname = openFileDlg.Folder
          txtPath.Text = openFileDlg.Folder
          splashDirectory = openFileDlg.Folder
        Case System.Windows.Forms.DialogResult.Cancel
      End Select
    End Using
  End Sub

  ''' <summary>
  ''' Has the Randomizer choose a new splash now, then refreshes the preview to show it.
  ''' </summary>
  Private Sub btnRandom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRandom.Click
    rnd.DoRandomize(True, doIOMode)
    LoadPicBox()
  End Sub

  ''' <summary>
  ''' Makes SCREEN_PATH the single splash. If the box was unchecked, checking it runs
  ''' chkSingle_CheckStateChanged, whose MSBitmap text is then replaced by SCREEN_PATH on the next
  ''' line.
  ''' </summary>
  Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
    rnd.SetSplashValues(rnd.SCREEN_PATH, doIOMode)
    chkSingle.Checked = True
    txtSplashSpecific.Text = rnd.SCREEN_PATH
    LoadPicBox()
  End Sub

  ''' <summary>
  ''' Asks before passing the current MSBitmap path and the splash folder to rnd.ReplaceDefault. The
  ''' backup name in the message follows the DPI, e.g. welcomehead.192.png at 192 DPI. In IO mode
  ''' nothing changes and only an explanation is shown.
  ''' </summary>
  Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
    Dim Message As String = "This will replace your Default Splash Screen with the one currently displayed in the box. Your default splash will be saved to your splashes folder as 'welcomehead." & dpi & ".png'", oldSplash As String = hlp.ReadRegFileValue("MSBitmap")
    Select Case MsgBox(Message, MsgBoxStyle.OkCancel, "Replace?")
      Case MsgBoxResult.Ok
        If doIOMode = False Then
          rnd.ReplaceDefault(oldSplash, splashDirectory)
        Else
          MsgBox("You're in IO Mode. This mode replaces the default file each time SplScrnRnd(Randomize) runs. Your original splash file is saved in your splash directory as welcomehead." & dpi & ".png. No changes have been made.")
        End If
      Case MsgBoxResult.Cancel
    End Select
  End Sub

  ''' <summary>
  ''' Opens the custom dialog preset with the current flags and copies its four check boxes back on
  ''' OK. Single mode is adjusted only when multi is on: first randomizing off selects single mode,
  ''' and on clears it. A startup shortcut is created if either randomizing flag is on. The two
  ''' timeouts come from the dialog's spinners only with multi on and IO mode off; otherwise they
  ''' are reset.
  ''' </summary>
  Private Sub btnCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustom.Click
    Using customDlg As New CustomScreen(splashDirectory)
      customDlg.chkIOMode.Checked = doIOMode
      customDlg.chkmultiEnabled.Checked = doMulti
      customDlg.chkRndSpl1.Checked = doRandom1
      customDlg.chkRndSpl2.Checked = doRandom2
      Select Case customDlg.ShowDialog()
        Case Windows.Forms.DialogResult.OK
          doMulti = customDlg.chkmultiEnabled.Checked
          doRandom1 = customDlg.chkRndSpl1.Checked
          doRandom2 = customDlg.chkRndSpl2.Checked
          doIOMode = customDlg.chkIOMode.Checked
          If doMulti = True Then
            If doRandom1 = False Then
              chkSingle.Checked = True
            Else
              chkSingle.Checked = False
            End If
          End If
          txtSplashSpecific.Text = customDlg.txtMulti1.Text
          If doRandom1 = True Or doRandom2 = True Then
            CreateShortcutInStartUp()
          End If
          LoadPicBox()
          If doIOMode = False Then
            If doMulti = True Then
              hlp.SetRegTimeout(Convert.ToInt32(customDlg.updwnTimeOut1.Value), "MSTimeout")
              hlp.SetRegTimeout(Convert.ToInt32(customDlg.updwnTimeOut2.Value), "CarrierTimeout")
              ' setHelper holds the flags as loaded, so Random is disabled here only if multi was
              ' off when the form opened.
              If setHelper.doMulti = False Then btnRandom.Enabled = False
            Else
              hlp.ReSetSplashTimeouts()
            End If
          Else
            hlp.ReSetSplashTimeouts()
          End If
      End Select
    End Using
  End Sub

  ''' <summary>
  ''' Saves, sets the OK result and releases the snapshot and preview bitmap before closing.
  ''' </summary>
  Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
    SaveSettings()
    Me.DialogResult = Windows.Forms.DialogResult.OK
    setHelper = Nothing
    If Not bmpNew Is Nothing Then
      bmpNew.Dispose()
      bmpNew = Nothing
    End If
    Me.Close()
  End Sub

  ''' <summary>
  ''' Rolls flags and splash path back to the setHelper snapshot, then saves, so the store ends up
  ''' matching the values read at load. The two chkSingle blocks compare the snapshot's randomizing
  ''' flag with the check box. Random at load but single now restores random mode, and single at
  ''' load but random now restores single mode. Both rewrite MSBitmap to the snapshot's specSplash,
  ''' and changing the box also runs its handler, which adds or removes the startup shortcut.
  ''' </summary>
  Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    If splashDirectory <> setHelper.splashDirectory Then
      splashDirectory = setHelper.splashDirectory
    End If
    If setHelper.doMulti <> doMulti Then
      doMulti = setHelper.doMulti
      ' Turning multi back off resets any timeouts written by btnCustom_Click.
      If doMulti = False Then
        hlp.ReSetSplashTimeouts()
      End If
    End If
    If setHelper.doRandom1 = True And chkSingle.Checked = True Then
      chkSingle.Checked = False
      txtSplashSpecific.Text = String.Empty
      doRandom1 = True
      rnd.SetRegFileValue(setHelper.specSplash, "MSBitmap", doIOMode)
    End If
    If setHelper.doRandom1 = False And chkSingle.Checked = False Then
      chkSingle.Checked = True
      txtSplashSpecific.Text = setHelper.specSplash
      doRandom1 = False
      rnd.SetRegFileValue(setHelper.specSplash, "MSBitmap", doIOMode)
    End If
    If doRandom2 <> setHelper.doRandom2 Then
      doRandom2 = setHelper.doRandom2
    End If
    If doIOMode <> setHelper.doIOMode Then
      doIOMode = setHelper.doIOMode
    End If
    ' Saving after the rollback writes the restored flags and reapplies the shortcut or timeout
    ' handling for the restored mode.
    SaveSettings()
    setHelper = Nothing
    If Not bmpNew Is Nothing Then
      bmpNew.Dispose()
      bmpNew = Nothing
    End If
    hlp = Nothing
    Me.Close()
  End Sub

  ''' <summary>
  ''' Builds the text from the assembly version and the current IO mode flag.
  ''' </summary>
  Private Sub lnklblAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnklblAbout.Click
    Dim About As String = "Splash Screen Randomizer v" & Assembly.GetExecutingAssembly.GetName.Version.ToString & vbCrLf & "  A tool that displays a random image from the folder of your choice as your splash screen.  You can also choose to use any image as your only splash screen or customize even further with multiple splash screens." & vbCrLf & "IOMode=" & doIOMode.ToString
    MsgBox(About, , "About")
    About = Nothing
  End Sub

  ''' <summary>
  ''' Picks the layout from the primary screen's shape; a square screen counts as portrait.
  ''' </summary>
  Private Sub SplScrnRndStg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
      LandScape()
    Else
      Portrait()
    End If
  End Sub

  ''' <summary>
  ''' Single-column layout for a tall screen, sized from the working area. Control heights depend on
  ''' DPI: 20/16 by default, 40/32 at 192 and 24/20 at 128. It runs only after Load sets loaded, and
  ''' once per switch into portrait, because LandScape clears PortraitRan. Example: a working width
  ''' of 480 gives a 360-pixel path box and a 48-pixel browse button.
  ''' </summary>
  Private Sub Portrait()
    landscapeRan = False
    If PortraitRan = False Then
      If loaded Then
        Dim whead As Integer, h As Integer, w As Integer, headText As String
        w = Screen.PrimaryScreen.WorkingArea.Width
        h = Screen.PrimaryScreen.WorkingArea.Height
        lblHead.Dock = DockStyle.None
        Dim headHeight As Integer = 20, nonHeadHeights As Integer = 16
        Select Case dpi
          Case 192
            headHeight = 40
            nonHeadHeights = 32
          Case 128
            headHeight = 24
            nonHeadHeights = 20
        End Select
        lblHead.Location = New Point(8, 8)
        headText = lblHead.Text
        lblHead.Text = ""
        lblHead.Size = New Size(w - 20, nonHeadHeights)
        lblHead.Text = headText

        txtPath.Location = New Point(8, lblHead.Bottom + 2)
        txtPath.Size = New Size(Math.Floor(w * 0.75), headHeight)
        btnBrowse.Location = New Point(txtPath.Right + 4, lblHead.Bottom + 2)
        btnBrowse.Size = New Size(Math.Floor(w * 0.1), headHeight)
        chkSingle.Location = New Point(8, txtPath.Bottom + 4)
        chkSingle.Size = New Size((w * 0.6), nonHeadHeights + 2)
        txtSplashSpecific.Location = New Point(8, chkSingle.Bottom + 2)
        txtSplashSpecific.Size = New Size(Math.Floor(w * 0.75), headHeight)
        btnBrowseSpecific.Location = New Point(txtSplashSpecific.Right + 4, chkSingle.Bottom + 2)
        btnBrowseSpecific.Size = New Size(Math.Floor(w * 0.1), headHeight)
        lblSpec.Location = New Point(8, txtSplashSpecific.Bottom + 1)
        lblSpec.Size = New Size((w * 0.6), nonHeadHeights)
        lblNextBoot.Location = New Point(8, lblSpec.Bottom + 2)
        lblNextBoot.Size = New Size(Math.Floor(w * 0.4), Math.Floor(h * 0.06))
        lblNextBoot.Text = "Next Boot -->"
        picNextBoot.Location = New Point(Math.Floor(w * 0.48), lblSpec.Bottom + 2)
        ' The preview keeps the screen's proportions at 40 percent of the full bounds, so a
        ' 480x640 screen gives a 192x256 box.
        picNextBoot.Size = New Size(Math.Floor(Screen.PrimaryScreen.Bounds.Width / 2.5), Math.Floor(Screen.PrimaryScreen.Bounds.Height / 2.5))
        whead = Math.Floor(h * 0.08)
        btnRandom.Location = New Point(8, lblNextBoot.Bottom + 4)
        btnRandom.Size = New Size(Math.Floor(w * 0.4), whead)
        btnReset.Location = New Point(8, btnRandom.Bottom + 4)
        btnReset.Size = New Size(Math.Floor(w * 0.4), whead)
        btnReplace.Location = New Point(8, btnReset.Bottom + 4)
        btnReplace.Size = New Size(Math.Floor(w * 0.4), whead)
        btnCustom.Location = New Point(8, btnReplace.Bottom + 4)
        btnCustom.Size = New Size(Math.Floor(w * 0.4), whead)
        lblAuthor.Location = New Point(8, picNextBoot.Bottom + 4)
        lblAuthor.Size = New Size(Math.Floor(w * 0.65), Math.Floor(h * 0.06))
        lnklblAbout.Location = New Point(lblAuthor.Right + 2, picNextBoot.Bottom + 4)
        lnklblAbout.Size = New Size(Math.Floor(w * 0.2), Math.Floor(h * 0.06))
        PortraitRan = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Two-column layout for a wide screen, with the preview placed to the right of the browse
  ''' button. Left-column widths are derived from the working-area height rather than its width.
  ''' Like Portrait, it runs only after loading and once per switch into landscape.
  ''' </summary>
  Private Sub LandScape()
    PortraitRan = False
    If landscapeRan = False Then
      Dim h As Integer, w As Integer, headText As String
      w = Screen.PrimaryScreen.WorkingArea.Width
      h = Screen.PrimaryScreen.WorkingArea.Height
      If loaded Then
        Dim headHeight As Integer = 20, nonHeadHeights As Integer = 16
        Select Case dpi
          Case 192
            headHeight = 40
            nonHeadHeights = 32
          Case 128
            headHeight = 24
            nonHeadHeights = 18
        End Select
        lblHead.Location = New Point(8, 8)
        headText = lblHead.Text
        lblHead.Text = ""
        lblHead.Size = New Size(w - 20, nonHeadHeights)
        lblHead.Text = headText

        txtPath.Location = New Point(8, lblHead.Bottom + 2)
        txtPath.Size = New Size(Math.Floor(h * 0.75), headHeight)
        btnBrowse.Location = New Point(txtPath.Right + 4, lblHead.Bottom + 2)
        btnBrowse.Size = New Size(Math.Floor(h * 0.1), headHeight)
        chkSingle.Location = New Point(8, txtPath.Bottom + 8)
        chkSingle.Size = New Size(txtPath.Width, nonHeadHeights + 2)
        txtSplashSpecific.Location = New Point(8, chkSingle.Bottom + 2)
        txtSplashSpecific.Size = New Size(Math.Floor(h * 0.75), headHeight)
        btnBrowseSpecific.Location = New Point(txtSplashSpecific.Right + 4, chkSingle.Bottom + 2)
        btnBrowseSpecific.Size = New Size(Math.Floor(h * 0.1), headHeight)
        lblSpec.Location = New Point(8, txtSplashSpecific.Bottom + 1)
        lblSpec.Size = New Size(btnBrowseSpecific.Right - 20, nonHeadHeights)
        lblNextBoot.Location = New Point(btnBrowse.Right + 4, lblHead.Bottom + 2)
        lblNextBoot.Size = New Size(Math.Floor(h * 0.45), Math.Floor(h * 0.06))
        lblNextBoot.Text = "Next Boot --v"
        picNextBoot.Location = New Point(btnBrowse.Right + 4, lblNextBoot.Bottom + 2)
        ' Width and height are swapped relative to the bounds, so a 640x480 screen gives a 192x256
        ' preview, the same box as in portrait.
        picNextBoot.Size = New Size(Math.Floor(Screen.PrimaryScreen.Bounds.Height / 2.5), Math.Floor(Screen.PrimaryScreen.Bounds.Width / 2.5))
        btnRandom.Location = New Point(8, lblSpec.Bottom + 2)
        btnRandom.Size = New Size(Math.Floor(h * 0.4), Math.Floor(w * 0.06))
        btnReset.Location = New Point(8, btnRandom.Bottom + 4)
        btnReset.Size = New Size(Math.Floor(h * 0.4), Math.Floor(w * 0.06))
        btnReplace.Location = New Point(btnRandom.Right + 4, lblSpec.Bottom + 2)
        btnReplace.Size = New Size(Math.Floor(h * 0.4), Math.Floor(w * 0.06))
        btnCustom.Location = New Point(btnRandom.Right + 4, btnReplace.Bottom + 4)
        btnCustom.Size = New Size(Math.Floor(h * 0.4), Math.Floor(w * 0.06))
        lblAuthor.Location = New Point(8, btnCustom.Bottom + 4)
        lblAuthor.Size = New Size(Math.Floor(h * 0.65), headHeight)
        lnklblAbout.Location = New Point(lblAuthor.Right + 2, btnCustom.Bottom + 4)
        lnklblAbout.Size = New Size(Math.Floor(h * 0.2), headHeight)
        landscapeRan = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Order matters. DPI is read first because Helper, Randomizer, the snapshot's default file name
  ''' and the layout heights depend on it. GetSettings needs hlp and setHelper. loaded is set last,
  ''' so Resize events raised before then do no layout.
  ''' </summary>
  Private Sub SplScrnRndStg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    _appPath = AppPath()
    Using gfx As Graphics = Me.CreateGraphics
      ' DpiX is a Single and is converted to Integer on assignment.
      dpi = gfx.DpiX
    End Using
    hlp = New Helper(dpi)
    rnd = New Randomizer.Randomizer(dpi)
    Dim useOrientation As Boolean = (Screen.PrimaryScreen.Bounds.Width = Screen.PrimaryScreen.Bounds.Height)
    ' AutoScroll turns on for DPI above 96 and below 192, or for a square screen at any DPI.
    ' Example: 128 DPI scrolls, while 192 DPI scrolls only if the screen is square.
    If dpi > 96 OrElse useOrientation Then
      If dpi < 192 OrElse useOrientation Then
        Me.AutoScroll = True
      End If
    End If
    ' Default splash name for this DPI, e.g. \Windows\welcomehead.192.png; GetSettings then
    ' replaces specSplash with the current MSBitmap value.
    setHelper = New SettingsHelper("\Windows\welcomehead." & dpi & ".png")
    GetSettings()
    LoadPicBox()
    loaded = True
  End Sub

End Class
