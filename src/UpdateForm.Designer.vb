<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateForm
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateForm))
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.btn_Update = New System.Windows.Forms.Button()
		Me.lbl_Msg = New System.Windows.Forms.Label()
		Me.btn_Close = New System.Windows.Forms.Button()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.lbl_Title = New System.Windows.Forms.Label()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.btn_SiteLink = New System.Windows.Forms.Button()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.ProgressBar1.Location = New System.Drawing.Point(16, 155)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(332, 10)
		Me.ProgressBar1.TabIndex = 0
		'
		'btn_Update
		'
		Me.btn_Update.BackColor = System.Drawing.Color.DarkOrchid
		Me.btn_Update.FlatAppearance.BorderSize = 0
		Me.btn_Update.FlatAppearance.MouseDownBackColor = System.Drawing.Color.MediumOrchid
		Me.btn_Update.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Plum
		Me.btn_Update.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btn_Update.ForeColor = System.Drawing.Color.White
		Me.btn_Update.Location = New System.Drawing.Point(138, 198)
		Me.btn_Update.Name = "btn_Update"
		Me.btn_Update.Size = New System.Drawing.Size(89, 23)
		Me.btn_Update.TabIndex = 1
		Me.btn_Update.Text = "Update"
		Me.btn_Update.UseVisualStyleBackColor = False
		'
		'lbl_Msg
		'
		Me.lbl_Msg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.lbl_Msg.Font = New System.Drawing.Font("Candara", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Msg.ForeColor = System.Drawing.Color.Black
		Me.lbl_Msg.Location = New System.Drawing.Point(15, 126)
		Me.lbl_Msg.Name = "lbl_Msg"
		Me.lbl_Msg.Size = New System.Drawing.Size(335, 26)
		Me.lbl_Msg.TabIndex = 2
		Me.lbl_Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'btn_Close
		'
		Me.btn_Close.BackColor = System.Drawing.Color.Gainsboro
		Me.btn_Close.FlatAppearance.BorderSize = 0
		Me.btn_Close.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
		Me.btn_Close.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
		Me.btn_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Close.ForeColor = System.Drawing.Color.Black
		Me.btn_Close.Location = New System.Drawing.Point(138, 227)
		Me.btn_Close.Name = "btn_Close"
		Me.btn_Close.Size = New System.Drawing.Size(89, 23)
		Me.btn_Close.TabIndex = 3
		Me.btn_Close.Text = "Not Now"
		Me.btn_Close.UseVisualStyleBackColor = False
		'
		'PictureBox1
		'
		Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
		Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.PictureBox1.Location = New System.Drawing.Point(133, 5)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(98, 89)
		Me.PictureBox1.TabIndex = 4
		Me.PictureBox1.TabStop = False
		'
		'lbl_Title
		'
		Me.lbl_Title.AutoSize = True
		Me.lbl_Title.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Title.Location = New System.Drawing.Point(121, 97)
		Me.lbl_Title.Name = "lbl_Title"
		Me.lbl_Title.Size = New System.Drawing.Size(122, 23)
		Me.lbl_Title.TabIndex = 5
		Me.lbl_Title.Text = "SolvoTor Updater"
		'
		'Button1
		'
		Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.Button1.FlatAppearance.BorderSize = 0
		Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Button1.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(330, 5)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(20, 20)
		Me.Button1.TabIndex = 6
		Me.Button1.Text = "X"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'btn_SiteLink
		'
		Me.btn_SiteLink.AutoSize = True
		Me.btn_SiteLink.BackColor = System.Drawing.Color.White
		Me.btn_SiteLink.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btn_SiteLink.FlatAppearance.BorderSize = 0
		Me.btn_SiteLink.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
		Me.btn_SiteLink.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
		Me.btn_SiteLink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btn_SiteLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_SiteLink.ForeColor = System.Drawing.Color.DimGray
		Me.btn_SiteLink.Location = New System.Drawing.Point(106, 268)
		Me.btn_SiteLink.Name = "btn_SiteLink"
		Me.btn_SiteLink.Size = New System.Drawing.Size(152, 25)
		Me.btn_SiteLink.TabIndex = 7
		Me.btn_SiteLink.Text = "www.solvotor.example/download"
		Me.btn_SiteLink.UseVisualStyleBackColor = False
		'
		'UpdateForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(357, 296)
		Me.Controls.Add(Me.btn_SiteLink)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.lbl_Title)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.btn_Close)
		Me.Controls.Add(Me.lbl_Msg)
		Me.Controls.Add(Me.btn_Update)
		Me.Controls.Add(Me.ProgressBar1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "UpdateForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "uPdATER"
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents btn_Update As System.Windows.Forms.Button
	Friend WithEvents lbl_Msg As System.Windows.Forms.Label
	Friend WithEvents btn_Close As System.Windows.Forms.Button
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents lbl_Title As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents btn_SiteLink As System.Windows.Forms.Button

End Class
