Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtuser As System.Windows.Forms.TextBox
    Friend WithEvents Password As System.Windows.Forms.Label
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnClick As System.Windows.Forms.Button
    Friend WithEvents WebCamCapture1 As WebCam_Capture.WebCamCapture
    Friend WithEvents PictImage As System.Windows.Forms.PictureBox
    Friend WithEvents PictPreview As System.Windows.Forms.PictureBox
    Friend WithEvents WebCamCapture As WebCam_Capture.WebCamCapture
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSetTime As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents dCon As System.Data.Odbc.OdbcConnection
    Friend WithEvents comCheck As System.Data.Odbc.OdbcCommand
    Friend WithEvents comGetimages As System.Data.Odbc.OdbcCommand
    Friend WithEvents comGetByImage As System.Data.Odbc.OdbcCommand
    Friend WithEvents comGetCount As System.Data.Odbc.OdbcCommand
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents lblThresh As System.Windows.Forms.Label
    Friend WithEvents lblVal As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtuser = New System.Windows.Forms.TextBox
        Me.Password = New System.Windows.Forms.Label
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblVal = New System.Windows.Forms.Label
        Me.lblThresh = New System.Windows.Forms.Label
        Me.btnSetTime = New System.Windows.Forms.Button
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnClick = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PictImage = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictPreview = New System.Windows.Forms.PictureBox
        Me.btnReg = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.WebCamCapture = New WebCam_Capture.WebCamCapture
        Me.dCon = New System.Data.Odbc.OdbcConnection
        Me.comCheck = New System.Data.Odbc.OdbcCommand
        Me.comGetimages = New System.Data.Odbc.OdbcCommand
        Me.comGetByImage = New System.Data.Odbc.OdbcCommand
        Me.comGetCount = New System.Data.Odbc.OdbcCommand
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Username"
        '
        'txtuser
        '
        Me.txtuser.Location = New System.Drawing.Point(120, 12)
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(192, 20)
        Me.txtuser.TabIndex = 1
        Me.txtuser.Text = ""
        '
        'Password
        '
        Me.Password.Location = New System.Drawing.Point(8, 56)
        Me.Password.Name = "Password"
        Me.Password.Size = New System.Drawing.Size(104, 16)
        Me.Password.TabIndex = 2
        Me.Password.Text = "Password"
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(120, 52)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(192, 20)
        Me.txtPass.TabIndex = 3
        Me.txtPass.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblVal)
        Me.GroupBox1.Controls.Add(Me.lblThresh)
        Me.GroupBox1.Controls.Add(Me.btnSetTime)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnClick)
        Me.GroupBox1.Controls.Add(Me.btnPreview)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(688, 352)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Get Image"
        '
        'lblVal
        '
        Me.lblVal.Location = New System.Drawing.Point(424, 16)
        Me.lblVal.Name = "lblVal"
        Me.lblVal.Size = New System.Drawing.Size(32, 24)
        Me.lblVal.TabIndex = 8
        Me.lblVal.Text = "15"
        '
        'lblThresh
        '
        Me.lblThresh.Location = New System.Drawing.Point(352, 16)
        Me.lblThresh.Name = "lblThresh"
        Me.lblThresh.Size = New System.Drawing.Size(56, 24)
        Me.lblThresh.TabIndex = 7
        Me.lblThresh.Text = "Threshold"
        '
        'btnSetTime
        '
        Me.btnSetTime.Location = New System.Drawing.Point(280, 16)
        Me.btnSetTime.Name = "btnSetTime"
        Me.btnSetTime.Size = New System.Drawing.Size(56, 24)
        Me.btnSetTime.TabIndex = 6
        Me.btnSetTime.Text = "Set"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(144, 20)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(128, 20)
        Me.NumericUpDown1.TabIndex = 5
        Me.NumericUpDown1.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Preview Speed"
        '
        'btnClick
        '
        Me.btnClick.Enabled = False
        Me.btnClick.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClick.Location = New System.Drawing.Point(456, 312)
        Me.btnClick.Name = "btnClick"
        Me.btnClick.Size = New System.Drawing.Size(112, 32)
        Me.btnClick.TabIndex = 3
        Me.btnClick.Text = "Click!"
        '
        'btnPreview
        '
        Me.btnPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.ForeColor = System.Drawing.Color.DarkGreen
        Me.btnPreview.Location = New System.Drawing.Point(120, 312)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(112, 32)
        Me.btnPreview.TabIndex = 2
        Me.btnPreview.Text = "Preview"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.PictImage)
        Me.Panel2.Location = New System.Drawing.Point(352, 56)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(320, 240)
        Me.Panel2.TabIndex = 1
        '
        'PictImage
        '
        Me.PictImage.Location = New System.Drawing.Point(0, 0)
        Me.PictImage.Name = "PictImage"
        Me.PictImage.Size = New System.Drawing.Size(320, 240)
        Me.PictImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictImage.TabIndex = 0
        Me.PictImage.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictPreview)
        Me.Panel1.Location = New System.Drawing.Point(16, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 240)
        Me.Panel1.TabIndex = 0
        '
        'PictPreview
        '
        Me.PictPreview.Location = New System.Drawing.Point(0, 0)
        Me.PictPreview.Name = "PictPreview"
        Me.PictPreview.Size = New System.Drawing.Size(320, 240)
        Me.PictPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictPreview.TabIndex = 0
        Me.PictPreview.TabStop = False
        '
        'btnReg
        '
        Me.btnReg.Enabled = False
        Me.btnReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReg.Location = New System.Drawing.Point(128, 448)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(112, 32)
        Me.btnReg.TabIndex = 6
        Me.btnReg.Text = "Login"
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(464, 448)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(112, 32)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        '
        'WebCamCapture
        '
        Me.WebCamCapture.CaptureHeight = 120
        Me.WebCamCapture.CaptureWidth = 128
        Me.WebCamCapture.FrameNumber = 0
        Me.WebCamCapture.Location = New System.Drawing.Point(17, 17)
        Me.WebCamCapture.Name = "WebCamCapture"
        Me.WebCamCapture.Size = New System.Drawing.Size(240, 320)
        Me.WebCamCapture.TabIndex = 0
        Me.WebCamCapture.TimeToCapture_milliseconds = 100
        '
        'dCon
        '
        Me.dCon.ConnectionString = CType(configurationAppSettings.GetValue("dCon.ConnectionString", GetType(System.String)), String)
        '
        'comCheck
        '
        Me.comCheck.CommandText = "SELECT UserName, [Password], [Image] FROM UserTab WHERE (UserName = ?) AND ([Pass" & _
        "word] = ?)"
        Me.comCheck.Connection = Me.dCon
        Me.comCheck.Parameters.Add(New System.Data.Odbc.OdbcParameter("UserName", System.Data.Odbc.OdbcType.NVarChar, 50, "UserName"))
        Me.comCheck.Parameters.Add(New System.Data.Odbc.OdbcParameter("Password", System.Data.Odbc.OdbcType.NVarChar, 50, "Password"))
        '
        'comGetimages
        '
        Me.comGetimages.CommandText = "SELECT [Image] FROM UserTab"
        Me.comGetimages.Connection = Me.dCon
        '
        'comGetByImage
        '
        Me.comGetByImage.CommandText = "SELECT UserName FROM UserTab WHERE ([Image] = ?)"
        Me.comGetByImage.Connection = Me.dCon
        Me.comGetByImage.Parameters.Add(New System.Data.Odbc.OdbcParameter("Image", System.Data.Odbc.OdbcType.NVarChar, 50, "Image"))
        '
        'comGetCount
        '
        Me.comGetCount.CommandText = "SELECT COUNT(*) AS N FROM UserTab"
        Me.comGetCount.Connection = Me.dCon
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(328, 24)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(360, 45)
        Me.TrackBar1.TabIndex = 7
        Me.TrackBar1.Value = 15
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 494)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnReg)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.Password)
        Me.Controls.Add(Me.txtuser)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Name = "Form1"
        Me.Text = "Register"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
