Partial Class frmNTFSFix
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bttnStart As System.Windows.Forms.Button
    Friend WithEvents pnlWizStart As System.Windows.Forms.Panel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lnkWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents optAdd As System.Windows.Forms.RadioButton
    Friend WithEvents optReplace As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNTFSFix))
        Me.pnlWiz1 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblinfo1 = New System.Windows.Forms.Label()
        Me.lblWiz1 = New System.Windows.Forms.Label()
        Me.bttnBack1 = New System.Windows.Forms.Button()
        Me.bttnNext1 = New System.Windows.Forms.Button()
        Me.bttnRemove = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bttnAdd = New System.Windows.Forms.Button()
        Me.tvTrustees = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboPermissions = New System.Windows.Forms.ComboBox()
        Me.txtTrustee = New System.Windows.Forms.TextBox()
        Me.mnuTrustee = New System.Windows.Forms.ContextMenu()
        Me.pnlWiz2 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lvFolders = New System.Windows.Forms.ListView()
        Me.mnuFolders = New System.Windows.Forms.ContextMenu()
        Me.bttnOpenRoot = New System.Windows.Forms.Button()
        Me.txtRoot = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bttnBack2 = New System.Windows.Forms.Button()
        Me.bttnNext2 = New System.Windows.Forms.Button()
        Me.pnlWiz3 = New System.Windows.Forms.Panel()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.tvSelection = New System.Windows.Forms.TreeView()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.bttnBack3 = New System.Windows.Forms.Button()
        Me.bttnFinish = New System.Windows.Forms.Button()
        Me.pnlWizStart = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAdd = New System.Windows.Forms.RadioButton()
        Me.optReplace = New System.Windows.Forms.RadioButton()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lnkWebsite = New System.Windows.Forms.LinkLabel()
        Me.chkAgree = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.bttnStart = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlWiz1.SuspendLayout()
        Me.pnlWiz2.SuspendLayout()
        Me.pnlWiz3.SuspendLayout()
        Me.pnlWizStart.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlWiz1
        '
        Me.pnlWiz1.Controls.Add(Me.Label14)
        Me.pnlWiz1.Controls.Add(Me.PictureBox4)
        Me.pnlWiz1.Controls.Add(Me.Label13)
        Me.pnlWiz1.Controls.Add(Me.PictureBox3)
        Me.pnlWiz1.Controls.Add(Me.Label12)
        Me.pnlWiz1.Controls.Add(Me.PictureBox2)
        Me.pnlWiz1.Controls.Add(Me.lblinfo1)
        Me.pnlWiz1.Controls.Add(Me.lblWiz1)
        Me.pnlWiz1.Controls.Add(Me.bttnBack1)
        Me.pnlWiz1.Controls.Add(Me.bttnNext1)
        Me.pnlWiz1.Controls.Add(Me.bttnRemove)
        Me.pnlWiz1.Controls.Add(Me.Label2)
        Me.pnlWiz1.Controls.Add(Me.Label1)
        Me.pnlWiz1.Controls.Add(Me.bttnAdd)
        Me.pnlWiz1.Controls.Add(Me.tvTrustees)
        Me.pnlWiz1.Controls.Add(Me.cboPermissions)
        Me.pnlWiz1.Controls.Add(Me.txtTrustee)
        Me.pnlWiz1.Location = New System.Drawing.Point(5, 3)
        Me.pnlWiz1.Name = "pnlWiz1"
        Me.pnlWiz1.Size = New System.Drawing.Size(459, 464)
        Me.pnlWiz1.TabIndex = 0
        Me.pnlWiz1.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(376, 280)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 27)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Normal user/group"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(352, 281)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 17
        Me.PictureBox4.TabStop = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(376, 223)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 27)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Current User"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(352, 224)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 15
        Me.PictureBox3.TabStop = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(376, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 56)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Actual username generated dynamically"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(352, 168)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'lblinfo1
        '
        Me.lblinfo1.Location = New System.Drawing.Point(16, 384)
        Me.lblinfo1.Name = "lblinfo1"
        Me.lblinfo1.Size = New System.Drawing.Size(416, 56)
        Me.lblinfo1.TabIndex = 12
        Me.lblinfo1.Text = "The %foldername% variable will be substituted with the folder name when the direc" & _
    "tories are enumerated.  This will give the ""owner"" of the work area permissions" & _
    " to the folder, providing the folder name corresponds to the username."
        '
        'lblWiz1
        '
        Me.lblWiz1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWiz1.Location = New System.Drawing.Point(8, 8)
        Me.lblWiz1.Name = "lblWiz1"
        Me.lblWiz1.Size = New System.Drawing.Size(424, 32)
        Me.lblWiz1.TabIndex = 11
        Me.lblWiz1.Text = "1. Specify users/groups to be given access"
        '
        'bttnBack1
        '
        Me.bttnBack1.Location = New System.Drawing.Point(8, 344)
        Me.bttnBack1.Name = "bttnBack1"
        Me.bttnBack1.TabIndex = 10
        Me.bttnBack1.Text = "Back"
        '
        'bttnNext1
        '
        Me.bttnNext1.Location = New System.Drawing.Point(366, 344)
        Me.bttnNext1.Name = "bttnNext1"
        Me.bttnNext1.TabIndex = 9
        Me.bttnNext1.Text = "Next"
        '
        'bttnRemove
        '
        Me.bttnRemove.Location = New System.Drawing.Point(368, 120)
        Me.bttnRemove.Name = "bttnRemove"
        Me.bttnRemove.TabIndex = 8
        Me.bttnRemove.Text = "Remove"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(224, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Permissions"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 32)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "User/Group Name (DOMAINNAME\USERNAME)"
        '
        'bttnAdd
        '
        Me.bttnAdd.Location = New System.Drawing.Point(368, 80)
        Me.bttnAdd.Name = "bttnAdd"
        Me.bttnAdd.TabIndex = 4
        Me.bttnAdd.Text = "Add"
        '
        'tvTrustees
        '
        Me.tvTrustees.ImageList = Me.ImageList1
        Me.tvTrustees.Location = New System.Drawing.Point(8, 120)
        Me.tvTrustees.Name = "tvTrustees"
        Me.tvTrustees.ShowRootLines = False
        Me.tvTrustees.Size = New System.Drawing.Size(336, 208)
        Me.tvTrustees.TabIndex = 3
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'cboPermissions
        '
        Me.cboPermissions.Items.AddRange(New Object() {"Full Control", "Modify", "Read & Execute", "Read + Write", "List Folder Contents", "Read", "Write"})
        Me.cboPermissions.Location = New System.Drawing.Point(224, 80)
        Me.cboPermissions.Name = "cboPermissions"
        Me.cboPermissions.Size = New System.Drawing.Size(121, 21)
        Me.cboPermissions.TabIndex = 2
        Me.cboPermissions.Text = "Full Control"
        '
        'txtTrustee
        '
        Me.txtTrustee.Location = New System.Drawing.Point(8, 80)
        Me.txtTrustee.Name = "txtTrustee"
        Me.txtTrustee.Size = New System.Drawing.Size(208, 20)
        Me.txtTrustee.TabIndex = 1
        Me.txtTrustee.Text = ""
        '
        'pnlWiz2
        '
        Me.pnlWiz2.Controls.Add(Me.Label7)
        Me.pnlWiz2.Controls.Add(Me.lvFolders)
        Me.pnlWiz2.Controls.Add(Me.bttnOpenRoot)
        Me.pnlWiz2.Controls.Add(Me.txtRoot)
        Me.pnlWiz2.Controls.Add(Me.Label3)
        Me.pnlWiz2.Controls.Add(Me.Label4)
        Me.pnlWiz2.Controls.Add(Me.bttnBack2)
        Me.pnlWiz2.Controls.Add(Me.bttnNext2)
        Me.pnlWiz2.Location = New System.Drawing.Point(5, 3)
        Me.pnlWiz2.Name = "pnlWiz2"
        Me.pnlWiz2.Size = New System.Drawing.Size(459, 464)
        Me.pnlWiz2.TabIndex = 1
        Me.pnlWiz2.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 23)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Select Root Folder:"
        '
        'lvFolders
        '
        Me.lvFolders.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.lvFolders.ContextMenu = Me.mnuFolders
        Me.lvFolders.LargeImageList = Me.ImageList1
        Me.lvFolders.Location = New System.Drawing.Point(8, 120)
        Me.lvFolders.Name = "lvFolders"
        Me.lvFolders.Size = New System.Drawing.Size(432, 208)
        Me.lvFolders.SmallImageList = Me.ImageList1
        Me.lvFolders.StateImageList = Me.ImageList1
        Me.lvFolders.TabIndex = 16
        Me.lvFolders.View = System.Windows.Forms.View.List
        '
        'bttnOpenRoot
        '
        Me.bttnOpenRoot.ImageIndex = 2
        Me.bttnOpenRoot.ImageList = Me.ImageList1
        Me.bttnOpenRoot.Location = New System.Drawing.Point(416, 80)
        Me.bttnOpenRoot.Name = "bttnOpenRoot"
        Me.bttnOpenRoot.Size = New System.Drawing.Size(24, 20)
        Me.bttnOpenRoot.TabIndex = 14
        '
        'txtRoot
        '
        Me.txtRoot.Location = New System.Drawing.Point(8, 80)
        Me.txtRoot.Name = "txtRoot"
        Me.txtRoot.Size = New System.Drawing.Size(408, 20)
        Me.txtRoot.TabIndex = 13
        Me.txtRoot.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 384)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(416, 56)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Select the root folder where userareas are stored on the network.  You have the o" & _
    "ption of excluding folders in the selection.  Select the folders you want to exc" & _
    "lude && use the right-click menu."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(424, 32)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "2. Specify the folders to enumerate"
        '
        'bttnBack2
        '
        Me.bttnBack2.Location = New System.Drawing.Point(8, 344)
        Me.bttnBack2.Name = "bttnBack2"
        Me.bttnBack2.TabIndex = 10
        Me.bttnBack2.Text = "Back"
        '
        'bttnNext2
        '
        Me.bttnNext2.Location = New System.Drawing.Point(366, 344)
        Me.bttnNext2.Name = "bttnNext2"
        Me.bttnNext2.TabIndex = 9
        Me.bttnNext2.Text = "Next"
        '
        'pnlWiz3
        '
        Me.pnlWiz3.Controls.Add(Me.lblProgress)
        Me.pnlWiz3.Controls.Add(Me.tvSelection)
        Me.pnlWiz3.Controls.Add(Me.ProgressBar1)
        Me.pnlWiz3.Controls.Add(Me.lblInstructions)
        Me.pnlWiz3.Controls.Add(Me.Label6)
        Me.pnlWiz3.Controls.Add(Me.bttnBack3)
        Me.pnlWiz3.Controls.Add(Me.bttnFinish)
        Me.pnlWiz3.Location = New System.Drawing.Point(5, 3)
        Me.pnlWiz3.Name = "pnlWiz3"
        Me.pnlWiz3.Size = New System.Drawing.Size(459, 464)
        Me.pnlWiz3.TabIndex = 2
        Me.pnlWiz3.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(8, 304)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(336, 23)
        Me.lblProgress.TabIndex = 19
        '
        'tvSelection
        '
        Me.tvSelection.ImageIndex = 2
        Me.tvSelection.ImageList = Me.ImageList1
        Me.tvSelection.Location = New System.Drawing.Point(8, 80)
        Me.tvSelection.Name = "tvSelection"
        Me.tvSelection.SelectedImageIndex = 2
        Me.tvSelection.Size = New System.Drawing.Size(432, 192)
        Me.tvSelection.TabIndex = 18
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 280)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(432, 23)
        Me.ProgressBar1.TabIndex = 17
        '
        'lblInstructions
        '
        Me.lblInstructions.Location = New System.Drawing.Point(8, 384)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(416, 56)
        Me.lblInstructions.TabIndex = 12
        Me.lblInstructions.Text = "Click Finish to change the permissions.  "
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(424, 32)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "3. Confirm Selection"
        '
        'bttnBack3
        '
        Me.bttnBack3.Location = New System.Drawing.Point(8, 344)
        Me.bttnBack3.Name = "bttnBack3"
        Me.bttnBack3.TabIndex = 10
        Me.bttnBack3.Text = "Back"
        '
        'bttnFinish
        '
        Me.bttnFinish.Location = New System.Drawing.Point(366, 344)
        Me.bttnFinish.Name = "bttnFinish"
        Me.bttnFinish.TabIndex = 9
        Me.bttnFinish.Text = "Finish"
        '
        'pnlWizStart
        '
        Me.pnlWizStart.Controls.Add(Me.GroupBox1)
        Me.pnlWizStart.Controls.Add(Me.lblVersion)
        Me.pnlWizStart.Controls.Add(Me.lnkWebsite)
        Me.pnlWizStart.Controls.Add(Me.chkAgree)
        Me.pnlWizStart.Controls.Add(Me.PictureBox1)
        Me.pnlWizStart.Controls.Add(Me.Label11)
        Me.pnlWizStart.Controls.Add(Me.Label9)
        Me.pnlWizStart.Controls.Add(Me.Label8)
        Me.pnlWizStart.Controls.Add(Me.Label10)
        Me.pnlWizStart.Controls.Add(Me.bttnStart)
        Me.pnlWizStart.Location = New System.Drawing.Point(5, 3)
        Me.pnlWizStart.Name = "pnlWizStart"
        Me.pnlWizStart.Size = New System.Drawing.Size(459, 464)
        Me.pnlWizStart.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAdd)
        Me.GroupBox1.Controls.Add(Me.optReplace)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(16, 248)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 80)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mode"
        '
        'optAdd
        '
        Me.optAdd.Checked = True
        Me.optAdd.Location = New System.Drawing.Point(8, 16)
        Me.optAdd.Name = "optAdd"
        Me.optAdd.TabIndex = 19
        Me.optAdd.TabStop = True
        Me.optAdd.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.optAdd, "Add mode will add specified trustees to the access list of folders, preserving ex" & _
                "isting permissions.")
        '
        'optReplace
        '
        Me.optReplace.Location = New System.Drawing.Point(8, 48)
        Me.optReplace.Name = "optReplace"
        Me.optReplace.TabIndex = 20
        Me.optReplace.Text = "Replace"
        Me.ToolTip1.SetToolTip(Me.optReplace, "Replace mode will replace all existing permissions with the access list specified" & _
                ".")
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(16, 72)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(304, 16)
        Me.lblVersion.TabIndex = 18
        Me.lblVersion.Text = "Version "
        '
        'lnkWebsite
        '
        Me.lnkWebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWebsite.Location = New System.Drawing.Point(16, 88)
        Me.lnkWebsite.Name = "lnkWebsite"
        Me.lnkWebsite.Size = New System.Drawing.Size(152, 23)
        Me.lnkWebsite.TabIndex = 17
        Me.lnkWebsite.TabStop = True
        Me.lnkWebsite.Text = "www.ntfs-tools.example"
        '
        'chkAgree
        '
        Me.chkAgree.Location = New System.Drawing.Point(16, 344)
        Me.chkAgree.Name = "chkAgree"
        Me.chkAgree.Size = New System.Drawing.Size(288, 24)
        Me.chkAgree.TabIndex = 16
        Me.chkAgree.Text = "I Understand and wish to continue."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(320, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 384)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(432, 56)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "WARNING: It is advisable to run this tool when users are not accessing their work" & _
    " areas and perform an initial test on a sample of work areas."
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(432, 120)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "This application will allow you to re-configure the permissions on user work area" & _
    "s.  *All Existing permissions will be replaced with the specified permissions in" & _
    " replace mode.* Please read the instructions carefully and understand that you us" & _
    "e this program at your own risk."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(296, 23)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Created by Alex Morgan"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(424, 40)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "NTFSFix Wizard"
        '
        'bttnStart
        '
        Me.bttnStart.Location = New System.Drawing.Point(366, 344)
        Me.bttnStart.Name = "bttnStart"
        Me.bttnStart.TabIndex = 9
        Me.bttnStart.Text = "Start"
        '
        'frmNTFSFix
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(472, 477)
        Me.Controls.Add(Me.pnlWizStart)
        Me.Controls.Add(Me.pnlWiz1)
        Me.Controls.Add(Me.pnlWiz3)
        Me.Controls.Add(Me.pnlWiz2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmNTFSFix"
        Me.Text = "NTFSFix"
        Me.pnlWiz1.ResumeLayout(False)
        Me.pnlWiz2.ResumeLayout(False)
        Me.pnlWiz3.ResumeLayout(False)
        Me.pnlWizStart.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#Region " nonvisual properties "
    Friend WithEvents tvTrustees As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents bttnAdd As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bttnRemove As System.Windows.Forms.Button
    Friend WithEvents mnuTrustee As System.Windows.Forms.ContextMenu
    Friend WithEvents cboPermissions As System.Windows.Forms.ComboBox
    Friend WithEvents txtTrustee As System.Windows.Forms.TextBox
    Friend WithEvents lblWiz1 As System.Windows.Forms.Label
    Friend WithEvents lblinfo1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRoot As System.Windows.Forms.TextBox
    Friend WithEvents bttnOpenRoot As System.Windows.Forms.Button
    Friend WithEvents lvFolders As System.Windows.Forms.ListView
    Friend WithEvents mnuFolders As System.Windows.Forms.ContextMenu
    Friend WithEvents pnlWiz1 As System.Windows.Forms.Panel
    Friend WithEvents bttnBack1 As System.Windows.Forms.Button
    Friend WithEvents bttnNext1 As System.Windows.Forms.Button
    Friend WithEvents bttnBack2 As System.Windows.Forms.Button
    Friend WithEvents bttnNext2 As System.Windows.Forms.Button
    Friend WithEvents pnlWiz2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents bttnBack3 As System.Windows.Forms.Button
    Friend WithEvents bttnFinish As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents tvSelection As System.Windows.Forms.TreeView
    Friend WithEvents pnlWiz3 As System.Windows.Forms.Panel
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkAgree As System.Windows.Forms.CheckBox
#End Region

End Class
