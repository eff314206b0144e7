<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class diaFindDevices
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(diaFindDevices))
        Me.btnSelectDevice = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnFindDevice = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cboComPort = New System.Windows.Forms.ComboBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lstDevicesFound = New System.Windows.Forms.ListBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnSelectDevice
        '
        Me.btnSelectDevice.Enabled = False
        Me.btnSelectDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectDevice.Location = New System.Drawing.Point(28, 268)
        Me.btnSelectDevice.Name = "btnSelectDevice"
        Me.btnSelectDevice.Size = New System.Drawing.Size(140, 24)
        Me.btnSelectDevice.TabIndex = 55
        Me.btnSelectDevice.Text = "Select Device"
        Me.btnSelectDevice.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(191, 24)
        Me.lblTitle.TabIndex = 53
        Me.lblTitle.Text = "Find Serial Devices"
        '
        'btnFindDevice
        '
        Me.btnFindDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFindDevice.Location = New System.Drawing.Point(178, 57)
        Me.btnFindDevice.Name = "btnFindDevice"
        Me.btnFindDevice.Size = New System.Drawing.Size(161, 24)
        Me.btnFindDevice.TabIndex = 49
        Me.btnFindDevice.Text = "Find Devices"
        Me.btnFindDevice.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(19, 65)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(62, 16)
        Me.Label40.TabIndex = 51
        Me.Label40.Text = "Com port"
        '
        'cboComPort
        '
        Me.cboComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboComPort.FormattingEnabled = True
        Me.cboComPort.Location = New System.Drawing.Point(87, 57)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(68, 24)
        Me.cboComPort.TabIndex = 50
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(1, 313)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(352, 20)
        Me.txtStatus.TabIndex = 57
        '
        'lstDevicesFound
        '
        Me.lstDevicesFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDevicesFound.FormattingEnabled = True
        Me.lstDevicesFound.ItemHeight = 16
        Me.lstDevicesFound.Location = New System.Drawing.Point(17, 96)
        Me.lstDevicesFound.Name = "lstDevicesFound"
        Me.lstDevicesFound.Size = New System.Drawing.Size(322, 148)
        Me.lstDevicesFound.TabIndex = 58
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(189, 268)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(140, 24)
        Me.btnCancel.TabIndex = 59
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'diaFindDevices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 336)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lstDevicesFound)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.btnSelectDevice)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnFindDevice)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.cboComPort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "diaFindDevices"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SydeLix"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelectDevice As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnFindDevice As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cboComPort As System.Windows.Forms.ComboBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lstDevicesFound As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
