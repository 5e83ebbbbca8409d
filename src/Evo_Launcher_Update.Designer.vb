<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Evo_Launcher_Update
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TotalBar = New System.Windows.Forms.PictureBox()
        Me.LabelProses = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbStatus = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.F_1 = New System.Windows.Forms.Button()
        Me.lblProgPerc = New System.Windows.Forms.Label()
        Me.lblln = New System.Windows.Forms.Label()
        Me.asw123 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.TotalBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button1.Enabled = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(44, 143)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(338, 10)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "UPDATE LAUNCHER"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TotalBar
        '
        Me.TotalBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.TotalBar.Location = New System.Drawing.Point(44, 114)
        Me.TotalBar.Name = "TotalBar"
        Me.TotalBar.Size = New System.Drawing.Size(424, 6)
        Me.TotalBar.TabIndex = 233
        Me.TotalBar.TabStop = False
        '
        'LabelProses
        '
        Me.LabelProses.AutoSize = True
        Me.LabelProses.BackColor = System.Drawing.Color.Transparent
        Me.LabelProses.ForeColor = System.Drawing.Color.Silver
        Me.LabelProses.Location = New System.Drawing.Point(352, 127)
        Me.LabelProses.Name = "LabelProses"
        Me.LabelProses.Size = New System.Drawing.Size(33, 13)
        Me.LabelProses.TabIndex = 234
        Me.LabelProses.Text = "100%"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(514, 320)
        Me.Label5.TabIndex = 269
        Me.Label5.Text = "ROHAN ONLINE"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(105, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(330, 39)
        Me.Label1.TabIndex = 270
        Me.Label1.Text = "NOTICE: Updating the launcher because a new version is available. Please do not c" &
    "lose the program before the update is complete :)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbStatus
        '
        Me.pbStatus.Location = New System.Drawing.Point(573, 114)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(399, 10)
        Me.pbStatus.Step = 1
        Me.pbStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbStatus.TabIndex = 271
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1
        '
        'F_1
        '
        Me.F_1.Visible = False
        '
        'lblProgPerc
        '
        Me.lblProgPerc.AutoSize = True
        Me.lblProgPerc.BackColor = System.Drawing.Color.Transparent
        Me.lblProgPerc.ForeColor = System.Drawing.Color.Silver
        Me.lblProgPerc.Location = New System.Drawing.Point(44, 97)
        Me.lblProgPerc.Name = "lblProgPerc"
        Me.lblProgPerc.Size = New System.Drawing.Size(0, 13)
        Me.lblProgPerc.TabIndex = 273
        '
        'lblln
        '
        Me.lblln.AutoSize = True
        Me.lblln.BackColor = System.Drawing.Color.Transparent
        Me.lblln.ForeColor = System.Drawing.Color.Silver
        Me.lblln.Location = New System.Drawing.Point(332, 97)
        Me.lblln.Name = "lblln"
        Me.lblln.Size = New System.Drawing.Size(0, 13)
        Me.lblln.TabIndex = 274
        '
        'asw123
        '
        Me.asw123.BackColor = System.Drawing.Color.Transparent
        Me.asw123.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.asw123.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.asw123.Location = New System.Drawing.Point(30, 215)
        Me.asw123.Name = "asw123"
        Me.asw123.Size = New System.Drawing.Size(438, 108)
        Me.asw123.TabIndex = 275
        Me.asw123.Text = "Update complete. Please wait..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Opening Launcher..."
        Me.asw123.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PictureBox2.Location = New System.Drawing.Point(44, 114)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(5, 6)
        Me.PictureBox2.TabIndex = 276
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.SpringGreen
        Me.Label2.Location = New System.Drawing.Point(234, 300)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 277
        Me.Label2.Text = "4"
        '
        'Evo_Launcher_Update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(525, 175)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.asw123)
        Me.Controls.Add(Me.lblln)
        Me.Controls.Add(Me.lblProgPerc)
        Me.Controls.Add(Me.F_1)
        Me.Controls.Add(Me.pbStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.TotalBar)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LabelProses)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Evo_Launcher_Update"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evo_Launcher_Update"
        CType(Me.TotalBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents TotalBar As System.Windows.Forms.PictureBox
    Friend WithEvents LabelProses As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents F_1 As System.Windows.Forms.Button
    Friend WithEvents lblProgPerc As System.Windows.Forms.Label
    Friend WithEvents lblln As System.Windows.Forms.Label
    Friend WithEvents asw123 As System.Windows.Forms.Label
    Private WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
End Class
