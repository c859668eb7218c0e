<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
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
        Dim GradientColorBlend5 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend3 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend4 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend6 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend7 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend8 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend2 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim GradientColorBlend1 As My_GALDAVO_Start_Button.GradientColorBlend = New My_GALDAVO_Start_Button.GradientColorBlend()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GLabel4 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel6 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel3 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel5 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel2 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel8 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel7 = New My_GALDAVO_Start_Button.GLabel()
        Me.GLabel1 = New My_GALDAVO_Start_Button.GLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GLabel4
        '
        Me.GLabel4.BackColor = System.Drawing.Color.Transparent
        Me.GLabel4.CornerRadius = 1.0!
        Me.GLabel4.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel4.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel4.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel4.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend5.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.Navy}
        GradientColorBlend5.Positions = New Single() {0.0!, 0.5!, 1.0!}
        Me.GLabel4.Gradient = GradientColorBlend5
        Me.GLabel4.ShadowOffset = 10
        Me.GLabel4.ShadowColor = System.Drawing.Color.WhiteSmoke
        Me.GLabel4.Location = New System.Drawing.Point(412, 189)
        Me.GLabel4.ShadowVisible = False
        Me.GLabel4.Name = "GLabel4"
        Me.GLabel4.RoundedCorners = 25
        Me.GLabel4.Size = New System.Drawing.Size(105, 48)
        Me.GLabel4.TabIndex = 66
        Me.GLabel4.Text = "Apply"
        Me.GLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel6
        '
        Me.GLabel6.BackColor = System.Drawing.Color.Transparent
        Me.GLabel6.CornerRadius = 1.0!
        Me.GLabel6.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.GLabel6.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend3.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        GradientColorBlend3.Positions = New Single() {0.0!, 0.5030864!, 1.0!}
        Me.GLabel6.Gradient = GradientColorBlend3
        Me.GLabel6.ShadowOffset = 8
        Me.GLabel6.ShadowColor = System.Drawing.Color.White
        Me.GLabel6.Location = New System.Drawing.Point(560, 4)
        Me.GLabel6.ShadowVisible = False
        Me.GLabel6.Name = "GLabel6"
        Me.GLabel6.RoundedCorners = 25
        Me.GLabel6.Size = New System.Drawing.Size(43, 21)
        Me.GLabel6.TabIndex = 64
        Me.GLabel6.Text = "Write"
        Me.GLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel3
        '
        Me.GLabel3.BackColor = System.Drawing.Color.Transparent
        Me.GLabel3.CornerRadius = 1.0!
        Me.GLabel3.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel3.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel3.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel3.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend4.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.Navy}
        GradientColorBlend4.Positions = New Single() {0.0!, 0.5!, 1.0!}
        Me.GLabel3.Gradient = GradientColorBlend4
        Me.GLabel3.ShadowOffset = 10
        Me.GLabel3.ShadowColor = System.Drawing.Color.WhiteSmoke
        Me.GLabel3.Location = New System.Drawing.Point(262, 189)
        Me.GLabel3.ShadowVisible = False
        Me.GLabel3.Name = "GLabel3"
        Me.GLabel3.RoundedCorners = 25
        Me.GLabel3.Size = New System.Drawing.Size(105, 48)
        Me.GLabel3.TabIndex = 63
        Me.GLabel3.Text = "Set Default"
        Me.GLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel5
        '
        Me.GLabel5.BackColor = System.Drawing.Color.Transparent
        Me.GLabel5.CornerRadius = 1.0!
        Me.GLabel5.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel5.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel5.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel5.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend6.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.Navy}
        GradientColorBlend6.Positions = New Single() {0.0!, 0.5!, 1.0!}
        Me.GLabel5.Gradient = GradientColorBlend6
        Me.GLabel5.ShadowOffset = 10
        Me.GLabel5.ShadowColor = System.Drawing.Color.WhiteSmoke
        Me.GLabel5.Location = New System.Drawing.Point(103, 189)
        Me.GLabel5.ShadowVisible = False
        Me.GLabel5.Name = "GLabel5"
        Me.GLabel5.RoundedCorners = 25
        Me.GLabel5.Size = New System.Drawing.Size(105, 48)
        Me.GLabel5.TabIndex = 62
        Me.GLabel5.Text = "Named Custom"
        Me.GLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel2
        '
        Me.GLabel2.BackColor = System.Drawing.Color.Transparent
        Me.GLabel2.CornerRadius = 1.0!
        Me.GLabel2.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel2.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel2.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel2.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend7.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))}
        GradientColorBlend7.Positions = New Single() {0.0!, 0.4969136!, 1.0!}
        Me.GLabel2.Gradient = GradientColorBlend7
        Me.GLabel2.ShadowOffset = 10
        Me.GLabel2.ShadowColor = System.Drawing.Color.WhiteSmoke
        Me.GLabel2.Location = New System.Drawing.Point(29, 237)
        Me.GLabel2.ShadowVisible = False
        Me.GLabel2.Name = "GLabel2"
        Me.GLabel2.RoundedCorners = 25
        Me.GLabel2.Size = New System.Drawing.Size(544, 69)
        Me.GLabel2.TabIndex = 58
        Me.GLabel2.Text = "Choose Recyclebin"
        Me.GLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel8
        '
        Me.GLabel8.BackColor = System.Drawing.Color.Transparent
        Me.GLabel8.BorderStartStretch = True
        Me.GLabel8.BorderLineNoGradientColor = System.Drawing.Color.White
        Me.GLabel8.CornerRadius = 1.0!
        Me.GLabel8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GLabel8.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel8.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel8.Font = New System.Drawing.Font("Times New Roman", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel8.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend8.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        GradientColorBlend8.Positions = New Single() {0.0!, 0.5!, 1.0!}
        Me.GLabel8.Gradient = GradientColorBlend8
        Me.GLabel8.ShadowOffset = 12
        Me.GLabel8.ShadowColor = System.Drawing.Color.White
        Me.GLabel8.Location = New System.Drawing.Point(33, 365)
        Me.GLabel8.ShadowVisible = True
        Me.GLabel8.Underline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GLabel8.Name = "GLabel8"
        Me.GLabel8.RoundedCorners = 25
        Me.GLabel8.Size = New System.Drawing.Size(540, 46)
        Me.GLabel8.TabIndex = 54
        Me.GLabel8.Text = "Choose RecycleBin"
        Me.GLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel7
        '
        Me.GLabel7.BackColor = System.Drawing.Color.Transparent
        Me.GLabel7.BorderStartStretch = True
        Me.GLabel7.BorderLineNoGradientColor = System.Drawing.Color.White
        Me.GLabel7.CornerRadius = 1.0!
        Me.GLabel7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GLabel7.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel7.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel7.Font = New System.Drawing.Font("Times New Roman", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel7.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend2.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        GradientColorBlend2.Positions = New Single() {0.0!, 0.5!, 1.0!}
        Me.GLabel7.Gradient = GradientColorBlend2
        Me.GLabel7.ShadowOffset = 12
        Me.GLabel7.ShadowColor = System.Drawing.Color.White
        Me.GLabel7.Location = New System.Drawing.Point(33, 306)
        Me.GLabel7.ShadowVisible = True
        Me.GLabel7.Underline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GLabel7.Name = "GLabel7"
        Me.GLabel7.RoundedCorners = 25
        Me.GLabel7.Size = New System.Drawing.Size(540, 46)
        Me.GLabel7.TabIndex = 53
        Me.GLabel7.Text = "Choose User Picture"
        Me.GLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GLabel1
        '
        Me.GLabel1.BackColor = System.Drawing.Color.Transparent
        Me.GLabel1.CornerRadius = 1.0!
        Me.GLabel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GLabel1.EdgeConfiguration = My_GALDAVO_Start_Button.GLabel.EdgeConfig.All
        Me.GLabel1.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GLabel1.Font = New System.Drawing.Font("Times New Roman", 32.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GLabel1.ForeColor = System.Drawing.Color.MediumBlue
        GradientColorBlend1.Colors = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        GradientColorBlend1.Positions = New Single() {0.0!, 0.5!, 1.0!}
        Me.GLabel1.Gradient = GradientColorBlend1
        Me.GLabel1.ShadowOffset = 18
        Me.GLabel1.ShadowColor = System.Drawing.Color.White
        Me.GLabel1.Location = New System.Drawing.Point(0, 0)
        Me.GLabel1.ShadowVisible = False
        Me.GLabel1.Name = "GLabel1"
        Me.GLabel1.RoundedCorners = 25
        Me.GLabel1.Size = New System.Drawing.Size(606, 78)
        Me.GLabel1.TabIndex = 52
        Me.GLabel1.Text = "My GALDAVO Start Button"
        Me.GLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(412, 81)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(105, 105)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 65
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(103, 81)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(105, 105)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 57
        Me.PictureBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(262, 81)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(105, 105)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(606, 423)
        Me.Controls.Add(Me.GLabel4)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GLabel6)
        Me.Controls.Add(Me.GLabel3)
        Me.Controls.Add(Me.GLabel5)
        Me.Controls.Add(Me.GLabel2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.GLabel8)
        Me.Controls.Add(Me.GLabel7)
        Me.Controls.Add(Me.GLabel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My GALDAVO Start Button"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GLabel8 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents GLabel7 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents GLabel1 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents GLabel2 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents GLabel5 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents GLabel3 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents GLabel6 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents GLabel4 As My_GALDAVO_Start_Button.GLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
