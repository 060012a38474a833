<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplScrnRndStg
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Private mainMenu1 As System.Windows.Forms.MainMenu

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
    Me.mainMenu1 = New System.Windows.Forms.MainMenu
    Me.mnuSave = New System.Windows.Forms.MenuItem
    Me.mnuCancel = New System.Windows.Forms.MenuItem
    Me.txtPath = New System.Windows.Forms.TextBox
    Me.btnBrowse = New System.Windows.Forms.Button
    Me.lblHead = New System.Windows.Forms.Label
    Me.lblAuthor = New System.Windows.Forms.Label
    Me.btnBrowseSpecific = New System.Windows.Forms.Button
    Me.txtSplashSpecific = New System.Windows.Forms.TextBox
    Me.chkSingle = New System.Windows.Forms.CheckBox
    Me.picNextBoot = New System.Windows.Forms.PictureBox
    Me.lnklblAbout = New System.Windows.Forms.LinkLabel
    Me.lblNextBoot = New System.Windows.Forms.Label
    Me.btnRandom = New System.Windows.Forms.Button
    Me.btnReset = New System.Windows.Forms.Button
    Me.lblSpec = New System.Windows.Forms.Label
    Me.btnReplace = New System.Windows.Forms.Button
    Me.btnCustom = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'mainMenu1
    '
    Me.mainMenu1.MenuItems.Add(Me.mnuSave)
    Me.mainMenu1.MenuItems.Add(Me.mnuCancel)
    '
    'mnuSave
    '
    Me.mnuSave.Text = "Save"
    '
    'mnuCancel
    '
    Me.mnuCancel.Text = "Cancel"
    '
    'txtPath
    '
    Me.txtPath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtPath.Location = New System.Drawing.Point(0, 27)
    Me.txtPath.Name = "txtPath"
    Me.txtPath.Size = New System.Drawing.Size(169, 21)
    Me.txtPath.TabIndex = 0
    Me.txtPath.TabStop = False
    Me.txtPath.Text = "\My Documents\Splashes"
    '
    'btnBrowse
    '
    Me.btnBrowse.Location = New System.Drawing.Point(172, 27)
    Me.btnBrowse.Name = "btnBrowse"
    Me.btnBrowse.Size = New System.Drawing.Size(29, 21)
    Me.btnBrowse.TabIndex = 1
    Me.btnBrowse.Text = "..."
    '
    'lblHead
    '
    Me.lblHead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblHead.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.lblHead.Location = New System.Drawing.Point(8, 8)
    Me.lblHead.Name = "lblHead"
    Me.lblHead.Size = New System.Drawing.Size(227, 17)
    Me.lblHead.Text = "Splash Directory To Randomize: (.png, .bmp)"
    '
    'lblAuthor
    '
    Me.lblAuthor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.lblAuthor.Location = New System.Drawing.Point(3, 247)
    Me.lblAuthor.Name = "lblAuthor"
    Me.lblAuthor.Size = New System.Drawing.Size(147, 20)
    Me.lblAuthor.Text = "2009 Alex Morgan"
    '
    'btnBrowseSpecific
    '
    Me.btnBrowseSpecific.Enabled = False
    Me.btnBrowseSpecific.Location = New System.Drawing.Point(172, 71)
    Me.btnBrowseSpecific.Name = "btnBrowseSpecific"
    Me.btnBrowseSpecific.Size = New System.Drawing.Size(29, 22)
    Me.btnBrowseSpecific.TabIndex = 3
    Me.btnBrowseSpecific.Text = "..."
    '
    'txtSplashSpecific
    '
    Me.txtSplashSpecific.Enabled = False
    Me.txtSplashSpecific.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtSplashSpecific.Location = New System.Drawing.Point(0, 72)
    Me.txtSplashSpecific.Name = "txtSplashSpecific"
    Me.txtSplashSpecific.Size = New System.Drawing.Size(169, 21)
    Me.txtSplashSpecific.TabIndex = 0
    Me.txtSplashSpecific.TabStop = False
    '
    'chkSingle
    '
    Me.chkSingle.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.chkSingle.Location = New System.Drawing.Point(2, 51)
    Me.chkSingle.Name = "chkSingle"
    Me.chkSingle.Size = New System.Drawing.Size(127, 18)
    Me.chkSingle.TabIndex = 2
    Me.chkSingle.Text = "Use Specific Screen"
    '
    'picNextBoot
    '
    Me.picNextBoot.Location = New System.Drawing.Point(105, 116)
    Me.picNextBoot.Name = "picNextBoot"
    Me.picNextBoot.Size = New System.Drawing.Size(96, 128)
    '
    'lnklblAbout
    '
    Me.lnklblAbout.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.lnklblAbout.Location = New System.Drawing.Point(156, 247)
    Me.lnklblAbout.Name = "lnklblAbout"
    Me.lnklblAbout.Size = New System.Drawing.Size(45, 20)
    Me.lnklblAbout.TabIndex = 8
    Me.lnklblAbout.Text = "About"
    '
    'lblNextBoot
    '
    Me.lblNextBoot.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.lblNextBoot.Location = New System.Drawing.Point(4, 116)
    Me.lblNextBoot.Name = "lblNextBoot"
    Me.lblNextBoot.Size = New System.Drawing.Size(95, 17)
    Me.lblNextBoot.Text = "Next Boot ->"
    '
    'btnRandom
    '
    Me.btnRandom.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.btnRandom.Location = New System.Drawing.Point(4, 136)
    Me.btnRandom.Name = "btnRandom"
    Me.btnRandom.Size = New System.Drawing.Size(87, 20)
    Me.btnRandom.TabIndex = 4
    Me.btnRandom.Text = "Randomize"
    '
    'btnReset
    '
    Me.btnReset.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.btnReset.Location = New System.Drawing.Point(4, 162)
    Me.btnReset.Name = "btnReset"
    Me.btnReset.Size = New System.Drawing.Size(88, 20)
    Me.btnReset.TabIndex = 5
    Me.btnReset.Text = "Use Default"
    '
    'lblSpec
    '
    Me.lblSpec.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.lblSpec.Location = New System.Drawing.Point(80, 96)
    Me.lblSpec.Name = "lblSpec"
    Me.lblSpec.Size = New System.Drawing.Size(121, 17)
    Me.lblSpec.Text = "(.bmp,.gif,.jpg,.png,.tif)"
    '
    'btnReplace
    '
    Me.btnReplace.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.btnReplace.Location = New System.Drawing.Point(4, 214)
    Me.btnReplace.Name = "btnReplace"
    Me.btnReplace.Size = New System.Drawing.Size(88, 20)
    Me.btnReplace.TabIndex = 6
    Me.btnReplace.Text = "Replace Default"
    '
    'btnCustom
    '
    Me.btnCustom.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
    Me.btnCustom.Location = New System.Drawing.Point(4, 188)
    Me.btnCustom.Name = "btnCustom"
    Me.btnCustom.Size = New System.Drawing.Size(87, 20)
    Me.btnCustom.TabIndex = 7
    Me.btnCustom.Text = "Import/Multi..."
    '
    'SplScrnRndStg
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.ClientSize = New System.Drawing.Size(238, 295)
    Me.Controls.Add(Me.btnReplace)
    Me.Controls.Add(Me.btnCustom)
    Me.Controls.Add(Me.lblSpec)
    Me.Controls.Add(Me.btnReset)
    Me.Controls.Add(Me.btnRandom)
    Me.Controls.Add(Me.lblNextBoot)
    Me.Controls.Add(Me.lnklblAbout)
    Me.Controls.Add(Me.picNextBoot)
    Me.Controls.Add(Me.chkSingle)
    Me.Controls.Add(Me.btnBrowseSpecific)
    Me.Controls.Add(Me.txtSplashSpecific)
    Me.Controls.Add(Me.lblAuthor)
    Me.Controls.Add(Me.lblHead)
    Me.Controls.Add(Me.btnBrowse)
    Me.Controls.Add(Me.txtPath)
    Me.MaximizeBox = False
    Me.Menu = Me.mainMenu1
    Me.MinimizeBox = False
    Me.Name = "SplScrnRndStg"
    Me.Text = "SplScrn Randomizer Settings"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
  Friend WithEvents txtPath As System.Windows.Forms.TextBox
  Friend WithEvents btnBrowse As System.Windows.Forms.Button
  Friend WithEvents lblHead As System.Windows.Forms.Label
  Friend WithEvents lblAuthor As System.Windows.Forms.Label
  Friend WithEvents btnBrowseSpecific As System.Windows.Forms.Button
  Friend WithEvents txtSplashSpecific As System.Windows.Forms.TextBox
  Friend WithEvents chkSingle As System.Windows.Forms.CheckBox
  Friend WithEvents picNextBoot As System.Windows.Forms.PictureBox
  Friend WithEvents lnklblAbout As System.Windows.Forms.LinkLabel
  Friend WithEvents lblNextBoot As System.Windows.Forms.Label
  Friend WithEvents btnRandom As System.Windows.Forms.Button
  Friend WithEvents btnReset As System.Windows.Forms.Button
  Friend WithEvents lblSpec As System.Windows.Forms.Label
  Friend WithEvents btnReplace As System.Windows.Forms.Button
  Friend WithEvents btnCustom As System.Windows.Forms.Button

End Class
