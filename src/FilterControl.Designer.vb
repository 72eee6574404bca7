<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblColumnName As System.Windows.Forms.Label
    Friend WithEvents btnShowHide As System.Windows.Forms.Button
    Friend WithEvents cboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents dtmValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkAllowBlank As System.Windows.Forms.CheckBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblColumnName = New System.Windows.Forms.Label
        Me.txtTextValue = New System.Windows.Forms.TextBox
        Me.btnShowHide = New System.Windows.Forms.Button
        Me.txtNumberValue = New System.Windows.Forms.TextBox
        Me.cboGranularity = New System.Windows.Forms.ComboBox
        Me.txtFilesizeValue = New System.Windows.Forms.TextBox
        Me.cboOperator = New System.Windows.Forms.ComboBox
        Me.dtmValue = New System.Windows.Forms.DateTimePicker
        Me.chkAllowBlank = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lblColumnName
        '
        Me.lblColumnName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColumnName.Location = New System.Drawing.Point(0, 0)
        Me.lblColumnName.Name = "lblColumnName"
        Me.lblColumnName.Size = New System.Drawing.Size(128, 20)
        Me.lblColumnName.TabIndex = 0
        Me.lblColumnName.Text = "Title"
        '
        'txtTextValue
        '
        Me.txtTextValue.Location = New System.Drawing.Point(136, 0)
        Me.txtTextValue.Name = "txtTextValue"
        Me.txtTextValue.Size = New System.Drawing.Size(168, 20)
        Me.txtTextValue.TabIndex = 2
        Me.txtTextValue.Text = ""
        Me.txtTextValue.Visible = False
        '
        'btnShowHide
        '
        Me.btnShowHide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowHide.Location = New System.Drawing.Point(112, 1)
        Me.btnShowHide.Name = "btnShowHide"
        Me.btnShowHide.Size = New System.Drawing.Size(16, 19)
        Me.btnShowHide.TabIndex = 1
        Me.btnShowHide.TabStop = False
        Me.btnShowHide.Text = "<"
        '
        'txtNumberValue
        '
        Me.txtNumberValue.Location = New System.Drawing.Point(184, 24)
        Me.txtNumberValue.Name = "txtNumberValue"
        Me.txtNumberValue.Size = New System.Drawing.Size(120, 20)
        Me.txtNumberValue.TabIndex = 4
        Me.txtNumberValue.Text = ""
        Me.txtNumberValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNumberValue.Visible = False
        '
        'cboGranularity
        '
        Me.cboGranularity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGranularity.Items.AddRange(New Object() {"KB", "MB", "GB"})
        Me.cboGranularity.Location = New System.Drawing.Point(264, 48)
        Me.cboGranularity.Name = "cboGranularity"
        Me.cboGranularity.Size = New System.Drawing.Size(40, 21)
        Me.cboGranularity.TabIndex = 6
        Me.cboGranularity.Visible = False
        '
        'txtFilesizeValue
        '
        Me.txtFilesizeValue.Location = New System.Drawing.Point(184, 48)
        Me.txtFilesizeValue.Name = "txtFilesizeValue"
        Me.txtFilesizeValue.Size = New System.Drawing.Size(72, 20)
        Me.txtFilesizeValue.TabIndex = 5
        Me.txtFilesizeValue.Text = ""
        Me.txtFilesizeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFilesizeValue.Visible = False
        '
        'cboOperator
        '
        Me.cboOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperator.Items.AddRange(New Object() {"=", ">", "<", ">=", "<=", "<>"})
        Me.cboOperator.Location = New System.Drawing.Point(136, 72)
        Me.cboOperator.Name = "cboOperator"
        Me.cboOperator.Size = New System.Drawing.Size(40, 21)
        Me.cboOperator.TabIndex = 3
        Me.cboOperator.Visible = False
        '
        'dtmValue
        '
        Me.dtmValue.Location = New System.Drawing.Point(184, 72)
        Me.dtmValue.Name = "dtmValue"
        Me.dtmValue.Size = New System.Drawing.Size(120, 20)
        Me.dtmValue.TabIndex = 7
        Me.dtmValue.Visible = False
        '
        'chkAllowBlank
        '
        Me.chkAllowBlank.Checked = True
        Me.chkAllowBlank.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowBlank.Location = New System.Drawing.Point(312, 0)
        Me.chkAllowBlank.Name = "chkAllowBlank"
        Me.chkAllowBlank.Size = New System.Drawing.Size(88, 24)
        Me.chkAllowBlank.TabIndex = 8
        Me.chkAllowBlank.Text = "Allow Blank"
        Me.chkAllowBlank.Visible = False
        '
        'FilterControl
        '
        Me.Controls.Add(Me.chkAllowBlank)
        Me.Controls.Add(Me.btnShowHide)
        Me.Controls.Add(Me.lblColumnName)
        Me.Controls.Add(Me.dtmValue)
        Me.Controls.Add(Me.cboOperator)
        Me.Controls.Add(Me.txtNumberValue)
        Me.Controls.Add(Me.txtFilesizeValue)
        Me.Controls.Add(Me.cboGranularity)
        Me.Controls.Add(Me.txtTextValue)
        Me.Name = "FilterControl"
        Me.Size = New System.Drawing.Size(392, 96)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTextValue As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberValue As System.Windows.Forms.TextBox
    Friend WithEvents txtFilesizeValue As System.Windows.Forms.TextBox
    Friend WithEvents cboGranularity As System.Windows.Forms.ComboBox

End Class
