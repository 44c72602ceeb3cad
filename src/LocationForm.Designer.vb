<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocationForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblLatitude As System.Windows.Forms.Label
    Friend WithEvents txtLatitude As System.Windows.Forms.TextBox
    Friend WithEvents lblLongitude As System.Windows.Forms.Label
    Friend WithEvents txtLongitude As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableGPS As System.Windows.Forms.CheckBox
    Friend WithEvents lblComPort As System.Windows.Forms.Label
    Friend WithEvents txtComPort As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.txtLatitude = New System.Windows.Forms.TextBox()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.txtLongitude = New System.Windows.Forms.TextBox()
        Me.chkEnableGPS = New System.Windows.Forms.CheckBox()
        Me.lblComPort = New System.Windows.Forms.Label()
        Me.txtComPort = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(7, 4)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(208, 20)
        Me.lblName.Text = "Default location"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(7, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(208, 21)
        Me.txtName.TabIndex = 0
        '
        'lblLatitude
        '
        Me.lblLatitude.Location = New System.Drawing.Point(7, 52)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(67, 20)
        Me.lblLatitude.Text = "Latitude"
        '
        'txtLatitude
        '
        Me.txtLatitude.Location = New System.Drawing.Point(74, 50)
        Me.txtLatitude.Name = "txtLatitude"
        Me.txtLatitude.Size = New System.Drawing.Size(141, 21)
        Me.txtLatitude.TabIndex = 1
        '
        'lblLongitude
        '
        Me.lblLongitude.Location = New System.Drawing.Point(7, 78)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Size = New System.Drawing.Size(67, 20)
        Me.lblLongitude.Text = "Longitude"
        '
        'txtLongitude
        '
        Me.txtLongitude.Location = New System.Drawing.Point(74, 76)
        Me.txtLongitude.Name = "txtLongitude"
        Me.txtLongitude.Size = New System.Drawing.Size(141, 21)
        Me.txtLongitude.TabIndex = 2
        '
        'chkEnableGPS
        '
        Me.chkEnableGPS.Location = New System.Drawing.Point(7, 102)
        Me.chkEnableGPS.Name = "chkEnableGPS"
        Me.chkEnableGPS.Size = New System.Drawing.Size(208, 20)
        Me.chkEnableGPS.TabIndex = 3
        Me.chkEnableGPS.Text = "Enable GPS"
        '
        'lblComPort
        '
        Me.lblComPort.Location = New System.Drawing.Point(7, 130)
        Me.lblComPort.Name = "lblComPort"
        Me.lblComPort.Size = New System.Drawing.Size(67, 20)
        Me.lblComPort.Text = "COM port"
        '
        'txtComPort
        '
        Me.txtComPort.Location = New System.Drawing.Point(74, 128)
        Me.txtComPort.Name = "txtComPort"
        Me.txtComPort.Size = New System.Drawing.Size(141, 21)
        Me.txtComPort.TabIndex = 4
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(7, 158)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 22)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(115, 158)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 22)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'LocationForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 188)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.txtLatitude)
        Me.Controls.Add(Me.lblLongitude)
        Me.Controls.Add(Me.txtLongitude)
        Me.Controls.Add(Me.chkEnableGPS)
        Me.Controls.Add(Me.lblComPort)
        Me.Controls.Add(Me.txtComPort)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.MinimizeBox = False
        Me.Name = "LocationForm"
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub

End Class
