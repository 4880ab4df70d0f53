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

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents panelLeftMain As System.Windows.Forms.Panel
    Friend WithEvents panelLeftTop1 As System.Windows.Forms.Panel
    Friend WithEvents paneLeftTop2 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents panelRightTop As System.Windows.Forms.Panel
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Connect As System.Windows.Forms.MenuItem
    Friend WithEvents ExitApp As System.Windows.Forms.MenuItem
    Friend WithEvents ShowAbout As System.Windows.Forms.MenuItem
    Friend WithEvents Disconnect As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblTopLeft As System.Windows.Forms.Label
    Friend WithEvents lblTextName As System.Windows.Forms.Label
    Friend WithEvents TextDisplay As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Connect = New System.Windows.Forms.MenuItem
        Me.Disconnect = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.ExitApp = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.ShowAbout = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.panelLeftMain = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.paneLeftTop2 = New System.Windows.Forms.Panel
        Me.lblTopLeft = New System.Windows.Forms.Label
        Me.panelLeftTop1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.panelRightTop = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblTextName = New System.Windows.Forms.Label
        Me.TextDisplay = New System.Windows.Forms.TextBox
        Me.panelLeftMain.SuspendLayout()
        Me.paneLeftTop2.SuspendLayout()
        Me.panelLeftTop1.SuspendLayout()
        Me.panelRightTop.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Connect, Me.Disconnect, Me.MenuItem3, Me.ExitApp})
        Me.MenuItem1.Text = "&File"
        '
        'Connect
        '
        Me.Connect.Index = 0
        Me.Connect.Text = "&Connect"
        '
        'Disconnect
        '
        Me.Disconnect.Enabled = False
        Me.Disconnect.Index = 1
        Me.Disconnect.Text = "Disconnect"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'ExitApp
        '
        Me.ExitApp.Index = 3
        Me.ExitApp.Text = "E&xit"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ShowAbout})
        Me.MenuItem5.Text = "&Help"
        '
        'ShowAbout
        '
        Me.ShowAbout.Index = 0
        Me.ShowAbout.Text = "About Data Explorer"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 541)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(916, 18)
        Me.StatusBar1.TabIndex = 0
        Me.StatusBar1.Text = "Not Connected"
        '
        'panelLeftMain
        '
        Me.panelLeftMain.Controls.Add(Me.ProgressBar1)
        Me.panelLeftMain.Controls.Add(Me.TreeView1)
        Me.panelLeftMain.Controls.Add(Me.paneLeftTop2)
        Me.panelLeftMain.Controls.Add(Me.panelLeftTop1)
        Me.panelLeftMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelLeftMain.Location = New System.Drawing.Point(0, 0)
        Me.panelLeftMain.Name = "panelLeftMain"
        Me.panelLeftMain.Size = New System.Drawing.Size(222, 541)
        Me.panelLeftMain.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 523)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(222, 18)
        Me.ProgressBar1.TabIndex = 3
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.ItemHeight = 18
        Me.TreeView1.Location = New System.Drawing.Point(0, 45)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(222, 496)
        Me.TreeView1.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'paneLeftTop2
        '
        Me.paneLeftTop2.BackgroundImage = CType(resources.GetObject("paneLeftTop2.BackgroundImage"), System.Drawing.Image)
        Me.paneLeftTop2.Controls.Add(Me.lblTopLeft)
        Me.paneLeftTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.paneLeftTop2.Location = New System.Drawing.Point(0, 27)
        Me.paneLeftTop2.Name = "paneLeftTop2"
        Me.paneLeftTop2.Size = New System.Drawing.Size(222, 18)
        Me.paneLeftTop2.TabIndex = 1
        '
        'lblTopLeft
        '
        Me.lblTopLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblTopLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTopLeft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.lblTopLeft.Name = "lblTopLeft"
        Me.lblTopLeft.Size = New System.Drawing.Size(222, 18)
        Me.lblTopLeft.TabIndex = 0
        Me.lblTopLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelLeftTop1
        '
        Me.panelLeftTop1.BackgroundImage = CType(resources.GetObject("panelLeftTop1.BackgroundImage"), System.Drawing.Image)
        Me.panelLeftTop1.Controls.Add(Me.Label1)
        Me.panelLeftTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelLeftTop1.Location = New System.Drawing.Point(0, 0)
        Me.panelLeftTop1.Name = "panelLeftTop1"
        Me.panelLeftTop1.Size = New System.Drawing.Size(222, 27)
        Me.panelLeftTop1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(222, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database Tables"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Location = New System.Drawing.Point(222, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 541)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'panelRightTop
        '
        Me.panelRightTop.BackgroundImage = CType(resources.GetObject("panelRightTop.BackgroundImage"), System.Drawing.Image)
        Me.panelRightTop.Controls.Add(Me.Label2)
        Me.panelRightTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelRightTop.Location = New System.Drawing.Point(225, 0)
        Me.panelRightTop.Name = "panelRightTop"
        Me.panelRightTop.Size = New System.Drawing.Size(691, 27)
        Me.panelRightTop.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(691, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Data"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGrid1
        '
        Me.DataGrid1.AlternatingBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(225, 27)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.PreferredColumnWidth = 125
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.RowHeaderWidth = 5
        Me.DataGrid1.SelectionBackColor = System.Drawing.SystemColors.Desktop
        Me.DataGrid1.Size = New System.Drawing.Size(691, 225)
        Me.DataGrid1.TabIndex = 4
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(225, 252)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(691, 3)
        Me.Splitter2.TabIndex = 5
        Me.Splitter2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(225, 255)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(691, 27)
        Me.Panel1.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Gray
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(691, 27)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Schema"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.Color.White
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(225, 282)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(691, 102)
        Me.ListView1.TabIndex = 7
        '
        'Splitter3
        '
        Me.Splitter3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(225, 384)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(691, 3)
        Me.Splitter3.TabIndex = 8
        Me.Splitter3.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(225, 387)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(691, 27)
        Me.Panel2.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(691, 27)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "View/Stored Procedure Text"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Controls.Add(Me.lblTextName)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(225, 414)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(691, 18)
        Me.Panel3.TabIndex = 11
        '
        'lblTextName
        '
        Me.lblTextName.BackColor = System.Drawing.Color.Transparent
        Me.lblTextName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTextName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextName.Location = New System.Drawing.Point(0, 0)
        Me.lblTextName.Name = "lblTextName"
        Me.lblTextName.Size = New System.Drawing.Size(691, 18)
        Me.lblTextName.TabIndex = 1
        Me.lblTextName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextDisplay
        '
        Me.TextDisplay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextDisplay.Location = New System.Drawing.Point(225, 432)
        Me.TextDisplay.Multiline = True
        Me.TextDisplay.Name = "TextDisplay"
        Me.TextDisplay.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextDisplay.Size = New System.Drawing.Size(691, 109)
        Me.TextDisplay.TabIndex = 12
        Me.TextDisplay.Text = ""
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(916, 559)
        Me.Controls.Add(Me.TextDisplay)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.panelRightTop)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panelLeftMain)
        Me.Controls.Add(Me.StatusBar1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cool and Responsive Database Explorer"
        Me.panelLeftMain.ResumeLayout(False)
        Me.paneLeftTop2.ResumeLayout(False)
        Me.panelLeftTop1.ResumeLayout(False)
        Me.panelRightTop.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
