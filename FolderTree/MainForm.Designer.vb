Partial Class MainForm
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

    Friend WithEvents UseTFbtn As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderTreeTool1 As FolderTreeTool
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PasswordBtn As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OpenTFbtn As System.Windows.Forms.Button
    Friend WithEvents ClosetBtn As System.Windows.Forms.Button
    Friend WithEvents RenamePanel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents sdFolderBtn As System.Windows.Forms.Button
    Friend WithEvents RenameBtn1 As System.Windows.Forms.Button
    Friend WithEvents Panel2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Panel1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowserBtn As System.Windows.Forms.Button
    Friend WithEvents RenamePanel2 As System.Windows.Forms.Panel
    Friend WithEvents ResetBtn As System.Windows.Forms.Button
    Friend WithEvents MinimizeBtn As System.Windows.Forms.Button
    Friend WithEvents RegisterBtn As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents FileEncryptionBtn As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RenameBtn2 As System.Windows.Forms.Button
    Friend WithEvents ShredFileBtn As System.Windows.Forms.Button
    Friend WithEvents UnprotectCabBtn As System.Windows.Forms.Button
    Friend WithEvents ProtectCabBtn As System.Windows.Forms.Button
    Friend WithEvents LockFileBtn As System.Windows.Forms.Button
    Friend WithEvents MainMenu2 As System.Windows.Forms.MainMenu
    Friend WithEvents LockFolderBtn As System.Windows.Forms.Button
    Friend WithEvents ShredFolderBtn As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents OptionsBtn As System.Windows.Forms.Button
    Friend WithEvents UnlockFolderBtn As System.Windows.Forms.Button
    Friend WithEvents UnlockFileBtn As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.FolderTreeTool1 = New FolderTreeTool()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProtectCabBtn = New System.Windows.Forms.Button()
        Me.UnprotectCabBtn = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CloseBtn = New System.Windows.Forms.Button()
        Me.ShredFolderBtn = New System.Windows.Forms.Button()
        Me.PasswordBtn = New System.Windows.Forms.Button()
        Me.FileEncryptionBtn = New System.Windows.Forms.Button()
        Me.ShredFileBtn = New System.Windows.Forms.Button()
        Me.RenamePanel1 = New System.Windows.Forms.Panel()
        Me.RenameBtn1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1TextBox = New System.Windows.Forms.TextBox()
        Me.RenamePanel2 = New System.Windows.Forms.Panel()
        Me.RenameBtn2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2TextBox = New System.Windows.Forms.TextBox()
        Me.OpenTFbtn = New System.Windows.Forms.Button()
        Me.UseTFbtn = New System.Windows.Forms.Button()
        Me.ClosetBtn = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.sdFolderBtn = New System.Windows.Forms.Button()
        Me.BrowserBtn = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ResetBtn = New System.Windows.Forms.Button()
        Me.MinimizeBtn = New System.Windows.Forms.Button()
        Me.LockFileBtn = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UnlockFolderBtn = New System.Windows.Forms.Button()
        Me.LockFolderBtn = New System.Windows.Forms.Button()
        Me.UnlockFileBtn = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OptionsBtn = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MainMenu2 = New System.Windows.Forms.MainMenu()
        Me.RegisterBtn = New System.Windows.Forms.Button()
        Me.RenamePanel1.SuspendLayout()
        Me.RenamePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolderTreeTool1
        '
        Me.FolderTreeTool1.BackColor = System.Drawing.Color.White
        Me.FolderTreeTool1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FolderTreeTool1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderTreeTool1.Location = New System.Drawing.Point(4, 4)
        Me.FolderTreeTool1.Name = "FolderTreeTool1"
        Me.FolderTreeTool1.Size = New System.Drawing.Size(250, 310)
        Me.FolderTreeTool1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(48, 400)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(328, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "TextBox1"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(48, 440)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(328, 20)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = "TextBox2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 400)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Folder:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 440)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Path:"
        '
        'ProtectCabBtn
        '
        Me.ProtectCabBtn.BackColor = System.Drawing.SystemColors.Control
        Me.ProtectCabBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProtectCabBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProtectCabBtn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ProtectCabBtn.Location = New System.Drawing.Point(258, 25)
        Me.ProtectCabBtn.Name = "ProtectCabBtn"
        Me.ProtectCabBtn.Size = New System.Drawing.Size(136, 24)
        Me.ProtectCabBtn.TabIndex = 5
        Me.ProtectCabBtn.Text = "Put in a Cabinet"
        Me.ToolTip1.SetToolTip(Me.ProtectCabBtn, "Low-medium security.")
        '
        'UnprotectCabBtn
        '
        Me.UnprotectCabBtn.BackColor = System.Drawing.SystemColors.Control
        Me.UnprotectCabBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UnprotectCabBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnprotectCabBtn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UnprotectCabBtn.Location = New System.Drawing.Point(258, 55)
        Me.UnprotectCabBtn.Name = "UnprotectCabBtn"
        Me.UnprotectCabBtn.Size = New System.Drawing.Size(136, 24)
        Me.UnprotectCabBtn.TabIndex = 6
        Me.UnprotectCabBtn.Text = "Take out of the Cabinet"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(182, 534)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Double-click the file cabinet to open the readme.")
        '
        'CloseBtn
        '
        Me.CloseBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CloseBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseBtn.Location = New System.Drawing.Point(286, 336)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(75, 24)
        Me.CloseBtn.TabIndex = 8
        Me.CloseBtn.Text = "Close"
        '
        'ShredFolderBtn
        '
        Me.ShredFolderBtn.BackColor = System.Drawing.SystemColors.Control
        Me.ShredFolderBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ShredFolderBtn.Location = New System.Drawing.Point(262, 255)
        Me.ShredFolderBtn.Name = "ShredFolderBtn"
        Me.ShredFolderBtn.Size = New System.Drawing.Size(128, 24)
        Me.ShredFolderBtn.TabIndex = 9
        Me.ShredFolderBtn.Text = "Shred Selected Folder"
        Me.ToolTip1.SetToolTip(Me.ShredFolderBtn, "Destroy a folder.")
        '
        'PasswordBtn
        '
        Me.PasswordBtn.BackColor = System.Drawing.SystemColors.Control
        Me.PasswordBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PasswordBtn.Location = New System.Drawing.Point(16, 480)
        Me.PasswordBtn.Name = "PasswordBtn"
        Me.PasswordBtn.Size = New System.Drawing.Size(84, 24)
        Me.PasswordBtn.TabIndex = 10
        Me.PasswordBtn.Text = "Set Password"
        '
        'FileEncryptionBtn
        '
        Me.FileEncryptionBtn.BackColor = System.Drawing.SystemColors.Control
        Me.FileEncryptionBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FileEncryptionBtn.Location = New System.Drawing.Point(262, 225)
        Me.FileEncryptionBtn.Name = "FileEncryptionBtn"
        Me.FileEncryptionBtn.Size = New System.Drawing.Size(128, 24)
        Me.FileEncryptionBtn.TabIndex = 11
        Me.FileEncryptionBtn.Text = "File Encryption"
        Me.ToolTip1.SetToolTip(Me.FileEncryptionBtn, "High security.")
        '
        'ShredFileBtn
        '
        Me.ShredFileBtn.BackColor = System.Drawing.SystemColors.Control
        Me.ShredFileBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ShredFileBtn.Location = New System.Drawing.Point(262, 285)
        Me.ShredFileBtn.Name = "ShredFileBtn"
        Me.ShredFileBtn.Size = New System.Drawing.Size(128, 24)
        Me.ShredFileBtn.TabIndex = 12
        Me.ShredFileBtn.Text = "Shred a File"
        Me.ToolTip1.SetToolTip(Me.ShredFileBtn, "Destroy a file.")
        '
        'RenamePanel1
        '
        Me.RenamePanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RenamePanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RenamePanel1.Controls.Add(Me.RenameBtn1)
        Me.RenamePanel1.Controls.Add(Me.Label3)
        Me.RenamePanel1.Controls.Add(Me.Panel1TextBox)
        Me.RenamePanel1.Location = New System.Drawing.Point(60, 84)
        Me.RenamePanel1.Name = "RenamePanel1"
        Me.RenamePanel1.Size = New System.Drawing.Size(200, 96)
        Me.RenamePanel1.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.RenamePanel1, "Enter the Cabinet Folder's name.")
        Me.RenamePanel1.Visible = False
        '
        'RenameBtn1
        '
        Me.RenameBtn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenameBtn1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RenameBtn1.Location = New System.Drawing.Point(82, 64)
        Me.RenameBtn1.Name = "RenameBtn1"
        Me.RenameBtn1.Size = New System.Drawing.Size(32, 23)
        Me.RenameBtn1.TabIndex = 2
        Me.RenameBtn1.Text = "OK"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 23)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "(Enter the name.)"
        '
        'Panel1TextBox
        '
        Me.Panel1TextBox.Location = New System.Drawing.Point(18, 32)
        Me.Panel1TextBox.Name = "Panel1TextBox"
        Me.Panel1TextBox.Size = New System.Drawing.Size(160, 20)
        Me.Panel1TextBox.TabIndex = 0
        Me.Panel1TextBox.Text = ""
        '
        'RenamePanel2
        '
        Me.RenamePanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RenamePanel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RenamePanel2.Controls.Add(Me.RenameBtn2)
        Me.RenamePanel2.Controls.Add(Me.Label4)
        Me.RenamePanel2.Controls.Add(Me.Panel2TextBox)
        Me.RenamePanel2.Location = New System.Drawing.Point(60, 184)
        Me.RenamePanel2.Name = "RenamePanel2"
        Me.RenamePanel2.Size = New System.Drawing.Size(200, 96)
        Me.RenamePanel2.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.RenamePanel2, "Enter your personal folder's name.")
        Me.RenamePanel2.Visible = False
        '
        'RenameBtn2
        '
        Me.RenameBtn2.BackColor = System.Drawing.SystemColors.Control
        Me.RenameBtn2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RenameBtn2.Location = New System.Drawing.Point(82, 64)
        Me.RenameBtn2.Name = "RenameBtn2"
        Me.RenameBtn2.Size = New System.Drawing.Size(32, 23)
        Me.RenameBtn2.TabIndex = 2
        Me.RenameBtn2.Text = "OK"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "(Enter the name.)"
        '
        'Panel2TextBox
        '
        Me.Panel2TextBox.Location = New System.Drawing.Point(18, 32)
        Me.Panel2TextBox.Name = "Panel2TextBox"
        Me.Panel2TextBox.Size = New System.Drawing.Size(160, 20)
        Me.Panel2TextBox.TabIndex = 0
        Me.Panel2TextBox.Text = ""
        '
        'OpenTFbtn
        '
        Me.OpenTFbtn.BackColor = System.Drawing.SystemColors.Control
        Me.OpenTFbtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OpenTFbtn.Location = New System.Drawing.Point(228, 512)
        Me.OpenTFbtn.Name = "OpenTFbtn"
        Me.OpenTFbtn.Size = New System.Drawing.Size(128, 24)
        Me.OpenTFbtn.TabIndex = 15
        Me.OpenTFbtn.Text = "Open your Tray Folder"
        '
        'UseTFbtn
        '
        Me.UseTFbtn.BackColor = System.Drawing.SystemColors.Control
        Me.UseTFbtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UseTFbtn.Location = New System.Drawing.Point(40, 512)
        Me.UseTFbtn.Name = "UseTFbtn"
        Me.UseTFbtn.Size = New System.Drawing.Size(128, 24)
        Me.UseTFbtn.TabIndex = 16
        Me.UseTFbtn.Text = "Use Tray Folder"
        Me.ToolTip1.SetToolTip(Me.UseTFbtn, "A personal launcher.")
        '
        'ClosetBtn
        '
        Me.ClosetBtn.BackColor = System.Drawing.SystemColors.Control
        Me.ClosetBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClosetBtn.Location = New System.Drawing.Point(109, 480)
        Me.ClosetBtn.Name = "ClosetBtn"
        Me.ClosetBtn.Size = New System.Drawing.Size(84, 24)
        Me.ClosetBtn.TabIndex = 17
        Me.ClosetBtn.Text = "The Closet"
        Me.ToolTip1.SetToolTip(Me.ClosetBtn, "A storage utlity.")
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(274, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 2)
        Me.Label5.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(274, 216)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 2)
        Me.Label6.TabIndex = 19
        '
        'sdFolderBtn
        '
        Me.sdFolderBtn.BackColor = System.Drawing.SystemColors.Control
        Me.sdFolderBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sdFolderBtn.Location = New System.Drawing.Point(294, 480)
        Me.sdFolderBtn.Name = "sdFolderBtn"
        Me.sdFolderBtn.Size = New System.Drawing.Size(84, 24)
        Me.sdFolderBtn.TabIndex = 21
        Me.sdFolderBtn.Text = "sdFolder"
        Me.ToolTip1.SetToolTip(Me.sdFolderBtn, "A secure deletion tool.")
        '
        'BrowserBtn
        '
        Me.BrowserBtn.BackColor = System.Drawing.SystemColors.Control
        Me.BrowserBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BrowserBtn.Location = New System.Drawing.Point(201, 480)
        Me.BrowserBtn.Name = "BrowserBtn"
        Me.BrowserBtn.Size = New System.Drawing.Size(84, 24)
        Me.BrowserBtn.TabIndex = 22
        Me.BrowserBtn.Text = "Browser"
        Me.ToolTip1.SetToolTip(Me.BrowserBtn, "Shows hidden and system files, and folders.")
        '
        'ResetBtn
        '
        Me.ResetBtn.BackColor = System.Drawing.SystemColors.Control
        Me.ResetBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ResetBtn.Location = New System.Drawing.Point(96, 324)
        Me.ResetBtn.Name = "ResetBtn"
        Me.ResetBtn.Size = New System.Drawing.Size(55, 18)
        Me.ResetBtn.TabIndex = 23
        Me.ResetBtn.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.ResetBtn, "Resets the above Folder Browser.")
        '
        'MinimizeBtn
        '
        Me.MinimizeBtn.BackColor = System.Drawing.SystemColors.Control
        Me.MinimizeBtn.Location = New System.Drawing.Point(294, 368)
        Me.MinimizeBtn.Name = "MinimizeBtn"
        Me.MinimizeBtn.Size = New System.Drawing.Size(60, 20)
        Me.MinimizeBtn.TabIndex = 24
        Me.MinimizeBtn.Text = "Minimize"
        '
        'LockFileBtn
        '
        Me.LockFileBtn.BackColor = System.Drawing.SystemColors.Control
        Me.LockFileBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LockFileBtn.Location = New System.Drawing.Point(262, 156)
        Me.LockFileBtn.Name = "LockFileBtn"
        Me.LockFileBtn.Size = New System.Drawing.Size(128, 24)
        Me.LockFileBtn.TabIndex = 25
        Me.LockFileBtn.Text = "Lock a File"
        Me.ToolTip1.SetToolTip(Me.LockFileBtn, "Medium security.")
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(274, 315)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 2)
        Me.Label7.TabIndex = 26
        '
        'UnlockFolderBtn
        '
        Me.UnlockFolderBtn.BackColor = System.Drawing.SystemColors.Control
        Me.UnlockFolderBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UnlockFolderBtn.Location = New System.Drawing.Point(262, 126)
        Me.UnlockFolderBtn.Name = "UnlockFolderBtn"
        Me.UnlockFolderBtn.Size = New System.Drawing.Size(128, 24)
        Me.UnlockFolderBtn.TabIndex = 27
        Me.UnlockFolderBtn.Text = "Unlock a Folder"
        '
        'LockFolderBtn
        '
        Me.LockFolderBtn.BackColor = System.Drawing.SystemColors.Control
        Me.LockFolderBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LockFolderBtn.Location = New System.Drawing.Point(262, 96)
        Me.LockFolderBtn.Name = "LockFolderBtn"
        Me.LockFolderBtn.Size = New System.Drawing.Size(128, 24)
        Me.LockFolderBtn.TabIndex = 28
        Me.LockFolderBtn.Text = "Lock a Folder"
        Me.ToolTip1.SetToolTip(Me.LockFolderBtn, "Medium security.")
        '
        'UnlockFileBtn
        '
        Me.UnlockFileBtn.BackColor = System.Drawing.SystemColors.Control
        Me.UnlockFileBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UnlockFileBtn.Location = New System.Drawing.Point(262, 186)
        Me.UnlockFileBtn.Name = "UnlockFileBtn"
        Me.UnlockFileBtn.Size = New System.Drawing.Size(128, 24)
        Me.UnlockFileBtn.TabIndex = 29
        Me.UnlockFileBtn.Text = "Unlock a File"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 4000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'OptionsBtn
        '
        Me.OptionsBtn.BackColor = System.Drawing.SystemColors.Control
        Me.OptionsBtn.Location = New System.Drawing.Point(4, 546)
        Me.OptionsBtn.Name = "OptionsBtn"
        Me.OptionsBtn.Size = New System.Drawing.Size(55, 20)
        Me.OptionsBtn.TabIndex = 30
        Me.OptionsBtn.Text = "Options"
        '
        'RegisterBtn
        '
        Me.RegisterBtn.BackColor = System.Drawing.SystemColors.Control
        Me.RegisterBtn.Location = New System.Drawing.Point(338, 546)
        Me.RegisterBtn.Name = "RegisterBtn"
        Me.RegisterBtn.Size = New System.Drawing.Size(55, 20)
        Me.RegisterBtn.TabIndex = 31
        Me.RegisterBtn.Text = "Register"
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 598)
        Me.ControlBox = False
        Me.Controls.Add(Me.RegisterBtn)
        Me.Controls.Add(Me.OptionsBtn)
        Me.Controls.Add(Me.UnlockFileBtn)
        Me.Controls.Add(Me.LockFolderBtn)
        Me.Controls.Add(Me.UnlockFolderBtn)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LockFileBtn)
        Me.Controls.Add(Me.MinimizeBtn)
        Me.Controls.Add(Me.ResetBtn)
        Me.Controls.Add(Me.BrowserBtn)
        Me.Controls.Add(Me.sdFolderBtn)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ClosetBtn)
        Me.Controls.Add(Me.UseTFbtn)
        Me.Controls.Add(Me.OpenTFbtn)
        Me.Controls.Add(Me.RenamePanel2)
        Me.Controls.Add(Me.RenamePanel1)
        Me.Controls.Add(Me.ShredFileBtn)
        Me.Controls.Add(Me.FileEncryptionBtn)
        Me.Controls.Add(Me.PasswordBtn)
        Me.Controls.Add(Me.ShredFolderBtn)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.UnprotectCabBtn)
        Me.Controls.Add(Me.ProtectCabBtn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.FolderTreeTool1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(402, 600)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(402, 600)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cabinets"
        Me.TopMost = True
        Me.RenamePanel1.ResumeLayout(False)
        Me.RenamePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
