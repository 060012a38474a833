' Lets the user preview and import images into a splash folder and set up two splash images with
' their timeouts and randomize flags. The constructor sizes the form to the screen's working area
' and records the display DPI, and every Helper and Randomizer it creates receives that DPI. Load
' fills the controls from Helper reads and CSettings, then sets loaded; until then the
' Resize-driven LandScape and Portrait routines do nothing. Browsing fills txtFile, and for a
' folder also strFiles, which btnGo_Click then imports into splashDir. mnuDone releases the
' preview bitmap and file list before closing with OK.
Imports System.IO
Imports System.IO.Directory
Imports Randomizer
Imports MobilePractices.OpenFileDialogEx

Public Class CustomScreen

#Region "Private Members"
    ''' <summary>
    ''' Image paths gathered by a folder browse. Choosing a single file or pressing Done sets it to
    ''' Nothing, and only the directory branch of btnGo_Click reads it.
    ''' </summary>
    Private strFiles() As String
    ''' <summary>
    ''' Destination folder for every import, taken from the constructor. btnGo_Click also compares
    ''' it with the source folder's name.
    ''' </summary>
    Private splashDir As String
    ''' <summary>
    ''' Horizontal DPI read in the constructor. The layout routines change control sizes for 192 and
    ''' 128 and keep the defaults for any other value.
    ''' </summary>
    Private dpi As Integer = 0
    ''' <summary>
    ''' Set at the end of Load. Until then the layout routines return without moving anything, so
    ''' Resize events raised while the constructor sizes the form are ignored.
    ''' </summary>
    Private loaded = False
    ''' <summary>
    ''' Each layout routine clears the other routine's flag and exits if its own flag is set. Two
    ''' resizes in landscape therefore lay out once, and a switch to portrait and back lays out
    ''' again.
    ''' </summary>
    Private landscapeRan As Boolean = False
    Private PortraitRan As Boolean = False
    ''' <summary>
    ''' Preview canvas, created at picCustom's size on the first preview and reused after that. Done
    ''' disposes it.
    ''' </summary>
    Private bmpNew As Bitmap

#End Region

#Region "Events"
    ''' <summary>
    ''' The form is sized to the working area before DPI is read. The Finally block disposes the
    ''' Graphics even if DpiX throws.
    ''' </summary>
    Public Sub New(ByVal splashDirectory As String)
        MyBase.New()
        InitializeComponent()
        splashDir = splashDirectory
        Dim gr As Graphics
        Me.Size = New Size(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width, System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height)
        gr = Me.CreateGraphics
        Try
            ' DpiX is a Single, and CInt rounds it, so 96.0 becomes 96.
            dpi = CInt(gr.DpiX())
        Finally

            If Not gr Is Nothing Then
                gr.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Case-insensitive test on the end of the whole path, with no dot required. photo.TIFF lowers
    ''' to photo.tiff, which ends with none of the listed suffixes, so it is rejected.
    ''' </summary>
    Private Function IsPic(ByVal str As String) As Boolean
        Dim lowered As String = str.ToLower()
        If lowered.EndsWith("png") OrElse lowered.EndsWith("bmp") OrElse lowered.EndsWith("jpg") _
        OrElse lowered.EndsWith("gif") OrElse lowered.EndsWith("jpeg") OrElse lowered.EndsWith("tif") Then
            Return True
        End If
        Return False
    End Function
#Region "EventHanlders"

    ''' <summary>
    ''' File mode checks that the path exists and is an image, then imports that one path. Directory
    ''' mode ignores the text box contents beyond the length test and imports the list captured when
    ''' the folder was browsed.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' A path of one character is treated like an empty box and gets the browse prompt.
        If txtFile.Text.Length > 1 Then
            If rdoFile.Checked Then
                Dim fil As String = txtFile.Text
                If System.IO.File.Exists(fil) Then
                    If IsPic(fil) Then
                        lblStatus.Text = "Importing File..."
                        Dim h As New Helper(dpi)
                        Try
                            ' The string returned by CreateSplashFromFile is shown after "File @".
                            ' Any exception becomes status text instead of leaving the handler.
                            lblStatus.Text = "File @" & h.CreateSplashFromFile(fil, splashDir)
                        Catch ex As Exception
                            lblStatus.Text = "Error:" & ex.Message
                        End Try
                    Else
                        MsgBox("Only Image files may be imported(*.png,*.jpg,*.bmp,*.gif,*.tif)")


                    End If
                Else
                    MsgBox("File Not Found! Please check the path and try again")
                End If

            End If
            If rdoDirectory.Checked Then
                Dim msg As String = String.Empty
                ' strFiles is Nothing if no folder was ever browsed, or after a single-file browse
                ' or Done. Both that case and an empty list give "No Files To Import".
                If Not strFiles Is Nothing Then
                    If Not strFiles.Length <= 0 Then

                        ' The folder the files were listed from is compared as a plain string,
                        ' so the same folder written differently is not caught.
                        If Path.GetDirectoryName(strFiles(0)) <> splashDir Then

                            lblStatus.Text = "[Please Wait] Importing Files"
                            Try
                                Dim helper As New Helper(dpi)
                                Dim bGotFiles As Boolean = False

                                ' Each listed path is checked again because files may have gone
                                ' since browsing, and missing ones are skipped silently. An
                                ' exception stops the loop, files already imported stay in
                                ' splashDir, and the error replaces the status.
                                For i As Integer = 0 To strFiles.Length - 1
                                    Dim info As New System.IO.FileInfo(strFiles(i))
                                    If info.Exists Then
                                        ' True once at least one listed file still exists. It
                                        ' selects between the success text and the "no files"
                                        ' text.
                                        bGotFiles = True
                                        helper.CreateSplashFromFile(info.FullName, splashDir)
                                        ' Adds one dot per imported file as progress. After three
                                        ' files the label reads "[Please Wait] Importing
                                        ' Files...".
                                        AppendStatus(".")

                                    End If
                                    info = Nothing

                                Next
                                helper = Nothing
                                If bGotFiles Then
                                    msg = "Files successfully scaled and imported"
                                Else
                                    msg = "No files found in diretory!"
                                End If
                            Catch ex As Exception
                                msg = "Error:" & ex.Message
                            End Try
                        Else

                            msg = "Import folder and splash folder must be different"

                        End If

                    Else
                        msg = "No Files To Import"
                    End If
                Else
                    msg = "No Files To Import"
                End If
                ' The final message replaces the progress dots.
                lblStatus.Text = msg
            End If
        Else
            MsgBox("Please browse for a file or folder by clicking the button labeled '...' or type the path in the text box to the left")
        End If
        ' Turns btnGo back to black, undoing the green set after a browse.
        btnGo.ForeColor = Color.Black

    End Sub

    Private Sub AppendStatus(ByVal str As String)
        ' Appends to the label text instead of replacing it.
        lblStatus.Text += str
    End Sub

    Private Sub CustomScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim helper As New Helper(dpi)

        ' The stored timeouts go through CInt into the up-down controls. A value CInt cannot
        ' convert, or one outside a control's Minimum/Maximum, throws out of Load.
        updwnTimeOut1.Value = CInt(helper.ReadRegTimeout("MSTimeout"))
        updwnTimeOut2.Value = CInt(helper.ReadRegTimeout("CarrierTimeout"))

        txtMulti1.Text = helper.ReadRegFileValue("MSBitmap")
        txtMulti2.Text = helper.ReadRegFileValue("CarrierBitmap")
        helper = Nothing
        ' Three flags are read with defaults False, True and True, and Done is called before the
        ' With block ends. Setting chkmultiEnabled to True raises its CheckedChanged handler. That
        ' handler re-reads the timeouts and can overwrite the values set just above with 50 and
        ' 12000.
        With New Randomizer.CSettings(True)
            chkmultiEnabled.Checked = .GetSetting("SplashScreenRandomizer", "Settings", "MULTI_SCREEN", False)
            chkRndSpl1.Checked = .GetSetting("SplashScreenRandomizer", "Settings", "RANDOMIZE1", True)
            chkRndSpl2.Checked = .GetSetting("SplashScreenRandomizer", "Settings", "RANDOMIZE2", True)

            .Done()
        End With
        lblStatus.Text = "Choose a file/folder to import with these tools. To save the selected image(s) to your splashes folder press 'Import'"
        ' Set last, so layout only starts once the controls hold their loaded values.
        loaded = True
    End Sub

    Private Sub CustomScreen_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The orientation comes from the primary screen's bounds, not the form's size. A 320x240
        ' screen takes landscape, 240x320 takes portrait, and a square screen takes portrait.
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Call LandScape()
        Else
            Call Portrait()
        End If

    End Sub


    ''' <summary>
    ''' Places every control on all tabs for a wide screen. Sizes are fractions of the working area,
    ''' and DPI overrides fix the control heights.
    ''' </summary>
    Private Sub LandScape()
        PortraitRan = False
        If landscapeRan Then
            Exit Sub
        End If

        If loaded Then
            ' The scroll range is 200 here and 100 in Portrait. Resetting Value raises
            ' VScrollBar1_ValueChanged, which brings _scrollVal back to 0 before the help text is
            ' repositioned below.
            Me.VScrollBar1.Maximum = 200
            Me.VScrollBar1.Value = 0
            Dim height As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            Dim width As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
            tabsCustom.Size = New Size(height, width)
            tabImport.Size = New Size(height, width)
            tabMulit.Size = New Size(height, width)
            tabHelp.Size = New Size(height, width)
            picCustom.Location = New Point(8, 8)
            ' With 320x240 bounds the picture becomes Size(240 / 2.5, 320 / 2.5), which is 96x128.
            picCustom.Size = New Size(Math.Floor(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2.5), Math.Floor(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2.5))
            ' Spacing is 7% of the working width, so a width of 320 gives Floor(22.4) = 22. DPI
            ' 128 forces 20 and DPI 192 keeps the computed value.
            Dim ControlSpacing As Integer = Math.Floor(width * 0.07)

            Dim ControlHeight As Integer = 20


            Select Case dpi

                Case 192
                    ControlHeight = 40

                Case 128
                    ControlHeight = 24
                    ControlSpacing = 20
            End Select

            ' The label column starts 10 pixels to the right of the picture.
            Dim lblLeft As Integer = picCustom.Right + 10

            Dim lblWidth As Integer = Math.Floor(height * 0.4)

            lblHelp.Location = New Point(lblLeft, 8)
            lblHelp.Size = New Size(lblWidth, ControlSpacing)

            chkIOMode.Location = New Point(lblLeft, lblHelp.Bottom + 5)
            chkIOMode.Size = New Size(lblWidth, ControlSpacing)

            lnkLblIO.Location = New Point(lblLeft, chkIOMode.Bottom + 3)
            lnkLblIO.Size = New Size(lblWidth, ControlSpacing)

            Dim radioHeight As Integer = Math.Floor(width * 0.075)

            ' The radio pair is placed against the picture's bottom. rdoFile's top is Bottom - (2
            ' * radioHeight - 4), and rdoDirectory sits 1 pixel below it, so rdoDirectory's bottom
            ' lands 5 pixels below the picture.
            rdoFile.Location = New Point(lblLeft, picCustom.Bottom - (radioHeight * 2 - 4))
            rdoFile.Size = New Size(lblWidth, radioHeight)
            rdoDirectory.Location = New Point(lblLeft, rdoFile.Bottom + 1)
            rdoDirectory.Size = New Size(lblWidth, radioHeight)

            txtFile.Location = New Point(8, picCustom.Bottom + 5)
            txtFile.Size = New Size(Math.Floor(height * 0.6), ControlHeight)
            ' Bottom + 6.5 is a Double, and converting it to Integer rounds half to even. A bottom
            ' of 136 gives 142 and 137 gives 144, so the buttons sit 6 or 7 pixels below the
            ' picture.
            btnBrowse.Location = New Point(txtFile.Right + 4, picCustom.Bottom + 6.5)
            btnBrowse.Size = New Size(Math.Floor(height * 0.15), ControlHeight)
            btnGo.Location = New Point(btnBrowse.Right + 4, picCustom.Bottom + 6.5)
            btnGo.Size = New Size(Math.Floor(height * 0.17), ControlHeight)

            lblStatus.Location = New Point(rdoFile.Right + 1, 3)
            ' The status label's height stops 20 pixels above btnGo's top.
            lblStatus.Size = New Size(width - (rdoFile.Right - 4), btnGo.Location.Y - 20)

            chkmultiEnabled.Location = New Point(8, 8)
            chkmultiEnabled.Size = New Size(height, ControlSpacing)


            'second tab
            lblSplash1.Location = New Point(8, chkmultiEnabled.Bottom + 2)
            lblSplash1.Size = New Size(Math.Floor(height * 0.2), ControlSpacing)
            'use 60 % of available screen as screen width
            txtMulti1.Location = New Point(lblSplash1.Right + 1, chkmultiEnabled.Bottom + 2)
            ' The text box is 60% of the width wide and 20% of the width tall.
            txtMulti1.Size = New Size(Math.Floor(width * 0.6), Math.Floor(width * 0.2))
            btnBrowseSplash1.Location = New Point(txtMulti1.Right + 4, chkmultiEnabled.Bottom + 2)
            btnBrowseSplash1.Size = New Size(Math.Floor(height * 0.15), ControlHeight)

            chkRndSpl1.Location = New Point(8, lblSplash1.Bottom + 2)
            chkRndSpl1.Size = New Size(Math.Floor(height * 0.3), ControlSpacing)

            lblTimeOut1.Location = New Point(chkRndSpl1.Right + 12, lblSplash1.Bottom + 4)
            lblTimeOut1.Size = New Size(Math.Floor(height * 0.25), ControlSpacing)
            updwnTimeOut1.Location = New Point(lblTimeOut1.Right + 1, lblSplash1.Bottom + 2)
            updwnTimeOut1.Size = New Size(Math.Floor(height * 0.35), ControlSpacing)

            lblSplash2.Location = New Point(8, chkRndSpl1.Bottom + 4)
            lblSplash2.Size = lblSplash1.Size
            ' use 60 % of available screen as screen width
            txtMulti2.Location = New Point(lblSplash2.Right + 1, chkRndSpl1.Bottom + 4)
            txtMulti2.Size = txtMulti1.Size

            btnBrowseSplash2.Location = New Point(txtMulti2.Right + 4, chkRndSpl1.Bottom + 4)
            btnBrowseSplash2.Size = btnBrowseSplash1.Size

            chkRndSpl2.Location = New Point(8, txtMulti2.Bottom + 2)

            chkRndSpl2.Size = chkRndSpl1.Size

            lbltimeOut2.Location = New Point(chkRndSpl2.Right + 12, txtMulti2.Bottom + 4)
            lbltimeOut2.Size = lblTimeOut1.Size
            updwnTimeOut2.Location = New Point(lbltimeOut2.Right + 1, txtMulti2.Bottom + 2)
            updwnTimeOut2.Size = updwnTimeOut1.Size


            'help tab
            lblHelpHdr.Location = New Point(8, 8)
            lblHelpHdr.Size = New Size(height, ControlSpacing + 4)

            lblHelpText.Location = New Point(8, lblHelpHdr.Bottom + 2)
            ' The help text is narrowed by the scroll bar's width so the bar does not cover it.
            lblHelpText.Size = New Size(width - Me.VScrollBar1.Width, width - lblHelpHdr.Height)

            ' Set only inside the loaded branch, so a call made before Load leaves the flag clear
            ' and the next Resize tries again.
            landscapeRan = True

        End If

    End Sub

    ''' <summary>
    ''' Same scheme as LandScape, with fractions of the working width for widths and of the height
    ''' for spacing. The status label goes below the text box across the full width, and the second
    ''' splash row sits 16 pixels below the first timeout.
    ''' </summary>
    Private Sub Portrait()
        landscapeRan = False
        If PortraitRan Then
            Exit Sub
        End If

        If loaded Then
            Me.VScrollBar1.Maximum = 100
            Me.VScrollBar1.Value = 0
            Dim width As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
            Dim height As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            tabsCustom.Size = New Size(width, height)
            tabImport.Size = New Size(width, height)
            tabMulit.Size = New Size(width, height)
            tabHelp.Size = New Size(width, height)
            picCustom.Location = New Point(8, 8)
            picCustom.Size = New Size(Math.Floor(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2.5), Math.Floor(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2.5))
            ' A working height of 320 gives Floor(22.4) = 22 pixels of spacing.
            Dim ControlSpacing As Integer = Math.Floor(height * 0.07)

            Dim ControlHeight As Integer = 20

            Select Case dpi

                Case 192
                    ControlHeight = 40
                Case 128
                    ControlHeight = 24
                    ControlSpacing = 20
            End Select

            Dim lblLeft As Integer = picCustom.Right + 10

            Dim lblWidth As Integer = Math.Floor(width * 0.35)

            lblHelp.Location = New Point(lblLeft, 8)
            lblHelp.Size = New Size(lblWidth, ControlSpacing)

            chkIOMode.Location = New Point(lblLeft, lblHelp.Bottom + 5)
            chkIOMode.Size = New Size(lblWidth, ControlSpacing)

            lnkLblIO.Location = New Point(lblLeft, chkIOMode.Bottom + 3)
            lnkLblIO.Size = New Size(lblWidth, ControlSpacing)

            Dim radioHeight As Integer = Math.Floor(height * 0.075)

            rdoFile.Location = New Point(lblLeft, picCustom.Bottom - (radioHeight * 2 - 4))
            rdoFile.Size = New Size(lblWidth, radioHeight)
            rdoDirectory.Location = New Point(lblLeft, rdoFile.Bottom + 1)
            rdoDirectory.Size = New Size(lblWidth, radioHeight)

            txtFile.Location = New Point(8, picCustom.Bottom + 5)
            txtFile.Size = New Size(Math.Floor(width * 0.6), ControlHeight)
            btnBrowse.Location = New Point(txtFile.Right + 4, picCustom.Bottom + 6.5)
            btnBrowse.Size = New Size(Math.Floor(width * 0.15), ControlHeight)
            btnGo.Location = New Point(btnBrowse.Right + 4, picCustom.Bottom + 6.5)
            btnGo.Size = New Size(Math.Floor(width * 0.17), ControlHeight)

            lblStatus.Location = New Point(8, txtFile.Bottom + 1)
            ' The status label fills the space from the text box's bottom to the bottom of the
            ' working area, less 16 pixels of side margin in width.
            lblStatus.Size = New Size(width - 16, height - txtFile.Bottom)

            chkmultiEnabled.Location = New Point(8, 8)
            chkmultiEnabled.Size = New Size(width - 16, ControlSpacing)

            lblSplash1.Location = New Point(8, chkmultiEnabled.Bottom + 2)
            lblSplash1.Size = New Size(Math.Floor(width * 0.2), ControlSpacing)
            'use 60 % of available screen as screen width
            txtMulti1.Location = New Point(lblSplash1.Right + 1, chkmultiEnabled.Bottom + 2)
            txtMulti1.Size = New Size(Math.Floor(width * 0.6), Math.Floor(height * 0.2))
            btnBrowseSplash1.Location = New Point(txtMulti1.Right + 4, chkmultiEnabled.Bottom + 2)
            btnBrowseSplash1.Size = New Size(Math.Floor(width * 0.1), ControlHeight)

            chkRndSpl1.Location = New Point(8, txtMulti1.Bottom + 4)
            chkRndSpl1.Size = New Size(Math.Floor(width * 0.25), ControlSpacing)

            lblTimeOut1.Location = New Point(chkRndSpl1.Right + 12, txtMulti1.Bottom + 4)
            lblTimeOut1.Size = New Size(Math.Floor(width * 0.25), ControlSpacing)
            updwnTimeOut1.Location = New Point(lblTimeOut1.Right + 1, txtMulti1.Bottom + 4)
            updwnTimeOut1.Size = New Size(Math.Floor(width * 0.35), ControlSpacing)

            lblSplash2.Location = New Point(8, updwnTimeOut1.Bottom + 16)
            lblSplash2.Size = lblSplash1.Size
            ' use 60 % of available screen as screen width
            txtMulti2.Location = New Point(lblSplash1.Right + 1, updwnTimeOut1.Bottom + 16)
            txtMulti2.Size = txtMulti1.Size

            btnBrowseSplash2.Location = New Point(txtMulti2.Right + 4, updwnTimeOut1.Bottom + 16)
            btnBrowseSplash2.Size = btnBrowseSplash1.Size

            chkRndSpl2.Location = New Point(8, txtMulti2.Bottom + 4)
            chkRndSpl2.Size = chkRndSpl1.Size
            lbltimeOut2.Location = New Point(chkRndSpl2.Right + 12, txtMulti2.Bottom + 4)
            lbltimeOut2.Size = lblTimeOut1.Size
            updwnTimeOut2.Location = New Point(lbltimeOut2.Right + 1, txtMulti2.Bottom + 4)
            updwnTimeOut2.Size = updwnTimeOut1.Size


            'help txt
            lblHelpHdr.Location = New Point(8, 8)
            lblHelpHdr.Size = New Size(width - 16, ControlSpacing + 4)

            lblHelpText.Location = New Point(0, lblHelpHdr.Bottom + 2)
            ' The label's height is the working height less the header, and its width leaves room
            ' for the scroll bar.
            lblHelpText.Size = New Size(width - Me.VScrollBar1.Width, height - lblHelpHdr.Height)

            ' Set only after a loaded layout, the same as landscapeRan.
            PortraitRan = True

        End If

    End Sub


    Private Sub rdoDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDirectory.CheckedChanged
        ' Switching modes empties the path. Import then shows the browse prompt until a new path
        ' is chosen or typed.
        txtFile.Text = ""
    End Sub

    Private Sub rdoFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFile.CheckedChanged
        txtFile.Text = ""
    End Sub

    ''' <summary>
    ''' Loads the file named in the box and has Helper.ScaleBitmap draw it onto the reused bmpNew,
    ''' which picCustom then shows. The source image is disposed once drawn. bmpNew keeps the size
    ''' it was created with, even if a later layout resizes picCustom.
    ''' </summary>
    Private Sub LoadPicBox()
        Dim fname As String = txtFile.Text
        If System.IO.File.Exists(fname) Then
            Dim picImg As Image
            ' New Bitmap throws for a file that is not a readable image. Nothing here catches
            ' that, so the exception reaches the caller.
            picImg = New Bitmap(fname)
            If bmpNew Is Nothing Then
                bmpNew = New Bitmap(picCustom.Width, picCustom.Height)
            End If
            Dim h As New Helper(dpi)
            h.ScaleBitmap(bmpNew, picImg)
            h = Nothing


            picCustom.Image = bmpNew
            picImg.Dispose()
            picImg = Nothing

        Else
            ' The message is written into the path box itself. If Import is pressed it fails the
            ' File.Exists check there.
            txtFile.Text = "File Not Found!"
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Call DoBrowseImport()
    End Sub

    Private Sub mnuDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDone.Click
        ' Releases the preview canvas and the folder list before the form reports OK.
        If Not bmpNew Is Nothing Then
            bmpNew.Dispose()
            bmpNew = Nothing
        End If
        strFiles = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog is built in folder or file mode from the radio state. File mode accepts any file,
    ''' and the image check is left to btnGo_Click.
    ''' </summary>
    Private Sub DoBrowseImport()
        Dim browseFolder As Boolean = rdoDirectory.Checked
        Using fileDialog As MobilePractices.OpenFileDialogEx.OpenFileDialogEx = New OpenFileDialogEx(browseFolder)
            If browseFolder Then
                fileDialog.Text = "Choose Directory"
            Else
                fileDialog.Text = "Choose File"
                fileDialog.Filter = "*.*"
            End If

            Select Case fileDialog.ShowDialog()

                Case Windows.Forms.DialogResult.OK
                    If browseFolder Then
                        txtFile.Text = fileDialog.Folder
                        ' strFiles starts as the .png matches of the chosen folder. Each further
                        ' pattern's matches are passed to AddRange together with strFiles, and the
                        ' count shown afterwards is read from strFiles.
                        strFiles = System.IO.Directory.GetFiles(fileDialog.Folder, "*.png")
                        Dim m As New Randomizer.Randomizer(dpi)
                        m.AddRange(strFiles, System.IO.Directory.GetFiles(fileDialog.Folder, "*.bmp"))
                        m.AddRange(strFiles, System.IO.Directory.GetFiles(fileDialog.Folder, "*.gif"))
                        m.AddRange(strFiles, System.IO.Directory.GetFiles(fileDialog.Folder, "*.jpg"))
                        m.AddRange(strFiles, System.IO.Directory.GetFiles(fileDialog.Folder, "*.jpeg"))
                        m.AddRange(strFiles, System.IO.Directory.GetFiles(fileDialog.Folder, "*.tif"))
                        lblStatus.Text = strFiles.Length.ToString() & " Files in Folder"
                        ' Green marks Import as ready, and btnGo_Click sets it back to black.
                        btnGo.Enabled = True
                        btnGo.ForeColor = Color.Green

                        lblStatus.Text = " The files in the folder have been scanned. Pressing 'Import' will import all of the image files in the folder you chose to your splash directory."
                    Else

                        ' A single-file choice discards any earlier folder list.
                        strFiles = Nothing
                        Dim h As Helper = New Helper(dpi)
                        Dim ext As String = h.CheckFile(fileDialog.FileName)
                        ' When CheckFile returns ".poo", the box gets h.SCREEN_PATH instead of the
                        ' chosen name, and that path is what gets previewed. Every other result
                        ' keeps the chosen file name.
                        Select Case ext
                            Case ".poo"
                                txtFile.Text = h.SCREEN_PATH
                            Case Else
                                txtFile.Text = fileDialog.FileName
                        End Select
                        h = Nothing
                        lblStatus.Text = " The image you selected has been scaled. If it looks like its been letterboxed too much, you may want to rotate it and retry. Press 'Import' when you're ready to save"
                        LoadPicBox()
                        btnGo.Enabled = True
                        btnGo.ForeColor = Color.DarkGreen
                    End If
                    ' Each branch closes the dialog, and the Using block disposes it afterwards.
                    fileDialog.Close()
                Case DialogResult.Cancel
                    fileDialog.Close()
                Case Else

                    fileDialog.Close()
            End Select
        End Using
    End Sub

    Private Sub picCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCustom.Click
        Call DoBrowseImport()
    End Sub

    ''' <summary>
    ''' Checking enables every multi-screen control and re-reads both stored timeouts. Stored values
    ''' of 3000 and 8000 are shown as they are, while two equal values such as 5000 and 5000 are
    ''' replaced by 50 and 12000. Unchecking disables the same controls without touching their
    ''' values.
    ''' </summary>
    Private Sub chkmultiEnabled_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmultiEnabled.CheckedChanged
        Dim helper As New Helper(dpi)
        If chkmultiEnabled.Checked Then
            btnBrowseSplash1.Enabled = True
            btnBrowseSplash2.Enabled = True
            txtMulti1.Enabled = True
            txtMulti2.Enabled = True
            updwnTimeOut1.Enabled = True
            updwnTimeOut2.Enabled = True
            Dim carrierTimeout As Integer
            Dim msTimeout As Integer = CInt(helper.ReadRegTimeout("MSTimeout"))
            carrierTimeout = CInt(helper.ReadRegTimeout("CarrierTimeout"))
            If msTimeout <> carrierTimeout Then

                updwnTimeOut1.Value = msTimeout
                updwnTimeOut2.Value = carrierTimeout
            Else
                updwnTimeOut1.Value = 50
                updwnTimeOut2.Value = 12000

            End If
            chkRndSpl1.Enabled = True
            chkRndSpl2.Enabled = True

        Else
            btnBrowseSplash1.Enabled = False
            btnBrowseSplash2.Enabled = False
            updwnTimeOut1.Enabled = False
            updwnTimeOut2.Enabled = False
            txtMulti1.Enabled = False
            txtMulti2.Enabled = False
            chkRndSpl1.Enabled = False
            chkRndSpl2.Enabled = False

        End If
        helper = Nothing
    End Sub
    ''' <summary>
    ''' carrier selects txtMulti2 and the "CarrierBitmap" value. Otherwise txtMulti1 and "MSBitmap"
    ''' are used, with the IO mode state passed, which the carrier slot never receives. Exit Sub on
    ''' Cancel still leaves the Using block, so the dialog is disposed.
    ''' </summary>
    Private Sub DoBrowseMulti(ByVal carrier As Boolean)
        Dim txt As TextBox
        If carrier Then
            txt = txtMulti2
        Else
            txt = txtMulti1
        End If
        Dim r As Randomizer.Randomizer = New Randomizer.Randomizer(dpi)
        Using fd As MobilePractices.OpenFileDialogEx.OpenFileDialogEx = New OpenFileDialogEx
            fd.Text = "Choose a File"
            fd.Filter = "*.*"
            Dim f As String = String.Empty

            Select Case fd.ShowDialog()
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Windows.Forms.DialogResult.OK
                    f = fd.FileName
                    Try
                        Dim helper As Helper = New Helper(dpi)
                        ' The extension is lowered here, so ".PNG" matches the first case.
                        Dim exten As String = helper.CheckFile(f).ToLower
                        Select Case exten
                            ' PNG and BMP files are stored under their chosen path as they are.
                            Case ".png", ".bmp"
                                If carrier Then
                                    r.SetRegFileValue(f, "CarrierBitmap", False)

                                Else
                                    r.SetRegFileValue(f, "MSBitmap", chkIOMode.Checked)
                                End If
                                txt.Text = f
                            Case ".jpg", ".jpeg", ".gif", ".tif"
                                ' Other image types are first imported into splashDir, and the
                                ' path CreateSplashFromFile returns is what gets stored and shown.
                                f = helper.CreateSplashFromFile(fd.FileName, splashDir)
                                If carrier Then
                                    r.SetRegFileValue(f, "CarrierBitmap", False)
                                Else
                                    r.SetRegFileValue(f, "MSBitmap", chkIOMode.Checked)
                                End If
                                txt.Text = f
                            ' ".poo" and unlisted types show r.SCREEN_PATH and store nothing.
                            Case ".poo"
                                txt.Text = r.SCREEN_PATH
                            Case Else
                                txt.Text = r.SCREEN_PATH

                        End Select
                        helper = Nothing
                    Catch ex As Exception
                        ' Any failure in reading the type, importing or storing ends up as text in
                        ' the slot's box.
                        txt.Text = ex.Message
                    End Try
                Case Else
                    Exit Sub
            End Select
        End Using
    End Sub
    Private Sub btnBrowseSplash1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSplash1.Click
        Call DoBrowseMulti(False)
    End Sub

    Private Sub btnBrowseSplash2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSplash2.Click
        Call DoBrowseMulti(True)
    End Sub

    Private Sub lblHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelp.Click
        MsgBox("Choose a file/folder below or click the image on the left to get a preview.  To save the image to your splashes folder press 'Import' when available", MsgBoxStyle.OkOnly, "Import Help")
    End Sub

    ''' <summary>
    ''' Last scroll bar value seen, used to work out how far the help text should move.
    ''' </summary>
    Private _scrollVal As Integer = 0
    Private Sub VScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        ' The help text moves by the change in value, opposite to the scroll direction. Going from
        ' 0 to 30 moves it up 30 pixels, and going back to 10 moves it down 20.
        Dim t As Integer = Me.VScrollBar1.Value - _scrollVal
        If t < 0 Then
            t *= -1
        End If
        If Me.VScrollBar1.Value <= _scrollVal Then
            Me.lblHelpText.Location = New System.Drawing.Point(Me.lblHelpText.Location.X, Me.lblHelpText.Location.Y + t)
        Else

            Me.lblHelpText.Location = New System.Drawing.Point(Me.lblHelpText.Location.X, Me.lblHelpText.Location.Y - t)
        End If

        _scrollVal = Me.VScrollBar1.Value

    End Sub

#End Region

#End Region

    Private Sub lnkLblIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkLblIO.Click
        ' Only shows help text and changes no settings.
        MsgBox("IO Mode replaces the actual default splash screen file(rather than changing the registry setting). This will make SSR work with WM5 and the WM6 builds that don't use the registry. Note: IO Mode will disable the Multiple Splash Screen feature.", MsgBoxStyle.OkOnly, "IO Mode Help")
    End Sub

    Private Sub chkIOMode_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIOMode.CheckedChanged
        ' Checking IO mode unchecks multi-screen, whose handler then disables the multi-screen
        ' controls. Clearing IO mode leaves chkmultiEnabled disabled, and nothing here enables it
        ' again.
        If chkIOMode.Checked Then
            chkmultiEnabled.Checked = False
            chkmultiEnabled.Enabled = False
        End If
    End Sub
End Class
