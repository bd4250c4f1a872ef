<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.mainPanel = New System.Windows.Forms.Panel
        Me.PictureCheck = New System.Windows.Forms.CheckBox
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.Button2 = New System.Windows.Forms.Button
        Me.syncBut = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.editUserBut = New System.Windows.Forms.Button
        Me.dfUserBut = New System.Windows.Forms.Button
        Me.userCombo = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.StatLabel = New System.Windows.Forms.Label
        Me.setupPanel = New System.Windows.Forms.Panel
        Me.emailbox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.StockBrowseBut = New System.Windows.Forms.Button
        Me.stockBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.bankCombo = New System.Windows.Forms.ComboBox
        Me.catCombo = New System.Windows.Forms.ComboBox
        Me.PdaBrowseBut = New System.Windows.Forms.Button
        Me.QtDnBut = New System.Windows.Forms.Button
        Me.qtUpBut = New System.Windows.Forms.Button
        Me.QuoteBookBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.bookDnBut = New System.Windows.Forms.Button
        Me.BookUpbut = New System.Windows.Forms.Button
        Me.InvBookBox = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pathBox = New System.Windows.Forms.TextBox
        Me.saveBut = New System.Windows.Forms.Button
        Me.userBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UserNoLabel = New System.Windows.Forms.Label
        Me.topbarPanel = New System.Windows.Forms.Panel
        Me.topbutpanel = New System.Windows.Forms.Panel
        Me.helpBut = New System.Windows.Forms.Button
        Me.texitbut = New System.Windows.Forms.Button
        Me.Tminbut = New System.Windows.Forms.Button
        Me.biznamelabel = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.mainPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.setupPanel.SuspendLayout()
        Me.topbarPanel.SuspendLayout()
        Me.topbutpanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'mainPanel
        '
        Me.mainPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.mainPanel.BackgroundImage = CType(resources.GetObject("mainPanel.BackgroundImage"), System.Drawing.Image)
        Me.mainPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.mainPanel.Controls.Add(Me.PictureCheck)
        Me.mainPanel.Controls.Add(Me.ProgressBar)
        Me.mainPanel.Controls.Add(Me.Button2)
        Me.mainPanel.Controls.Add(Me.syncBut)
        Me.mainPanel.Controls.Add(Me.PictureBox1)
        Me.mainPanel.Controls.Add(Me.editUserBut)
        Me.mainPanel.Controls.Add(Me.dfUserBut)
        Me.mainPanel.Controls.Add(Me.userCombo)
        Me.mainPanel.Controls.Add(Me.Label6)
        Me.mainPanel.Controls.Add(Me.StatLabel)
        Me.mainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mainPanel.Location = New System.Drawing.Point(0, 48)
        Me.mainPanel.Name = "mainPanel"
        Me.mainPanel.Size = New System.Drawing.Size(561, 433)
        Me.mainPanel.TabIndex = 59
        '
        'PictureCheck
        '
        Me.PictureCheck.BackColor = System.Drawing.Color.Transparent
        Me.PictureCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PictureCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureCheck.Location = New System.Drawing.Point(237, 315)
        Me.PictureCheck.Name = "PictureCheck"
        Me.PictureCheck.Size = New System.Drawing.Size(115, 42)
        Me.PictureCheck.TabIndex = 10
        Me.PictureCheck.Text = "Sync Stock Item Pictures to Pda"
        Me.PictureCheck.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PictureCheck.UseVisualStyleBackColor = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(222, 391)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(302, 21)
        Me.ProgressBar.Step = 2
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 8
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(14, 367)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(185, 45)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Help On Setting Up Windows Mobile Sync "
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'syncBut
        '
        Me.syncBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syncBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.syncBut.Image = CType(resources.GetObject("syncBut.Image"), System.Drawing.Image)
        Me.syncBut.Location = New System.Drawing.Point(378, 312)
        Me.syncBut.Name = "syncBut"
        Me.syncBut.Size = New System.Drawing.Size(146, 45)
        Me.syncBut.TabIndex = 6
        Me.syncBut.Text = "DO SYNC"
        Me.syncBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.syncBut.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(216, 29)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(308, 267)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'editUserBut
        '
        Me.editUserBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editUserBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.editUserBut.Image = CType(resources.GetObject("editUserBut.Image"), System.Drawing.Image)
        Me.editUserBut.Location = New System.Drawing.Point(14, 251)
        Me.editUserBut.Name = "editUserBut"
        Me.editUserBut.Size = New System.Drawing.Size(185, 45)
        Me.editUserBut.TabIndex = 3
        Me.editUserBut.Text = "Add / Change User and Setups"
        Me.editUserBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.editUserBut.UseVisualStyleBackColor = True
        '
        'dfUserBut
        '
        Me.dfUserBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfUserBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dfUserBut.Image = CType(resources.GetObject("dfUserBut.Image"), System.Drawing.Image)
        Me.dfUserBut.Location = New System.Drawing.Point(14, 309)
        Me.dfUserBut.Name = "dfUserBut"
        Me.dfUserBut.Size = New System.Drawing.Size(185, 45)
        Me.dfUserBut.TabIndex = 2
        Me.dfUserBut.Text = "Set This User Default User"
        Me.dfUserBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.dfUserBut.UseVisualStyleBackColor = True
        '
        'userCombo
        '
        Me.userCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.userCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.userCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.userCombo.FormattingEnabled = True
        Me.userCombo.Location = New System.Drawing.Point(14, 30)
        Me.userCombo.Name = "userCombo"
        Me.userCombo.Size = New System.Drawing.Size(185, 205)
        Me.userCombo.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(33, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(139, 20)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "PDA User Name"
        '
        'StatLabel
        '
        Me.StatLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.StatLabel.Location = New System.Drawing.Point(224, 355)
        Me.StatLabel.Name = "StatLabel"
        Me.StatLabel.Size = New System.Drawing.Size(299, 36)
        Me.StatLabel.TabIndex = 9
        Me.StatLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'setupPanel
        '
        Me.setupPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.setupPanel.BackgroundImage = My.Resources.Resources.brownbak
        Me.setupPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.setupPanel.Controls.Add(Me.emailbox)
        Me.setupPanel.Controls.Add(Me.Label9)
        Me.setupPanel.Controls.Add(Me.StockBrowseBut)
        Me.setupPanel.Controls.Add(Me.stockBox)
        Me.setupPanel.Controls.Add(Me.Label8)
        Me.setupPanel.Controls.Add(Me.Label7)
        Me.setupPanel.Controls.Add(Me.bankCombo)
        Me.setupPanel.Controls.Add(Me.catCombo)
        Me.setupPanel.Controls.Add(Me.PdaBrowseBut)
        Me.setupPanel.Controls.Add(Me.QtDnBut)
        Me.setupPanel.Controls.Add(Me.qtUpBut)
        Me.setupPanel.Controls.Add(Me.QuoteBookBox)
        Me.setupPanel.Controls.Add(Me.Label5)
        Me.setupPanel.Controls.Add(Me.bookDnBut)
        Me.setupPanel.Controls.Add(Me.BookUpbut)
        Me.setupPanel.Controls.Add(Me.InvBookBox)
        Me.setupPanel.Controls.Add(Me.Label38)
        Me.setupPanel.Controls.Add(Me.Label4)
        Me.setupPanel.Controls.Add(Me.pathBox)
        Me.setupPanel.Controls.Add(Me.saveBut)
        Me.setupPanel.Controls.Add(Me.userBox)
        Me.setupPanel.Controls.Add(Me.Label2)
        Me.setupPanel.Controls.Add(Me.Label3)
        Me.setupPanel.Controls.Add(Me.Label1)
        Me.setupPanel.Controls.Add(Me.UserNoLabel)
        Me.setupPanel.Controls.Add(Me.Label10)
        Me.setupPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.setupPanel.Location = New System.Drawing.Point(37, 48)
        Me.setupPanel.Name = "setupPanel"
        Me.setupPanel.Size = New System.Drawing.Size(524, 433)
        Me.setupPanel.TabIndex = 4
        Me.setupPanel.Visible = False
        '
        'emailbox
        '
        Me.emailbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.emailbox.Location = New System.Drawing.Point(32, 102)
        Me.emailbox.MaxLength = 50
        Me.emailbox.Name = "emailbox"
        Me.emailbox.Size = New System.Drawing.Size(489, 22)
        Me.emailbox.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(32, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 16)
        Me.Label9.TabIndex = 306
        Me.Label9.Text = "User Email Adress"
        '
        'StockBrowseBut
        '
        Me.StockBrowseBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StockBrowseBut.Location = New System.Drawing.Point(414, 192)
        Me.StockBrowseBut.Name = "StockBrowseBut"
        Me.StockBrowseBut.Size = New System.Drawing.Size(59, 30)
        Me.StockBrowseBut.TabIndex = 304
        Me.StockBrowseBut.Text = "Browse"
        Me.StockBrowseBut.UseVisualStyleBackColor = True
        '
        'stockBox
        '
        Me.stockBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stockBox.Location = New System.Drawing.Point(163, 196)
        Me.stockBox.MaxLength = 8
        Me.stockBox.Name = "stockBox"
        Me.stockBox.ReadOnly = True
        Me.stockBox.Size = New System.Drawing.Size(245, 22)
        Me.stockBox.TabIndex = 302
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(32, 199)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 16)
        Me.Label8.TabIndex = 303
        Me.Label8.Text = "Stock  File  Name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(197, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(141, 20)
        Me.Label7.TabIndex = 301
        Me.Label7.Text = "PDA User Setup"
        '
        'bankCombo
        '
        Me.bankCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.bankCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bankCombo.FormattingEnabled = True
        Me.bankCombo.Location = New System.Drawing.Point(252, 263)
        Me.bankCombo.Name = "bankCombo"
        Me.bankCombo.Size = New System.Drawing.Size(245, 24)
        Me.bankCombo.TabIndex = 300
        '
        'catCombo
        '
        Me.catCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.catCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.catCombo.FormattingEnabled = True
        Me.catCombo.Location = New System.Drawing.Point(252, 228)
        Me.catCombo.Name = "catCombo"
        Me.catCombo.Size = New System.Drawing.Size(245, 24)
        Me.catCombo.TabIndex = 299
        '
        'PdaBrowseBut
        '
        Me.PdaBrowseBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PdaBrowseBut.Location = New System.Drawing.Point(462, 125)
        Me.PdaBrowseBut.Name = "PdaBrowseBut"
        Me.PdaBrowseBut.Size = New System.Drawing.Size(59, 30)
        Me.PdaBrowseBut.TabIndex = 298
        Me.PdaBrowseBut.Text = "Browse"
        Me.PdaBrowseBut.UseVisualStyleBackColor = True
        '
        'QtDnBut
        '
        Me.QtDnBut.BackColor = System.Drawing.Color.Transparent
        Me.QtDnBut.BackgroundImage = CType(resources.GetObject("QtDnBut.BackgroundImage"), System.Drawing.Image)
        Me.QtDnBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QtDnBut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.QtDnBut.FlatAppearance.BorderSize = 0
        Me.QtDnBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGoldenrod
        Me.QtDnBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.QtDnBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.QtDnBut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.QtDnBut.Location = New System.Drawing.Point(146, 358)
        Me.QtDnBut.Name = "QtDnBut"
        Me.QtDnBut.Size = New System.Drawing.Size(46, 42)
        Me.QtDnBut.TabIndex = 295
        Me.QtDnBut.Tag = "Click to go Down 1 Invoice Book"
        Me.QtDnBut.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.QtDnBut.UseVisualStyleBackColor = False
        '
        'qtUpBut
        '
        Me.qtUpBut.BackColor = System.Drawing.Color.Transparent
        Me.qtUpBut.BackgroundImage = CType(resources.GetObject("qtUpBut.BackgroundImage"), System.Drawing.Image)
        Me.qtUpBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.qtUpBut.FlatAppearance.BorderSize = 0
        Me.qtUpBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGoldenrod
        Me.qtUpBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.qtUpBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.qtUpBut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.qtUpBut.Location = New System.Drawing.Point(32, 358)
        Me.qtUpBut.Name = "qtUpBut"
        Me.qtUpBut.Size = New System.Drawing.Size(46, 42)
        Me.qtUpBut.TabIndex = 296
        Me.qtUpBut.Tag = "Click to go Up 1 Invoice Book"
        Me.qtUpBut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.qtUpBut.UseVisualStyleBackColor = False
        '
        'QuoteBookBox
        '
        Me.QuoteBookBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuoteBookBox.Location = New System.Drawing.Point(89, 361)
        Me.QuoteBookBox.MaxLength = 1
        Me.QuoteBookBox.Name = "QuoteBookBox"
        Me.QuoteBookBox.ReadOnly = True
        Me.QuoteBookBox.Size = New System.Drawing.Size(46, 35)
        Me.QuoteBookBox.TabIndex = 293
        Me.QuoteBookBox.Tag = "Cick to enter a invoice book Prefix ."
        Me.QuoteBookBox.Text = "A"
        Me.QuoteBookBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(198, 364)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 30)
        Me.Label5.TabIndex = 294
        Me.Label5.Text = "Save Quotes and Estimates to the Book Selected. "
        '
        'bookDnBut
        '
        Me.bookDnBut.BackColor = System.Drawing.Color.Transparent
        Me.bookDnBut.BackgroundImage = CType(resources.GetObject("bookDnBut.BackgroundImage"), System.Drawing.Image)
        Me.bookDnBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bookDnBut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.bookDnBut.FlatAppearance.BorderSize = 0
        Me.bookDnBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGoldenrod
        Me.bookDnBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.bookDnBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bookDnBut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bookDnBut.Location = New System.Drawing.Point(146, 299)
        Me.bookDnBut.Name = "bookDnBut"
        Me.bookDnBut.Size = New System.Drawing.Size(46, 42)
        Me.bookDnBut.TabIndex = 291
        Me.bookDnBut.Tag = "Click to go Down 1 Invoice Book"
        Me.bookDnBut.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bookDnBut.UseVisualStyleBackColor = False
        '
        'BookUpbut
        '
        Me.BookUpbut.BackColor = System.Drawing.Color.Transparent
        Me.BookUpbut.BackgroundImage = CType(resources.GetObject("BookUpbut.BackgroundImage"), System.Drawing.Image)
        Me.BookUpbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BookUpbut.FlatAppearance.BorderSize = 0
        Me.BookUpbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGoldenrod
        Me.BookUpbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BookUpbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BookUpbut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BookUpbut.Location = New System.Drawing.Point(32, 299)
        Me.BookUpbut.Name = "BookUpbut"
        Me.BookUpbut.Size = New System.Drawing.Size(46, 42)
        Me.BookUpbut.TabIndex = 292
        Me.BookUpbut.Tag = "Click to go Up 1 Invoice Book"
        Me.BookUpbut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BookUpbut.UseVisualStyleBackColor = False
        '
        'InvBookBox
        '
        Me.InvBookBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InvBookBox.Location = New System.Drawing.Point(89, 302)
        Me.InvBookBox.MaxLength = 1
        Me.InvBookBox.Name = "InvBookBox"
        Me.InvBookBox.ReadOnly = True
        Me.InvBookBox.Size = New System.Drawing.Size(46, 35)
        Me.InvBookBox.TabIndex = 289
        Me.InvBookBox.Tag = "Cick to enter a invoice book Prefix ."
        Me.InvBookBox.Text = "A"
        Me.InvBookBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(198, 305)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(168, 30)
        Me.Label38.TabIndex = 290
        Me.Label38.Text = "Save Invoices and Jobs to the Book Selected. "
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(32, 268)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(227, 21)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Send  Payment  to  Bank  Number"
        '
        'pathBox
        '
        Me.pathBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pathBox.Location = New System.Drawing.Point(32, 161)
        Me.pathBox.MaxLength = 150
        Me.pathBox.Name = "pathBox"
        Me.pathBox.Size = New System.Drawing.Size(489, 22)
        Me.pathBox.TabIndex = 4
        '
        'saveBut
        '
        Me.saveBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.saveBut.Image = CType(resources.GetObject("saveBut.Image"), System.Drawing.Image)
        Me.saveBut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.saveBut.Location = New System.Drawing.Point(406, 355)
        Me.saveBut.Name = "saveBut"
        Me.saveBut.Size = New System.Drawing.Size(115, 45)
        Me.saveBut.TabIndex = 3
        Me.saveBut.Text = "Save Setups "
        Me.saveBut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.saveBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.saveBut.UseVisualStyleBackColor = True
        '
        'userBox
        '
        Me.userBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.userBox.Location = New System.Drawing.Point(144, 33)
        Me.userBox.MaxLength = 14
        Me.userBox.Name = "userBox"
        Me.userBox.Size = New System.Drawing.Size(245, 22)
        Me.userBox.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(32, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(249, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Enter the Folder with the PDA Data Files. "
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(32, 232)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(227, 22)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Send Payment to Category Number "
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(32, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "User Name"
        '
        'UserNoLabel
        '
        Me.UserNoLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserNoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNoLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UserNoLabel.Location = New System.Drawing.Point(110, 37)
        Me.UserNoLabel.Name = "UserNoLabel"
        Me.UserNoLabel.Size = New System.Drawing.Size(29, 16)
        Me.UserNoLabel.TabIndex = 297
        Me.UserNoLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'topbarPanel
        '
        Me.topbarPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.topbarPanel.BackgroundImage = My.Resources.Resources.butbarB3
        Me.topbarPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.topbarPanel.Controls.Add(Me.topbutpanel)
        Me.topbarPanel.Controls.Add(Me.biznamelabel)
        Me.topbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.topbarPanel.Location = New System.Drawing.Point(0, 0)
        Me.topbarPanel.Name = "topbarPanel"
        Me.topbarPanel.Size = New System.Drawing.Size(561, 48)
        Me.topbarPanel.TabIndex = 58
        '
        'topbutpanel
        '
        Me.topbutpanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.topbutpanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.topbutpanel.Controls.Add(Me.helpBut)
        Me.topbutpanel.Controls.Add(Me.texitbut)
        Me.topbutpanel.Controls.Add(Me.Tminbut)
        Me.topbutpanel.Location = New System.Drawing.Point(461, 9)
        Me.topbutpanel.Name = "topbutpanel"
        Me.topbutpanel.Size = New System.Drawing.Size(88, 28)
        Me.topbutpanel.TabIndex = 55
        '
        'helpBut
        '
        Me.helpBut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.helpBut.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.helpBut.BackgroundImage = CType(resources.GetObject("helpBut.BackgroundImage"), System.Drawing.Image)
        Me.helpBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.helpBut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.helpBut.FlatAppearance.BorderSize = 0
        Me.helpBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.helpBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.helpBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.helpBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpBut.ForeColor = System.Drawing.Color.White
        Me.helpBut.Location = New System.Drawing.Point(2, 0)
        Me.helpBut.Margin = New System.Windows.Forms.Padding(0)
        Me.helpBut.Name = "helpBut"
        Me.helpBut.Size = New System.Drawing.Size(28, 28)
        Me.helpBut.TabIndex = 22
        Me.helpBut.TabStop = False
        Me.helpBut.Tag = "Click to view help files."
        Me.helpBut.UseVisualStyleBackColor = False
        '
        'texitbut
        '
        Me.texitbut.BackColor = System.Drawing.Color.Red
        Me.texitbut.BackgroundImage = My.Resources.Resources.butexit
        Me.texitbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.texitbut.Dock = System.Windows.Forms.DockStyle.Right
        Me.texitbut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.texitbut.FlatAppearance.BorderSize = 0
        Me.texitbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Maroon
        Me.texitbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.texitbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.texitbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texitbut.ForeColor = System.Drawing.Color.White
        Me.texitbut.Location = New System.Drawing.Point(60, 0)
        Me.texitbut.Margin = New System.Windows.Forms.Padding(0)
        Me.texitbut.Name = "texitbut"
        Me.texitbut.Size = New System.Drawing.Size(28, 28)
        Me.texitbut.TabIndex = 19
        Me.texitbut.TabStop = False
        Me.texitbut.Tag = "Click to exit Creditors"
        Me.texitbut.Text = "      X"
        Me.texitbut.UseVisualStyleBackColor = False
        '
        'Tminbut
        '
        Me.Tminbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tminbut.BackColor = System.Drawing.Color.Blue
        Me.Tminbut.BackgroundImage = CType(resources.GetObject("Tminbut.BackgroundImage"), System.Drawing.Image)
        Me.Tminbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Tminbut.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Tminbut.FlatAppearance.BorderSize = 0
        Me.Tminbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Navy
        Me.Tminbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tminbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tminbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tminbut.ForeColor = System.Drawing.Color.White
        Me.Tminbut.Location = New System.Drawing.Point(31, 0)
        Me.Tminbut.Margin = New System.Windows.Forms.Padding(0)
        Me.Tminbut.Name = "Tminbut"
        Me.Tminbut.Size = New System.Drawing.Size(28, 28)
        Me.Tminbut.TabIndex = 20
        Me.Tminbut.TabStop = False
        Me.Tminbut.Tag = "Click to minimize to toolbar."
        Me.Tminbut.UseVisualStyleBackColor = False
        '
        'biznamelabel
        '
        Me.biznamelabel.BackColor = System.Drawing.Color.Transparent
        Me.biznamelabel.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.biznamelabel.ForeColor = System.Drawing.Color.Black
        Me.biznamelabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.biznamelabel.Location = New System.Drawing.Point(0, 0)
        Me.biznamelabel.Margin = New System.Windows.Forms.Padding(0)
        Me.biznamelabel.Name = "biznamelabel"
        Me.biznamelabel.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.biznamelabel.Size = New System.Drawing.Size(439, 44)
        Me.biznamelabel.TabIndex = 6
        Me.biznamelabel.Text = "Velravan Cynefen Software"
        Me.biznamelabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Maroon
        Me.Label10.Location = New System.Drawing.Point(32, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(480, 16)
        Me.Label10.TabIndex = 307
        Me.Label10.Text = "Note: only Invoices set to this user as Service person will up load from main pro" & _
            "gram. "
        '
        'mainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 481)
        Me.ControlBox = False
        Me.Controls.Add(Me.setupPanel)
        Me.Controls.Add(Me.mainPanel)
        Me.Controls.Add(Me.topbarPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "mainform"
        Me.mainPanel.ResumeLayout(False)
        Me.mainPanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.setupPanel.ResumeLayout(False)
        Me.setupPanel.PerformLayout()
        Me.topbarPanel.ResumeLayout(False)
        Me.topbutpanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents userCombo As System.Windows.Forms.ComboBox
    Friend WithEvents dfUserBut As System.Windows.Forms.Button
    Friend WithEvents editUserBut As System.Windows.Forms.Button
    Friend WithEvents setupPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents userBox As System.Windows.Forms.TextBox
    Friend WithEvents saveBut As System.Windows.Forms.Button
    Friend WithEvents topbarPanel As System.Windows.Forms.Panel
    Friend WithEvents topbutpanel As System.Windows.Forms.Panel
    Friend WithEvents helpBut As System.Windows.Forms.Button
    Friend WithEvents texitbut As System.Windows.Forms.Button
    Friend WithEvents Tminbut As System.Windows.Forms.Button
    Friend WithEvents biznamelabel As System.Windows.Forms.Label
    Friend WithEvents mainPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pathBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents QtDnBut As System.Windows.Forms.Button
    Friend WithEvents qtUpBut As System.Windows.Forms.Button
    Friend WithEvents QuoteBookBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents bookDnBut As System.Windows.Forms.Button
    Friend WithEvents BookUpbut As System.Windows.Forms.Button
    Friend WithEvents InvBookBox As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserNoLabel As System.Windows.Forms.Label
    Friend WithEvents PdaBrowseBut As System.Windows.Forms.Button
    Friend WithEvents bankCombo As System.Windows.Forms.ComboBox
    Friend WithEvents catCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents syncBut As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents StockBrowseBut As System.Windows.Forms.Button
    Friend WithEvents stockBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StatLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureCheck As System.Windows.Forms.CheckBox
    Friend WithEvents emailbox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
