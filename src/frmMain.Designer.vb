Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                ' Under Mono a tray icon disposed while shown keeps the process from exiting.
                icoMain.Visible = False
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents picNo As System.Windows.Forms.PictureBox
    Friend WithEvents picYes As System.Windows.Forms.PictureBox
    Friend WithEvents HiddenDiv As System.Windows.Forms.MenuItem
    Friend WithEvents tmrMain As System.Timers.Timer
    Friend WithEvents mnuBackLegoGod As System.Windows.Forms.MenuItem
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents icoMain As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents tmrBlink As System.Timers.Timer
    Friend WithEvents tmrBlink2 As System.Timers.Timer
    Friend WithEvents mnuTest As System.Windows.Forms.MenuItem
    Friend WithEvents H3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuShow As System.Windows.Forms.MenuItem
    Friend WithEvents tmrTest As System.Timers.Timer
    Friend WithEvents mnuBack As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackDBJesus As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackCustom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackDefault As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCaption As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuBackFSM As System.Windows.Forms.MenuItem
    Friend WithEvents H1 As System.Windows.Forms.MenuItem
    Friend WithEvents H2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackHand As System.Windows.Forms.MenuItem
    Friend WithEvents tmrRescue As System.Timers.Timer
    Friend WithEvents mnuAlwaysOnTop As System.Windows.Forms.MenuItem
    Friend WithEvents tmrHide As System.Timers.Timer
    Friend WithEvents imgMain As System.Windows.Forms.ImageList
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents mnuBackFace As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackJesus As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.tmrMain = New System.Timers.Timer
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.picNo = New System.Windows.Forms.PictureBox
        Me.picYes = New System.Windows.Forms.PictureBox
        Me.icoMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuMain = New System.Windows.Forms.ContextMenu
        Me.mnuTest = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.H1 = New System.Windows.Forms.MenuItem
        Me.mnuCaption = New System.Windows.Forms.MenuItem
        Me.mnuBack = New System.Windows.Forms.MenuItem
        Me.mnuBackFSM = New System.Windows.Forms.MenuItem
        Me.mnuBackLegoGod = New System.Windows.Forms.MenuItem
        Me.mnuBackDBJesus = New System.Windows.Forms.MenuItem
        Me.HiddenDiv = New System.Windows.Forms.MenuItem
        Me.mnuBackCustom = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuBackDefault = New System.Windows.Forms.MenuItem
        Me.mnuBackHand = New System.Windows.Forms.MenuItem
        Me.mnuBackFace = New System.Windows.Forms.MenuItem
        Me.mnuBackJesus = New System.Windows.Forms.MenuItem
        Me.H3 = New System.Windows.Forms.MenuItem
        Me.mnuMin = New System.Windows.Forms.MenuItem
        Me.mnuAlwaysOnTop = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.H2 = New System.Windows.Forms.MenuItem
        Me.mnuShow = New System.Windows.Forms.MenuItem
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.tmrBlink = New System.Timers.Timer
        Me.tmrBlink2 = New System.Timers.Timer
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.tmrTest = New System.Timers.Timer
        Me.tmrRescue = New System.Timers.Timer
        Me.tmrHide = New System.Timers.Timer
        Me.imgMain = New System.Windows.Forms.ImageList(Me.components)
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.tmrMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrBlink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrBlink2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrRescue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrHide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrMain
        '
        Me.tmrMain.Enabled = True
        Me.tmrMain.SynchronizingObject = Me
        '
        'picMain
        '
        Me.picMain.BackColor = System.Drawing.Color.FromArgb(CType(128, Byte), CType(255, Byte), CType(255, Byte))
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(160, 120)
        Me.picMain.TabIndex = 1
        Me.picMain.TabStop = False
        '
        'picNo
        '
        Me.picNo.Image = CType(resources.GetObject("picNo.Image"), System.Drawing.Bitmap)
        Me.picNo.Location = New System.Drawing.Point(8, 104)
        Me.picNo.Name = "picNo"
        Me.picNo.Size = New System.Drawing.Size(8, 8)
        Me.picNo.TabIndex = 4
        Me.picNo.TabStop = False
        Me.picNo.Visible = False
        '
        'picYes
        '
        Me.picYes.Image = CType(resources.GetObject("picYes.Image"), System.Drawing.Bitmap)
        Me.picYes.Location = New System.Drawing.Point(24, 104)
        Me.picYes.Name = "picYes"
        Me.picYes.Size = New System.Drawing.Size(8, 8)
        Me.picYes.TabIndex = 5
        Me.picYes.TabStop = False
        Me.picYes.Visible = False
        '
        'icoMain
        '
        Me.icoMain.ContextMenu = Me.mnuMain
        Me.icoMain.Text = "God Not Detected"
        Me.icoMain.Visible = True
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTest, Me.mnuHelp, Me.H1, Me.mnuCaption, Me.mnuBack, Me.H3, Me.mnuMin, Me.mnuAlwaysOnTop, Me.mnuSave, Me.H2, Me.mnuShow, Me.mnuQuit})
        '
        'mnuTest
        '
        Me.mnuTest.Index = 0
        Me.mnuTest.Text = "&Test"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 1
        Me.mnuHelp.Text = "&Help"
        '
        'H1
        '
        Me.H1.Index = 2
        Me.H1.Text = "-"
        '
        'mnuCaption
        '
        Me.mnuCaption.Index = 3
        Me.mnuCaption.Text = "&Change Caption"
        '
        'mnuBack
        '
        Me.mnuBack.Index = 4
        Me.mnuBack.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBackFSM, Me.mnuBackLegoGod, Me.mnuBackDBJesus, Me.HiddenDiv, Me.mnuBackCustom, Me.MenuItem3, Me.mnuBackDefault, Me.mnuBackHand, Me.mnuBackFace, Me.mnuBackJesus})
        Me.mnuBack.Text = "&Background "
        '
        'mnuBackFSM
        '
        Me.mnuBackFSM.Index = 0
        Me.mnuBackFSM.RadioCheck = True
        Me.mnuBackFSM.Text = "&Flying Spaghetti Monster"
        Me.mnuBackFSM.Visible = False
        '
        'mnuBackLegoGod
        '
        Me.mnuBackLegoGod.Index = 1
        Me.mnuBackLegoGod.RadioCheck = True
        Me.mnuBackLegoGod.Text = "&Lego God"
        Me.mnuBackLegoGod.Visible = False
        '
        'mnuBackDBJesus
        '
        Me.mnuBackDBJesus.Index = 2
        Me.mnuBackDBJesus.RadioCheck = True
        Me.mnuBackDBJesus.Text = "&Drunk && Bitter Jesus"
        Me.mnuBackDBJesus.Visible = False
        '
        'HiddenDiv
        '
        Me.HiddenDiv.Index = 3
        Me.HiddenDiv.Text = "-"
        Me.HiddenDiv.Visible = False
        '
        'mnuBackCustom
        '
        Me.mnuBackCustom.Index = 4
        Me.mnuBackCustom.RadioCheck = True
        Me.mnuBackCustom.Text = "&Custom..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'mnuBackDefault
        '
        Me.mnuBackDefault.Index = 6
        Me.mnuBackDefault.RadioCheck = True
        Me.mnuBackDefault.Text = "&Sunset (Default)"
        '
        'mnuBackHand
        '
        Me.mnuBackHand.Index = 7
        Me.mnuBackHand.RadioCheck = True
        Me.mnuBackHand.Text = "&Hand of God"
        '
        'mnuBackFace
        '
        Me.mnuBackFace.Index = 8
        Me.mnuBackFace.RadioCheck = True
        Me.mnuBackFace.Text = "&Face of God"
        '
        'mnuBackJesus
        '
        Me.mnuBackJesus.Index = 9
        Me.mnuBackJesus.RadioCheck = True
        Me.mnuBackJesus.Text = "&Jesus"
        '
        'H3
        '
        Me.H3.Index = 5
        Me.H3.Text = "-"
        '
        'mnuMin
        '
        Me.mnuMin.Index = 6
        Me.mnuMin.Text = "Start &Minimized"
        '
        'mnuAlwaysOnTop
        '
        Me.mnuAlwaysOnTop.Index = 7
        Me.mnuAlwaysOnTop.Text = "&Always on Top"
        '
        'mnuSave
        '
        Me.mnuSave.Index = 8
        Me.mnuSave.Text = "Sa&ve Position"
        '
        'H2
        '
        Me.H2.Index = 9
        Me.H2.Text = "-"
        '
        'mnuShow
        '
        Me.mnuShow.Index = 10
        Me.mnuShow.Text = "&Show Detector"
        '
        'mnuQuit
        '
        Me.mnuQuit.Index = 11
        Me.mnuQuit.Text = "&Quit"
        '
        'tmrBlink
        '
        Me.tmrBlink.Interval = 666
        Me.tmrBlink.SynchronizingObject = Me
        '
        'tmrBlink2
        '
        Me.tmrBlink2.Interval = 334
        Me.tmrBlink2.SynchronizingObject = Me
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.CheckPathExists = False
        Me.OpenFileDialog1.Filter = "Common Image Formats|*.BMP;*.JPG;*.GIF;*.PNG|All files|*.*"
        '
        'tmrTest
        '
        Me.tmrTest.Interval = 5050
        Me.tmrTest.SynchronizingObject = Me
        '
        'tmrRescue
        '
        Me.tmrRescue.Interval = 1000
        Me.tmrRescue.SynchronizingObject = Me
        '
        'tmrHide
        '
        Me.tmrHide.Interval = 1
        Me.tmrHide.SynchronizingObject = Me
        '
        'imgMain
        '
        Me.imgMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imgMain.ImageSize = New System.Drawing.Size(160, 120)
        Me.imgMain.ImageStream = CType(resources.GetObject("imgMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgIcons
        '
        Me.imgIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(160, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picYes, Me.picNo, Me.picMain})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.Tag = "166, 142"
        Me.Text = "Vitual God Detector"
        CType(Me.tmrMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrBlink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrBlink2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrRescue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrHide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
