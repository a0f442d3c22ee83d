Partial Class frmMain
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdGo As System.Windows.Forms.Button
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents gridFiles As System.Windows.Forms.ListView
    Friend WithEvents cmdAddFile As System.Windows.Forms.Button
    Friend WithEvents cmdAddFolder As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cboDuration As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDestination As System.Windows.Forms.CheckBox
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseDestination As System.Windows.Forms.Button
    Friend WithEvents mnuForm As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuVisitWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.cmdGo = New System.Windows.Forms.Button
        Me.gridFiles = New System.Windows.Forms.ListView
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdAddFile = New System.Windows.Forms.Button
        Me.cmdAddFolder = New System.Windows.Forms.Button
        Me.cboDuration = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkDestination = New System.Windows.Forms.CheckBox
        Me.txtDestination = New System.Windows.Forms.TextBox
        Me.cmdBrowseDestination = New System.Windows.Forms.Button
        Me.mnuForm = New System.Windows.Forms.ContextMenu
        Me.mnuVisitWebsite = New System.Windows.Forms.MenuItem
        Me.lblMessage = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdGo
        '
        Me.cmdGo.Location = New System.Drawing.Point(568, 376)
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(104, 23)
        Me.cmdGo.TabIndex = 6
        Me.cmdGo.Text = "Split  Files"
        '
        'gridFiles
        '
        Me.gridFiles.AllowDrop = True
        Me.gridFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.gridFiles.HideSelection = False
        Me.gridFiles.Location = New System.Drawing.Point(16, 32)
        Me.gridFiles.Name = "gridFiles"
        Me.gridFiles.Size = New System.Drawing.Size(656, 260)
        Me.gridFiles.SmallImageList = Me.imgIcons
        Me.gridFiles.TabIndex = 7
        Me.gridFiles.View = System.Windows.Forms.View.Details
        '
        'imgIcons
        '
        Me.imgIcons.ImageSize = New System.Drawing.Size(24, 16)
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(240, 300)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(104, 23)
        Me.cmdRemove.TabIndex = 2
        Me.cmdRemove.Text = "Remove"
        '
        'cmdAddFile
        '
        Me.cmdAddFile.Location = New System.Drawing.Point(16, 300)
        Me.cmdAddFile.Name = "cmdAddFile"
        Me.cmdAddFile.Size = New System.Drawing.Size(104, 23)
        Me.cmdAddFile.TabIndex = 0
        Me.cmdAddFile.Text = "Add Files..."
        '
        'cmdAddFolder
        '
        Me.cmdAddFolder.Location = New System.Drawing.Point(128, 300)
        Me.cmdAddFolder.Name = "cmdAddFolder"
        Me.cmdAddFolder.Size = New System.Drawing.Size(104, 23)
        Me.cmdAddFolder.TabIndex = 1
        Me.cmdAddFolder.Text = "Add Folder..."
        '
        'cboDuration
        '
        Me.cboDuration.Location = New System.Drawing.Point(464, 376)
        Me.cboDuration.Name = "cboDuration"
        Me.cboDuration.Size = New System.Drawing.Size(96, 22)
        Me.cboDuration.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(464, 360)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Minutes per part:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "File Queue"
        '
        'chkDestination
        '
        Me.chkDestination.Location = New System.Drawing.Point(16, 352)
        Me.chkDestination.Name = "chkDestination"
        Me.chkDestination.Size = New System.Drawing.Size(312, 16)
        Me.chkDestination.TabIndex = 3
        Me.chkDestination.Text = "Place new files into the same folders as their originals"
        '
        'txtDestination
        '
        Me.txtDestination.BackColor = System.Drawing.SystemColors.Control
        Me.txtDestination.Location = New System.Drawing.Point(16, 376)
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.ReadOnly = True
        Me.txtDestination.Size = New System.Drawing.Size(328, 20)
        Me.txtDestination.TabIndex = 15
        Me.txtDestination.TabStop = False
        Me.txtDestination.Text = ""
        '
        'cmdBrowseDestination
        '
        Me.cmdBrowseDestination.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseDestination.Location = New System.Drawing.Point(352, 376)
        Me.cmdBrowseDestination.Name = "cmdBrowseDestination"
        Me.cmdBrowseDestination.Size = New System.Drawing.Size(24, 21)
        Me.cmdBrowseDestination.TabIndex = 4
        Me.cmdBrowseDestination.Text = "..."
        '
        'mnuForm
        '
        Me.mnuForm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVisitWebsite})
        '
        'mnuVisitWebsite
        '
        Me.mnuVisitWebsite.Index = 0
        Me.mnuVisitWebsite.Text = "Visit Website"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Window
        Me.lblMessage.Location = New System.Drawing.Point(252, 152)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(192, 16)
        Me.lblMessage.TabIndex = 16
        Me.lblMessage.Text = "Drag and drop files and folders here"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(692, 408)
        Me.ContextMenu = Me.mnuForm
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdBrowseDestination)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.chkDestination)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDuration)
        Me.Controls.Add(Me.cmdAddFolder)
        Me.Controls.Add(Me.cmdAddFile)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.gridFiles)
        Me.Controls.Add(Me.cmdGo)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "mp3Split"
        Me.ResumeLayout(False)

    End Sub

End Class
