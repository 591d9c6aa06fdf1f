Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Public WithEvents OptionsCkBox1 As System.Windows.Forms.CheckBox
    Public WithEvents OptionsCkBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsCkBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsCkBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OptionsCkBox1 = New System.Windows.Forms.CheckBox
        Me.OptionsCkBox2 = New System.Windows.Forms.CheckBox
        Me.CloseBtn = New System.Windows.Forms.Button
        Me.OptionsCkBox3 = New System.Windows.Forms.CheckBox
        Me.OptionsCkBox4 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'OptionsCkBox1
        '
        Me.OptionsCkBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OptionsCkBox1.Location = New System.Drawing.Point(10, 36)
        Me.OptionsCkBox1.Name = "OptionsCkBox1"
        Me.OptionsCkBox1.Size = New System.Drawing.Size(452, 32)
        Me.OptionsCkBox1.TabIndex = 1
        Me.OptionsCkBox1.Text = "Don't ask me if I want hidden and system files/folders, and file extensions, to r" & _
            "emain visible. Automatically set them to be hidden. (Recommended)"
        '
        'OptionsCkBox2
        '
        Me.OptionsCkBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OptionsCkBox2.Location = New System.Drawing.Point(10, 210)
        Me.OptionsCkBox2.Name = "OptionsCkBox2"
        Me.OptionsCkBox2.Size = New System.Drawing.Size(452, 32)
        Me.OptionsCkBox2.TabIndex = 2
        Me.OptionsCkBox2.Text = "In order to open my Tray Folder, by double-clicking the tray icon, require my Cab" & _
            "inets password be entered. "
        '
        'CloseBtn
        '
        Me.CloseBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CloseBtn.Location = New System.Drawing.Point(200, 328)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.TabIndex = 3
        Me.CloseBtn.Text = "Close"
        '
        'OptionsCkBox3
        '
        Me.OptionsCkBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OptionsCkBox3.Location = New System.Drawing.Point(10, 162)
        Me.OptionsCkBox3.Name = "OptionsCkBox3"
        Me.OptionsCkBox3.Size = New System.Drawing.Size(452, 32)
        Me.OptionsCkBox3.TabIndex = 4
        Me.OptionsCkBox3.Text = "Hide my Tray Folder in a ""Cabinet folder"" when it is not in use. (Not Recommended)"
        '
        'OptionsCkBox4
        '
        Me.OptionsCkBox4.Location = New System.Drawing.Point(10, 84)
        Me.OptionsCkBox4.Name = "OptionsCkBox4"
        Me.OptionsCkBox4.Size = New System.Drawing.Size(452, 40)
        Me.OptionsCkBox4.TabIndex = 5
        Me.OptionsCkBox4.Text = "Remove the ""Readme"" shortcut from the Cabinets shortcut group in the Start Menu's " & _
            "Programs list. Double-click on the File Cabinet icon to open the Readme. (Recomm" & _
            "ended)"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Tray Folder settings:"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(8, 270)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(16, 16)
        Me.Button1.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(34, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(436, 40)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "If Tray Folder is set to 'AutoStart', click the button to remove the Tray Folder " & _
            "shortcut from the Cabinets shortcut group in the Start Menu's Programs list."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 23)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Cabinets settings:"
        '
        'Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(474, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OptionsCkBox4)
        Me.Controls.Add(Me.OptionsCkBox3)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.OptionsCkBox2)
        Me.Controls.Add(Me.OptionsCkBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.Text = "Options"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
