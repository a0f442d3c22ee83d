Partial Class frmProgress
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ProgressFile As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBatch As System.Windows.Forms.ProgressBar
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblQueue As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProgress))
        Me.ProgressFile = New System.Windows.Forms.ProgressBar
        Me.ProgressBatch = New System.Windows.Forms.ProgressBar
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFilename = New System.Windows.Forms.Label
        Me.lblQueue = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressFile
        '
        Me.ProgressFile.Location = New System.Drawing.Point(16, 32)
        Me.ProgressFile.Name = "ProgressFile"
        Me.ProgressFile.Size = New System.Drawing.Size(392, 23)
        Me.ProgressFile.TabIndex = 4
        '
        'ProgressBatch
        '
        Me.ProgressBatch.Location = New System.Drawing.Point(16, 112)
        Me.ProgressBatch.Name = "ProgressBatch"
        Me.ProgressBatch.Size = New System.Drawing.Size(392, 23)
        Me.ProgressBatch.TabIndex = 5
        '
        'imgIcons
        '
        Me.imgIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(344, 176)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(272, 176)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "File Progress"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Queue Progress"
        '
        'lblFilename
        '
        Me.lblFilename.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblFilename.Location = New System.Drawing.Point(16, 58)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(392, 16)
        Me.lblFilename.TabIndex = 10
        Me.lblFilename.Text = "fn"
        '
        'lblQueue
        '
        Me.lblQueue.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblQueue.Location = New System.Drawing.Point(16, 138)
        Me.lblQueue.Name = "lblQueue"
        Me.lblQueue.Size = New System.Drawing.Size(392, 16)
        Me.lblQueue.TabIndex = 11
        Me.lblQueue.Text = "qu"
        '
        'frmProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(426, 208)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblQueue)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ProgressBatch)
        Me.Controls.Add(Me.ProgressFile)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Splitting in Progress"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
