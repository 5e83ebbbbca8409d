<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RohanOnline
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
        Me.components = New System.ComponentModel.Container()
        Me.BackgroundPicture = New System.Windows.Forms.PictureBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.MinimizeButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.FilesLabel = New System.Windows.Forms.Label()
        Me.TotalProgressBar = New System.Windows.Forms.Panel()
        Me.TotalProgressFill = New System.Windows.Forms.Panel()
        Me.CurrentProgressLabel = New System.Windows.Forms.Label()
        Me.CurrentFileLabel = New System.Windows.Forms.Label()
        Me.ActiveProgressBar = New System.Windows.Forms.Panel()
        Me.ActiveProgressFill = New System.Windows.Forms.Panel()
        Me.PlayNowButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer20 = New System.Windows.Forms.Timer(Me.components)
        Me.F_R1 = New System.Windows.Forms.Button()
        Me.F_R2 = New System.Windows.Forms.Button()
        Me.F_R3 = New System.Windows.Forms.Button()
        Me.F_R4 = New System.Windows.Forms.Button()
        Me.Repair = New System.Windows.Forms.Button()
        Me.Config = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.F_1 = New System.Windows.Forms.Button()
        Me.F_2 = New System.Windows.Forms.Button()
        Me.F_3 = New System.Windows.Forms.Button()
        Me.str = New System.Windows.Forms.Label()
        Me.ServerEvent = New System.Windows.Forms.WebBrowser()
        Me.SHA_1 = New System.Windows.Forms.WebBrowser()
        Me.SHA_2 = New System.Windows.Forms.WebBrowser()
        Me.SHA_3 = New System.Windows.Forms.WebBrowser()
        Me.Hode = New System.Windows.Forms.Timer(Me.components)
        CType(Me.BackgroundPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.TotalProgressBar.SuspendLayout()
        Me.ActiveProgressBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundPicture
        '
        Me.BackgroundPicture.BackColor = System.Drawing.Color.Black
        Me.BackgroundPicture.BackgroundImage = My.Resources.Resources.testcuk
        Me.BackgroundPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackgroundPicture.Location = New System.Drawing.Point(0, 0)
        Me.BackgroundPicture.Name = "BackgroundPicture"
        Me.BackgroundPicture.Size = New System.Drawing.Size(1280, 720)
        Me.BackgroundPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackgroundPicture.TabIndex = 0
        Me.BackgroundPicture.TabStop = False
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.Controls.Add(Me.MinimizeButton)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1280, 50)
        Me.HeaderPanel.TabIndex = 1
        '
        'MinimizeButton
        '
        Me.MinimizeButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimizeButton.FlatAppearance.BorderSize = 0
        Me.MinimizeButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.MinimizeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MinimizeButton.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.MinimizeButton.ForeColor = System.Drawing.Color.Gold
        Me.MinimizeButton.Location = New System.Drawing.Point(1180, 10)
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.Size = New System.Drawing.Size(40, 35)
        Me.MinimizeButton.TabIndex = 2
        Me.MinimizeButton.Text = "—"
        Me.MinimizeButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton.FlatAppearance.BorderSize = 0
        Me.CloseButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.Color.Gold
        Me.CloseButton.Location = New System.Drawing.Point(1230, 10)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(40, 35)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "✕"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(18, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.BottomPanel.Controls.Add(Me.TotalLabel)
        Me.BottomPanel.Controls.Add(Me.FilesLabel)
        Me.BottomPanel.Controls.Add(Me.TotalProgressBar)
        Me.BottomPanel.Controls.Add(Me.CurrentProgressLabel)
        Me.BottomPanel.Controls.Add(Me.CurrentFileLabel)
        Me.BottomPanel.Controls.Add(Me.ActiveProgressBar)
        Me.BottomPanel.Location = New System.Drawing.Point(12, 553)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(1015, 130)
        Me.BottomPanel.TabIndex = 4
        '
        'TotalLabel
        '
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TotalLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.TotalLabel.Location = New System.Drawing.Point(815, 65)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Size = New System.Drawing.Size(41, 19)
        Me.TotalLabel.TabIndex = 5
        Me.TotalLabel.Text = "Total:"
        '
        'FilesLabel
        '
        Me.FilesLabel.AutoSize = True
        Me.FilesLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FilesLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.FilesLabel.Location = New System.Drawing.Point(30, 65)
        Me.FilesLabel.Name = "FilesLabel"
        Me.FilesLabel.Size = New System.Drawing.Size(38, 19)
        Me.FilesLabel.TabIndex = 4
        Me.FilesLabel.Text = "Files:"
        '
        'TotalProgressBar
        '
        Me.TotalProgressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.TotalProgressBar.Controls.Add(Me.TotalProgressFill)
        Me.TotalProgressBar.Location = New System.Drawing.Point(30, 87)
        Me.TotalProgressBar.Name = "TotalProgressBar"
        Me.TotalProgressBar.Size = New System.Drawing.Size(969, 15)
        Me.TotalProgressBar.TabIndex = 3
        '
        'TotalProgressFill
        '
        Me.TotalProgressFill.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.TotalProgressFill.Location = New System.Drawing.Point(0, 0)
        Me.TotalProgressFill.Name = "TotalProgressFill"
        Me.TotalProgressFill.Size = New System.Drawing.Size(0, 15)
        Me.TotalProgressFill.TabIndex = 0
        '
        'CurrentProgressLabel
        '
        Me.CurrentProgressLabel.AutoSize = True
        Me.CurrentProgressLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CurrentProgressLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CurrentProgressLabel.Location = New System.Drawing.Point(815, 10)
        Me.CurrentProgressLabel.Name = "CurrentProgressLabel"
        Me.CurrentProgressLabel.Size = New System.Drawing.Size(116, 19)
        Me.CurrentProgressLabel.TabIndex = 2
        Me.CurrentProgressLabel.Text = "Current Progress:"
        '
        'CurrentFileLabel
        '
        Me.CurrentFileLabel.AutoSize = True
        Me.CurrentFileLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CurrentFileLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CurrentFileLabel.Location = New System.Drawing.Point(30, 10)
        Me.CurrentFileLabel.Name = "CurrentFileLabel"
        Me.CurrentFileLabel.Size = New System.Drawing.Size(83, 19)
        Me.CurrentFileLabel.TabIndex = 1
        Me.CurrentFileLabel.Text = "Current File:"
        '
        'ActiveProgressBar
        '
        Me.ActiveProgressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.ActiveProgressBar.Controls.Add(Me.ActiveProgressFill)
        Me.ActiveProgressBar.Location = New System.Drawing.Point(30, 32)
        Me.ActiveProgressBar.Name = "ActiveProgressBar"
        Me.ActiveProgressBar.Size = New System.Drawing.Size(969, 15)
        Me.ActiveProgressBar.TabIndex = 0
        '
        'ActiveProgressFill
        '
        Me.ActiveProgressFill.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.ActiveProgressFill.Location = New System.Drawing.Point(0, 0)
        Me.ActiveProgressFill.Name = "ActiveProgressFill"
        Me.ActiveProgressFill.Size = New System.Drawing.Size(0, 15)
        Me.ActiveProgressFill.TabIndex = 0
        '
        'PlayNowButton
        '
        Me.PlayNowButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.PlayNowButton.FlatAppearance.BorderColor = System.Drawing.Color.Gold
        Me.PlayNowButton.FlatAppearance.BorderSize = 3
        Me.PlayNowButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PlayNowButton.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.PlayNowButton.ForeColor = System.Drawing.Color.Gold
        Me.PlayNowButton.Location = New System.Drawing.Point(1033, 563)
        Me.PlayNowButton.Name = "PlayNowButton"
        Me.PlayNowButton.Size = New System.Drawing.Size(220, 100)
        Me.PlayNowButton.TabIndex = 5
        Me.PlayNowButton.Text = "PLAY NOW"
        Me.PlayNowButton.UseVisualStyleBackColor = False
        '
        'UpdateButton
        '
        Me.UpdateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.UpdateButton.FlatAppearance.BorderColor = System.Drawing.Color.Gold
        Me.UpdateButton.FlatAppearance.BorderSize = 3
        Me.UpdateButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UpdateButton.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.UpdateButton.ForeColor = System.Drawing.Color.Gold
        Me.UpdateButton.Location = New System.Drawing.Point(1033, 563)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(220, 100)
        Me.UpdateButton.TabIndex = 6
        Me.UpdateButton.Text = "UPDATE"
        Me.UpdateButton.UseVisualStyleBackColor = False
        Me.UpdateButton.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1280, 720)
        Me.Label5.TabIndex = 268
        '
        'Timer5
        '
        '
        'Timer7
        '
        '
        'Timer20
        '
        '
        'F_R1
        '
        Me.F_R1.Location = New System.Drawing.Point(0, 0)
        Me.F_R1.Name = "F_R1"
        Me.F_R1.Size = New System.Drawing.Size(75, 23)
        Me.F_R1.TabIndex = 0
        '
        'F_R2
        '
        Me.F_R2.Location = New System.Drawing.Point(0, 0)
        Me.F_R2.Name = "F_R2"
        Me.F_R2.Size = New System.Drawing.Size(75, 23)
        Me.F_R2.TabIndex = 0
        '
        'F_R3
        '
        Me.F_R3.Location = New System.Drawing.Point(0, 0)
        Me.F_R3.Name = "F_R3"
        Me.F_R3.Size = New System.Drawing.Size(75, 23)
        Me.F_R3.TabIndex = 0
        '
        'F_R4
        '
        Me.F_R4.Location = New System.Drawing.Point(0, 0)
        Me.F_R4.Name = "F_R4"
        Me.F_R4.Size = New System.Drawing.Size(75, 23)
        Me.F_R4.TabIndex = 0
        '
        'Repair
        '
        Me.Repair.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Repair.FlatAppearance.BorderColor = System.Drawing.Color.Gold
        Me.Repair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Repair.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Repair.ForeColor = System.Drawing.Color.Gold
        Me.Repair.Location = New System.Drawing.Point(1033, 517)
        Me.Repair.Name = "Repair"
        Me.Repair.Size = New System.Drawing.Size(105, 36)
        Me.Repair.TabIndex = 7
        Me.Repair.Text = "REPAIR"
        Me.Repair.UseVisualStyleBackColor = False
        '
        'Config
        '
        Me.Config.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Config.FlatAppearance.BorderColor = System.Drawing.Color.Gold
        Me.Config.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Config.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Config.ForeColor = System.Drawing.Color.Gold
        Me.Config.Location = New System.Drawing.Point(1148, 517)
        Me.Config.Name = "Config"
        Me.Config.Size = New System.Drawing.Size(105, 36)
        Me.Config.TabIndex = 8
        Me.Config.Text = "SETTINGS"
        Me.Config.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(0, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 0
        '
        'F_1
        '
        Me.F_1.Location = New System.Drawing.Point(0, 0)
        Me.F_1.Name = "F_1"
        Me.F_1.Size = New System.Drawing.Size(75, 23)
        Me.F_1.TabIndex = 0
        '
        'F_2
        '
        Me.F_2.Location = New System.Drawing.Point(0, 0)
        Me.F_2.Name = "F_2"
        Me.F_2.Size = New System.Drawing.Size(75, 23)
        Me.F_2.TabIndex = 0
        '
        'F_3
        '
        Me.F_3.Location = New System.Drawing.Point(0, 0)
        Me.F_3.Name = "F_3"
        Me.F_3.Size = New System.Drawing.Size(75, 23)
        Me.F_3.TabIndex = 0
        '
        'str
        '
        Me.str.Location = New System.Drawing.Point(0, 0)
        Me.str.Name = "str"
        Me.str.Size = New System.Drawing.Size(100, 23)
        Me.str.TabIndex = 0
        '
        'ServerEvent
        '
        Me.ServerEvent.Location = New System.Drawing.Point(0, 0)
        Me.ServerEvent.Name = "ServerEvent"
        Me.ServerEvent.Size = New System.Drawing.Size(250, 250)
        Me.ServerEvent.TabIndex = 0
        '
        'SHA_1
        '
        Me.SHA_1.Location = New System.Drawing.Point(0, 0)
        Me.SHA_1.Name = "SHA_1"
        Me.SHA_1.Size = New System.Drawing.Size(250, 250)
        Me.SHA_1.TabIndex = 0
        '
        'SHA_2
        '
        Me.SHA_2.Location = New System.Drawing.Point(0, 0)
        Me.SHA_2.Name = "SHA_2"
        Me.SHA_2.Size = New System.Drawing.Size(250, 250)
        Me.SHA_2.TabIndex = 0
        '
        'SHA_3
        '
        Me.SHA_3.Location = New System.Drawing.Point(0, 0)
        Me.SHA_3.Name = "SHA_3"
        Me.SHA_3.Size = New System.Drawing.Size(250, 250)
        Me.SHA_3.TabIndex = 0
        '
        'Hode
        '
        '
        'RohanOnline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1280, 720)
        Me.Controls.Add(Me.Config)
        Me.Controls.Add(Me.Repair)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.PlayNowButton)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.BackgroundPicture)
        Me.Controls.Add(Me.Label5)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "RohanOnline"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SoldeLix Launcher"
        CType(Me.BackgroundPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.TotalProgressBar.ResumeLayout(False)
        Me.ActiveProgressBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPicture As System.Windows.Forms.PictureBox
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents MinimizeButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents ActiveProgressBar As System.Windows.Forms.Panel
    Friend WithEvents ActiveProgressFill As System.Windows.Forms.Panel
    Friend WithEvents CurrentFileLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentProgressLabel As System.Windows.Forms.Label
    Friend WithEvents TotalProgressBar As System.Windows.Forms.Panel
    Friend WithEvents TotalProgressFill As System.Windows.Forms.Panel
    Friend WithEvents FilesLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents PlayNowButton As System.Windows.Forms.Button
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Timer5 As Timer
    Friend WithEvents Timer7 As Timer
    Friend WithEvents Timer20 As Timer
    Friend WithEvents F_R1 As Button
    Friend WithEvents F_R2 As Button
    Friend WithEvents F_R3 As Button
    Friend WithEvents F_R4 As Button
    Friend WithEvents Repair As Button
    Friend WithEvents Config As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents F_1 As Button
    Friend WithEvents F_2 As Button
    Friend WithEvents F_3 As Button
    Friend WithEvents str As Label
    Friend WithEvents ServerEvent As WebBrowser
    Friend WithEvents SHA_1 As WebBrowser
    Friend WithEvents SHA_2 As WebBrowser
    Friend WithEvents SHA_3 As WebBrowser
    Friend WithEvents Hode As Timer
End Class
