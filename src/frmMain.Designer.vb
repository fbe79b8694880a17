<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Available Firmware", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("     Please Wait! Downloading firmware information...")
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtTitle = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DownloadFirmwareInfo = New System.ComponentModel.BackgroundWorker()
        Me.FileCopyWorker = New System.ComponentModel.BackgroundWorker()
        Me.MyTabControl = New PMUpdater.ucHideableTabControl()
        Me.tabAbout = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabDetectPMD = New System.Windows.Forms.TabPage()
        Me.pnlPacemakerInfo = New System.Windows.Forms.Panel()
        Me.txtSerialNo = New System.Windows.Forms.Label()
        Me.txtSoftware = New System.Windows.Forms.Label()
        Me.txtFirmware = New System.Windows.Forms.Label()
        Me.txtBootloader = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPacemakerState = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabFirmware = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ChkBetaFirmware = New System.Windows.Forms.CheckBox()
        Me.btnDownloadandInstall = New System.Windows.Forms.Button()
        Me.FirmwareListView = New System.Windows.Forms.ListView()
        Me.Description = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FirmwareType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateAdded = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.edFirmwareFile = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabDownload = New System.Windows.Forms.TabPage()
        Me.downloadProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblDownloadingFirmware = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tabFinish = New System.Windows.Forms.TabPage()
        Me.InstallProgressLabel = New System.Windows.Forms.Label()
        Me.CopyProgressLabel = New System.Windows.Forms.Label()
        Me.InstallProgressBar = New System.Windows.Forms.ProgressBar()
        Me.CopyProgressBar = New System.Windows.Forms.ProgressBar()
        Me.cbxLaunchExplorer = New System.Windows.Forms.CheckBox()
        Me.txtUpdateInfo = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MyTabControl.SuspendLayout()
        Me.tabAbout.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tabDetectPMD.SuspendLayout()
        Me.pnlPacemakerInfo.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.tabFirmware.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.tabDownload.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.tabFinish.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(13, Byte), Integer))
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.txtTitle)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(739, 43)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.PMUpdater.My.Resources.Resources.Pacemaker
        Me.PictureBox1.Location = New System.Drawing.Point(4, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'txtTitle
        '
        Me.txtTitle.AutoSize = True
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.Color.White
        Me.txtTitle.Location = New System.Drawing.Point(39, 7)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(335, 29)
        Me.txtTitle.TabIndex = 0
        Me.txtTitle.Text = "Pacemaker Firmware Updater"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(13, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.btnBack)
        Me.Panel2.Controls.Add(Me.btnNext)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 479)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(739, 36)
        Me.Panel2.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(13, Byte), Integer), CType(CType(13, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(12, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(544, 24)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Version 1.04 by Alex and Sam"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(568, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(78, 24)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Location = New System.Drawing.Point(652, 6)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 24)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "&Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Image = Global.PMUpdater.My.Resources.Resources.Close_Box_Red
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(652, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 24)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "   Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Firmware Files (*.pfw)|*.pfw|All files (*.*)|*.*"
        Me.OpenFileDialog1.Title = "Select Pacemaker Firmware File"
        '
        'DownloadFirmwareInfo
        '
        '
        'FileCopyWorker
        '
        Me.FileCopyWorker.WorkerReportsProgress = True
        '
        'MyTabControl
        '
        Me.MyTabControl.Controls.Add(Me.tabAbout)
        Me.MyTabControl.Controls.Add(Me.tabDetectPMD)
        Me.MyTabControl.Controls.Add(Me.tabFirmware)
        Me.MyTabControl.Controls.Add(Me.tabDownload)
        Me.MyTabControl.Controls.Add(Me.tabFinish)
        Me.MyTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyTabControl.Location = New System.Drawing.Point(0, 43)
        Me.MyTabControl.Multiline = True
        Me.MyTabControl.Name = "MyTabControl"
        Me.MyTabControl.SelectedIndex = 0
        Me.MyTabControl.Size = New System.Drawing.Size(739, 436)
        Me.MyTabControl.TabIndex = 3
        '
        'tabAbout
        '
        Me.tabAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.tabAbout.Controls.Add(Me.Label13)
        Me.tabAbout.Controls.Add(Me.Label9)
        Me.tabAbout.Controls.Add(Me.Panel3)
        Me.tabAbout.Controls.Add(Me.Label2)
        Me.tabAbout.Controls.Add(Me.Label1)
        Me.tabAbout.Location = New System.Drawing.Point(4, 23)
        Me.tabAbout.Name = "tabAbout"
        Me.tabAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbout.Size = New System.Drawing.Size(731, 409)
        Me.tabAbout.TabIndex = 0
        Me.tabAbout.Text = "tabAbout"
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(3, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(725, 113)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(8, 320)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 20)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Please Note:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(725, 24)
        Me.Panel3.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "About"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 340)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(711, 66)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(725, 21)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "This application will aid you in updating the firmware of your Pacemaker device. "
        '
        'tabDetectPMD
        '
        Me.tabDetectPMD.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.tabDetectPMD.Controls.Add(Me.pnlPacemakerInfo)
        Me.tabDetectPMD.Controls.Add(Me.txtPacemakerState)
        Me.tabDetectPMD.Controls.Add(Me.Panel4)
        Me.tabDetectPMD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.tabDetectPMD.Location = New System.Drawing.Point(4, 23)
        Me.tabDetectPMD.Name = "tabDetectPMD"
        Me.tabDetectPMD.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetectPMD.Size = New System.Drawing.Size(731, 409)
        Me.tabDetectPMD.TabIndex = 1
        Me.tabDetectPMD.Text = "tabDetectPMD"
        '
        'pnlPacemakerInfo
        '
        Me.pnlPacemakerInfo.Controls.Add(Me.txtSerialNo)
        Me.pnlPacemakerInfo.Controls.Add(Me.txtSoftware)
        Me.pnlPacemakerInfo.Controls.Add(Me.txtFirmware)
        Me.pnlPacemakerInfo.Controls.Add(Me.txtBootloader)
        Me.pnlPacemakerInfo.Controls.Add(Me.Label16)
        Me.pnlPacemakerInfo.Controls.Add(Me.Label12)
        Me.pnlPacemakerInfo.Controls.Add(Me.Label11)
        Me.pnlPacemakerInfo.Controls.Add(Me.Label8)
        Me.pnlPacemakerInfo.Location = New System.Drawing.Point(40, 101)
        Me.pnlPacemakerInfo.Name = "pnlPacemakerInfo"
        Me.pnlPacemakerInfo.Size = New System.Drawing.Size(486, 132)
        Me.pnlPacemakerInfo.TabIndex = 8
        Me.pnlPacemakerInfo.Visible = False
        '
        'txtSerialNo
        '
        Me.txtSerialNo.AutoSize = True
        Me.txtSerialNo.Location = New System.Drawing.Point(84, 94)
        Me.txtSerialNo.Name = "txtSerialNo"
        Me.txtSerialNo.Size = New System.Drawing.Size(31, 13)
        Me.txtSerialNo.TabIndex = 7
        Me.txtSerialNo.Text = "< ? >"
        '
        'txtSoftware
        '
        Me.txtSoftware.AutoSize = True
        Me.txtSoftware.Location = New System.Drawing.Point(84, 67)
        Me.txtSoftware.Name = "txtSoftware"
        Me.txtSoftware.Size = New System.Drawing.Size(31, 13)
        Me.txtSoftware.TabIndex = 6
        Me.txtSoftware.Text = "< ? >"
        '
        'txtFirmware
        '
        Me.txtFirmware.AutoSize = True
        Me.txtFirmware.Location = New System.Drawing.Point(84, 40)
        Me.txtFirmware.Name = "txtFirmware"
        Me.txtFirmware.Size = New System.Drawing.Size(31, 13)
        Me.txtFirmware.TabIndex = 5
        Me.txtFirmware.Text = "< ? >"
        '
        'txtBootloader
        '
        Me.txtBootloader.AutoSize = True
        Me.txtBootloader.Location = New System.Drawing.Point(84, 13)
        Me.txtBootloader.Name = "txtBootloader"
        Me.txtBootloader.Size = New System.Drawing.Size(31, 13)
        Me.txtBootloader.TabIndex = 4
        Me.txtBootloader.Text = "< ? >"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 94)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Serial No.:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Software:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Firmware:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Bootloader:"
        '
        'txtPacemakerState
        '
        Me.txtPacemakerState.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPacemakerState.ForeColor = System.Drawing.Color.White
        Me.txtPacemakerState.Location = New System.Drawing.Point(3, 39)
        Me.txtPacemakerState.Name = "txtPacemakerState"
        Me.txtPacemakerState.Size = New System.Drawing.Size(725, 59)
        Me.txtPacemakerState.TabIndex = 7
        Me.txtPacemakerState.Text = "< connection state goes here >"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(725, 24)
        Me.Panel4.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(194, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Pacemaker Connection"
        '
        'tabFirmware
        '
        Me.tabFirmware.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.tabFirmware.Controls.Add(Me.SplitContainer1)
        Me.tabFirmware.Controls.Add(Me.Panel5)
        Me.tabFirmware.Location = New System.Drawing.Point(4, 23)
        Me.tabFirmware.Name = "tabFirmware"
        Me.tabFirmware.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFirmware.Size = New System.Drawing.Size(731, 409)
        Me.tabFirmware.TabIndex = 2
        Me.tabFirmware.Text = "tabFirmware"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 27)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChkBetaFirmware)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnDownloadandInstall)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FirmwareListView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnBrowse)
        Me.SplitContainer1.Panel2.Controls.Add(Me.edFirmwareFile)
        Me.SplitContainer1.Size = New System.Drawing.Size(725, 379)
        Me.SplitContainer1.SplitterDistance = 280
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 11
        '
        'ChkBetaFirmware
        '
        Me.ChkBetaFirmware.AutoSize = True
        Me.ChkBetaFirmware.Checked = True
        Me.ChkBetaFirmware.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBetaFirmware.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.ChkBetaFirmware.Location = New System.Drawing.Point(589, 3)
        Me.ChkBetaFirmware.Name = "ChkBetaFirmware"
        Me.ChkBetaFirmware.Size = New System.Drawing.Size(131, 17)
        Me.ChkBetaFirmware.TabIndex = 11
        Me.ChkBetaFirmware.Text = "Include Beta Firmware"
        Me.ChkBetaFirmware.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBetaFirmware.UseVisualStyleBackColor = True
        '
        'btnDownloadandInstall
        '
        Me.btnDownloadandInstall.Enabled = False
        Me.btnDownloadandInstall.Location = New System.Drawing.Point(491, 257)
        Me.btnDownloadandInstall.Name = "btnDownloadandInstall"
        Me.btnDownloadandInstall.Size = New System.Drawing.Size(229, 23)
        Me.btnDownloadandInstall.TabIndex = 8
        Me.btnDownloadandInstall.Text = "Download and Install Selected Version"
        Me.btnDownloadandInstall.UseVisualStyleBackColor = True
        '
        'FirmwareListView
        '
        Me.FirmwareListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Description, Me.FirmwareType, Me.DateAdded})
        ListViewGroup1.Header = "Available Firmware"
        ListViewGroup1.Name = "ListViewGroup1"
        Me.FirmwareListView.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1})
        ListViewItem1.Group = ListViewGroup1
        Me.FirmwareListView.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.FirmwareListView.Location = New System.Drawing.Point(5, 23)
        Me.FirmwareListView.MultiSelect = False
        Me.FirmwareListView.Name = "FirmwareListView"
        Me.FirmwareListView.ShowItemToolTips = True
        Me.FirmwareListView.Size = New System.Drawing.Size(715, 229)
        Me.FirmwareListView.TabIndex = 7
        Me.FirmwareListView.TileSize = New System.Drawing.Size(200, 75)
        Me.FirmwareListView.UseCompatibleStateImageBehavior = False
        Me.FirmwareListView.View = System.Windows.Forms.View.Details
        '
        'Description
        '
        Me.Description.Text = "Version and Description"
        Me.Description.Width = 500
        '
        'FirmwareType
        '
        Me.FirmwareType.Text = "Type"
        Me.FirmwareType.Width = 90
        '
        'DateAdded
        '
        Me.DateAdded.Text = "Date Added"
        Me.DateAdded.Width = 115
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(9, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(333, 16)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Or select a firmware file you have already downloaded:"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(12, 55)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 10
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'edFirmwareFile
        '
        Me.edFirmwareFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edFirmwareFile.Location = New System.Drawing.Point(12, 29)
        Me.edFirmwareFile.Name = "edFirmwareFile"
        Me.edFirmwareFile.Size = New System.Drawing.Size(698, 20)
        Me.edFirmwareFile.TabIndex = 9
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel5.Location = New System.Drawing.Point(3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(725, 24)
        Me.Panel5.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(156, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Find Firmware File"
        '
        'tabDownload
        '
        Me.tabDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.tabDownload.Controls.Add(Me.downloadProgressBar)
        Me.tabDownload.Controls.Add(Me.lblDownloadingFirmware)
        Me.tabDownload.Controls.Add(Me.Label15)
        Me.tabDownload.Controls.Add(Me.Panel7)
        Me.tabDownload.Location = New System.Drawing.Point(4, 23)
        Me.tabDownload.Name = "tabDownload"
        Me.tabDownload.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDownload.Size = New System.Drawing.Size(731, 409)
        Me.tabDownload.TabIndex = 4
        Me.tabDownload.Text = "tabDownload"
        '
        'downloadProgressBar
        '
        Me.downloadProgressBar.Location = New System.Drawing.Point(51, 122)
        Me.downloadProgressBar.Name = "downloadProgressBar"
        Me.downloadProgressBar.Size = New System.Drawing.Size(622, 23)
        Me.downloadProgressBar.TabIndex = 11
        '
        'lblDownloadingFirmware
        '
        Me.lblDownloadingFirmware.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDownloadingFirmware.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.lblDownloadingFirmware.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloadingFirmware.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblDownloadingFirmware.Location = New System.Drawing.Point(3, 71)
        Me.lblDownloadingFirmware.Name = "lblDownloadingFirmware"
        Me.lblDownloadingFirmware.Size = New System.Drawing.Size(725, 37)
        Me.lblDownloadingFirmware.TabIndex = 10
        Me.lblDownloadingFirmware.Text = "Selected firmware is displayed here"
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(3, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(725, 21)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Please wait whilst the selected firmware is downloaded to your computer..."
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel7.Location = New System.Drawing.Point(3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(725, 24)
        Me.Panel7.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(190, 20)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Downloading Firmware"
        '
        'tabFinish
        '
        Me.tabFinish.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.tabFinish.Controls.Add(Me.InstallProgressLabel)
        Me.tabFinish.Controls.Add(Me.CopyProgressLabel)
        Me.tabFinish.Controls.Add(Me.InstallProgressBar)
        Me.tabFinish.Controls.Add(Me.CopyProgressBar)
        Me.tabFinish.Controls.Add(Me.cbxLaunchExplorer)
        Me.tabFinish.Controls.Add(Me.txtUpdateInfo)
        Me.tabFinish.Controls.Add(Me.Panel6)
        Me.tabFinish.Location = New System.Drawing.Point(4, 23)
        Me.tabFinish.Name = "tabFinish"
        Me.tabFinish.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFinish.Size = New System.Drawing.Size(731, 409)
        Me.tabFinish.TabIndex = 3
        Me.tabFinish.Text = "tabFinish"
        '
        'InstallProgressLabel
        '
        Me.InstallProgressLabel.AutoSize = True
        Me.InstallProgressLabel.ForeColor = System.Drawing.Color.White
        Me.InstallProgressLabel.Location = New System.Drawing.Point(48, 193)
        Me.InstallProgressLabel.Name = "InstallProgressLabel"
        Me.InstallProgressLabel.Size = New System.Drawing.Size(270, 13)
        Me.InstallProgressLabel.TabIndex = 15
        Me.InstallProgressLabel.Text = "Stage 2/2: Ejecting Pacemaker and Completing Update"
        Me.InstallProgressLabel.Visible = False
        '
        'CopyProgressLabel
        '
        Me.CopyProgressLabel.AutoSize = True
        Me.CopyProgressLabel.ForeColor = System.Drawing.Color.White
        Me.CopyProgressLabel.Location = New System.Drawing.Point(48, 107)
        Me.CopyProgressLabel.Name = "CopyProgressLabel"
        Me.CopyProgressLabel.Size = New System.Drawing.Size(213, 13)
        Me.CopyProgressLabel.TabIndex = 14
        Me.CopyProgressLabel.Text = "Stage 1/2: Copying Firmware to Pacemaker"
        Me.CopyProgressLabel.Visible = False
        '
        'InstallProgressBar
        '
        Me.InstallProgressBar.Location = New System.Drawing.Point(51, 209)
        Me.InstallProgressBar.Name = "InstallProgressBar"
        Me.InstallProgressBar.Size = New System.Drawing.Size(622, 23)
        Me.InstallProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.InstallProgressBar.TabIndex = 13
        Me.InstallProgressBar.Visible = False
        '
        'CopyProgressBar
        '
        Me.CopyProgressBar.Location = New System.Drawing.Point(51, 123)
        Me.CopyProgressBar.Name = "CopyProgressBar"
        Me.CopyProgressBar.Size = New System.Drawing.Size(622, 23)
        Me.CopyProgressBar.TabIndex = 12
        Me.CopyProgressBar.Visible = False
        '
        'cbxLaunchExplorer
        '
        Me.cbxLaunchExplorer.AutoSize = True
        Me.cbxLaunchExplorer.Checked = True
        Me.cbxLaunchExplorer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxLaunchExplorer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.cbxLaunchExplorer.Location = New System.Drawing.Point(8, 314)
        Me.cbxLaunchExplorer.Name = "cbxLaunchExplorer"
        Me.cbxLaunchExplorer.Size = New System.Drawing.Size(146, 17)
        Me.cbxLaunchExplorer.TabIndex = 10
        Me.cbxLaunchExplorer.Text = "Launch Explorer on close"
        Me.cbxLaunchExplorer.UseVisualStyleBackColor = True
        Me.cbxLaunchExplorer.Visible = False
        '
        'txtUpdateInfo
        '
        Me.txtUpdateInfo.AutoSize = True
        Me.txtUpdateInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpdateInfo.ForeColor = System.Drawing.Color.White
        Me.txtUpdateInfo.Location = New System.Drawing.Point(4, 39)
        Me.txtUpdateInfo.Name = "txtUpdateInfo"
        Me.txtUpdateInfo.Size = New System.Drawing.Size(398, 20)
        Me.txtUpdateInfo.TabIndex = 9
        Me.txtUpdateInfo.Text = "Press the ""Update"" button to start the firmware update."
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(725, 24)
        Me.Panel6.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Apply Update"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 515)
        Me.Controls.Add(Me.MyTabControl)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PMUpdater"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.MyTabControl.ResumeLayout(False)
        Me.tabAbout.ResumeLayout(False)
        Me.tabAbout.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.tabDetectPMD.ResumeLayout(False)
        Me.pnlPacemakerInfo.ResumeLayout(False)
        Me.pnlPacemakerInfo.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.tabFirmware.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.tabDownload.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.tabFinish.ResumeLayout(False)
        Me.tabFinish.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtTitle As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents MyTabControl As ucHideableTabControl
    Friend WithEvents tabAbout As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabDetectPMD As System.Windows.Forms.TabPage
    Friend WithEvents tabFirmware As System.Windows.Forms.TabPage
    Friend WithEvents tabFinish As System.Windows.Forms.TabPage
    Friend WithEvents txtPacemakerState As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents edFirmwareFile As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtUpdateInfo As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FirmwareListView As System.Windows.Forms.ListView
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents FirmwareType As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateAdded As System.Windows.Forms.ColumnHeader
    Friend WithEvents DownloadFirmwareInfo As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnDownloadandInstall As System.Windows.Forms.Button
    Friend WithEvents tabDownload As System.Windows.Forms.TabPage
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents downloadProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDownloadingFirmware As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cbxLaunchExplorer As System.Windows.Forms.CheckBox
    Friend WithEvents pnlPacemakerInfo As System.Windows.Forms.Panel
    Friend WithEvents txtSerialNo As System.Windows.Forms.Label
    Friend WithEvents txtSoftware As System.Windows.Forms.Label
    Friend WithEvents txtFirmware As System.Windows.Forms.Label
    Friend WithEvents txtBootloader As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CopyProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents FileCopyWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CopyProgressLabel As System.Windows.Forms.Label
    Friend WithEvents InstallProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents InstallProgressLabel As System.Windows.Forms.Label
    Friend WithEvents ChkBetaFirmware As System.Windows.Forms.CheckBox

End Class
