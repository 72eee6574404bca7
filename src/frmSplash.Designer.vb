Partial Class frmSplash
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
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lnkEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents pnlSplash As System.Windows.Forms.Panel
    Friend WithEvents picProgram As System.Windows.Forms.PictureBox
    Friend WithEvents lblProgramName As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSplash))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSplash = New System.Windows.Forms.Panel
        Me.btnOk = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lnkEmail = New System.Windows.Forms.LinkLabel
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.picProgram = New System.Windows.Forms.PictureBox
        Me.lblProgramName = New System.Windows.Forms.Label
        Me.pnlSplash.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSplash
        '
        Me.pnlSplash.BackColor = System.Drawing.Color.Black
        Me.pnlSplash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSplash.Controls.Add(Me.btnOk)
        Me.pnlSplash.Controls.Add(Me.LinkLabel1)
        Me.pnlSplash.Controls.Add(Me.lblCopyright)
        Me.pnlSplash.Controls.Add(Me.lnkEmail)
        Me.pnlSplash.Controls.Add(Me.lblVersion)
        Me.pnlSplash.Controls.Add(Me.lblStatus)
        Me.pnlSplash.Controls.Add(Me.picProgram)
        Me.pnlSplash.Controls.Add(Me.lblProgramName)
        Me.pnlSplash.Location = New System.Drawing.Point(0, 0)
        Me.pnlSplash.Name = "pnlSplash"
        Me.pnlSplash.Size = New System.Drawing.Size(480, 168)
        Me.pnlSplash.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(384, 128)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK"
        Me.btnOk.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Yellow
        Me.LinkLabel1.Location = New System.Drawing.Point(16, 144)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(152, 16)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Torrent Harvester Homepage"
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.Location = New System.Drawing.Point(16, 104)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(144, 16)
        Me.lblCopyright.TabIndex = 10
        Me.lblCopyright.Text = "(c) 2006,  GarneZa"
        '
        'lnkEmail
        '
        Me.lnkEmail.LinkColor = System.Drawing.Color.Yellow
        Me.lnkEmail.Location = New System.Drawing.Point(16, 128)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(160, 16)
        Me.lnkEmail.TabIndex = 9
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "author@mail.example"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(16, 88)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(152, 16)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.Text = "Version 0"
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(184, 64)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(280, 88)
        Me.lblStatus.TabIndex = 6
        '
        'picProgram
        '
        Me.picProgram.Image = CType(resources.GetObject("picProgram.Image"), System.Drawing.Image)
        Me.picProgram.Location = New System.Drawing.Point(16, 16)
        Me.picProgram.Name = "picProgram"
        Me.picProgram.Size = New System.Drawing.Size(157, 65)
        Me.picProgram.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picProgram.TabIndex = 5
        Me.picProgram.TabStop = False
        '
        'lblProgramName
        '
        Me.lblProgramName.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramName.ForeColor = System.Drawing.Color.White
        Me.lblProgramName.Location = New System.Drawing.Point(176, 11)
        Me.lblProgramName.Name = "lblProgramName"
        Me.lblProgramName.Size = New System.Drawing.Size(296, 37)
        Me.lblProgramName.TabIndex = 3
        Me.lblProgramName.Text = "Torrent Harvester"
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 168)
        Me.Controls.Add(Me.pnlSplash)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlSplash.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
