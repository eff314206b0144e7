<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class diaUserInputDatabaseFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(diaUserInputDatabaseFile))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSN = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtU0 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtY1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtY2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtY3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtC1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtC2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtC3 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtD1 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtD2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtT3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtT2 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtT5 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtT4 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtT1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPA = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPM = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtMN = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboPO = New System.Windows.Forms.ComboBox()
        Me.cboUN = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(107, 631)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 30)
        Me.OK_Button.TabIndex = 15
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(234, 631)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 30)
        Me.Cancel_Button.TabIndex = 16
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(108, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Serial number (SN)"
        '
        'txtSN
        '
        Me.txtSN.Location = New System.Drawing.Point(234, 60)
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(100, 20)
        Me.txtSN.TabIndex = 0
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(16, 8)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(113, 24)
        Me.Label45.TabIndex = 13
        Me.Label45.Text = "Enter Data "
        '
        'txtU0
        '
        Me.txtU0.Location = New System.Drawing.Point(234, 86)
        Me.txtU0.Name = "txtU0"
        Me.txtU0.Size = New System.Drawing.Size(100, 20)
        Me.txtU0.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(108, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "U0 coefficient (U0)"
        '
        'txtY1
        '
        Me.txtY1.Location = New System.Drawing.Point(234, 112)
        Me.txtY1.Name = "txtY1"
        Me.txtY1.Size = New System.Drawing.Size(100, 20)
        Me.txtY1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(108, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Y1 coefficient (Y1)"
        '
        'txtY2
        '
        Me.txtY2.Location = New System.Drawing.Point(234, 138)
        Me.txtY2.Name = "txtY2"
        Me.txtY2.Size = New System.Drawing.Size(100, 20)
        Me.txtY2.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(108, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Y2 coefficient (Y2)"
        '
        'txtY3
        '
        Me.txtY3.Location = New System.Drawing.Point(234, 164)
        Me.txtY3.Name = "txtY3"
        Me.txtY3.Size = New System.Drawing.Size(100, 20)
        Me.txtY3.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(108, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Y3 coefficient (Y3)"
        '
        'txtC1
        '
        Me.txtC1.Location = New System.Drawing.Point(234, 190)
        Me.txtC1.Name = "txtC1"
        Me.txtC1.ReadOnly = True
        Me.txtC1.Size = New System.Drawing.Size(100, 20)
        Me.txtC1.TabIndex = 23
        Me.txtC1.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(108, 197)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "C1 coefficient (C1)"
        '
        'txtC2
        '
        Me.txtC2.Location = New System.Drawing.Point(234, 218)
        Me.txtC2.Name = "txtC2"
        Me.txtC2.Size = New System.Drawing.Size(100, 20)
        Me.txtC2.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(108, 225)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "C2 coefficient (C2)"
        '
        'txtC3
        '
        Me.txtC3.Location = New System.Drawing.Point(234, 244)
        Me.txtC3.Name = "txtC3"
        Me.txtC3.Size = New System.Drawing.Size(100, 20)
        Me.txtC3.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(108, 251)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "C3 coefficient (C3)"
        '
        'txtD1
        '
        Me.txtD1.Location = New System.Drawing.Point(234, 270)
        Me.txtD1.Name = "txtD1"
        Me.txtD1.ReadOnly = True
        Me.txtD1.Size = New System.Drawing.Size(100, 20)
        Me.txtD1.TabIndex = 29
        Me.txtD1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(108, 277)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "D1 coefficient (D1)"
        '
        'txtD2
        '
        Me.txtD2.Location = New System.Drawing.Point(234, 296)
        Me.txtD2.Name = "txtD2"
        Me.txtD2.Size = New System.Drawing.Size(100, 20)
        Me.txtD2.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(108, 303)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "D2 coefficient (D2)"
        '
        'txtT3
        '
        Me.txtT3.Location = New System.Drawing.Point(234, 374)
        Me.txtT3.Name = "txtT3"
        Me.txtT3.Size = New System.Drawing.Size(100, 20)
        Me.txtT3.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(108, 381)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "T3 coefficient (T3)"
        '
        'txtT2
        '
        Me.txtT2.Location = New System.Drawing.Point(234, 348)
        Me.txtT2.Name = "txtT2"
        Me.txtT2.Size = New System.Drawing.Size(100, 20)
        Me.txtT2.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(108, 355)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "T2 coefficient (T2)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(108, 329)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "T1 coefficient (T1)"
        '
        'txtT5
        '
        Me.txtT5.Location = New System.Drawing.Point(234, 426)
        Me.txtT5.Name = "txtT5"
        Me.txtT5.Size = New System.Drawing.Size(100, 20)
        Me.txtT5.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(108, 433)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 13)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "T5 coefficient (T5)"
        '
        'txtT4
        '
        Me.txtT4.Location = New System.Drawing.Point(234, 400)
        Me.txtT4.Name = "txtT4"
        Me.txtT4.Size = New System.Drawing.Size(100, 20)
        Me.txtT4.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(108, 407)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 13)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "T4 coefficient (T4)"
        '
        'txtT1
        '
        Me.txtT1.Location = New System.Drawing.Point(234, 322)
        Me.txtT1.Name = "txtT1"
        Me.txtT1.ReadOnly = True
        Me.txtT1.Size = New System.Drawing.Size(100, 20)
        Me.txtT1.TabIndex = 42
        Me.txtT1.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(108, 459)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 13)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Pressure units (UN)"
        '
        'txtPA
        '
        Me.txtPA.Location = New System.Drawing.Point(234, 478)
        Me.txtPA.Name = "txtPA"
        Me.txtPA.ReadOnly = True
        Me.txtPA.Size = New System.Drawing.Size(100, 20)
        Me.txtPA.TabIndex = 46
        Me.txtPA.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(108, 485)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(101, 13)
        Me.Label17.TabIndex = 45
        Me.Label17.Text = "Pressure adder (PA)"
        '
        'txtPM
        '
        Me.txtPM.Location = New System.Drawing.Point(234, 504)
        Me.txtPM.Name = "txtPM"
        Me.txtPM.ReadOnly = True
        Me.txtPM.Size = New System.Drawing.Size(100, 20)
        Me.txtPM.TabIndex = 50
        Me.txtPM.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(108, 511)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(116, 13)
        Me.Label19.TabIndex = 49
        Me.Label19.Text = "Pressure multiplier (PM)"
        '
        'txtMN
        '
        Me.txtMN.Location = New System.Drawing.Point(234, 530)
        Me.txtMN.Name = "txtMN"
        Me.txtMN.Size = New System.Drawing.Size(100, 20)
        Me.txtMN.TabIndex = 13
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(108, 537)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 13)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "Model number (MN)"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(108, 563)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(108, 13)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = "Transducer type (PO)"
        '
        'cboPO
        '
        Me.cboPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPO.FormattingEnabled = True
        Me.cboPO.Location = New System.Drawing.Point(234, 557)
        Me.cboPO.Name = "cboPO"
        Me.cboPO.Size = New System.Drawing.Size(100, 21)
        Me.cboPO.TabIndex = 14
        '
        'cboUN
        '
        Me.cboUN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUN.FormattingEnabled = True
        Me.cboUN.Location = New System.Drawing.Point(234, 451)
        Me.cboUN.Name = "cboUN"
        Me.cboUN.Size = New System.Drawing.Size(100, 21)
        Me.cboUN.TabIndex = 12
        '
        'diaUserInputDatabaseFile
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(441, 696)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.cboUN)
        Me.Controls.Add(Me.cboPO)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtMN)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtPM)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtPA)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtT1)
        Me.Controls.Add(Me.txtT5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtT4)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtT3)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtT2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtD2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtD1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtC3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtC2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtC1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtY3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtY2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtY1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtU0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.txtSN)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "diaUserInputDatabaseFile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SydeLix"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSN As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtU0 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtY1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtY2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtY3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtC1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtC2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtC3 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtD1 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtD2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtT3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtT2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtT5 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtT4 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtT1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPA As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPM As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtMN As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cboPO As System.Windows.Forms.ComboBox
    Friend WithEvents cboUN As System.Windows.Forms.ComboBox

End Class
