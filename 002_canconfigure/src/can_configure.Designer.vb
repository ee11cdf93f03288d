Partial Class can_configure
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents BaudRate As System.Windows.Forms.ComboBox
	Friend WithEvents Config As System.Windows.Forms.Button
	Friend WithEvents ReadTimeOut As System.Windows.Forms.TextBox
	Friend WithEvents WriteTimeOut As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents CanPortStatus As ListBox
	Friend WithEvents Label7 As Label
	Friend WithEvents Label8 As Label
	Friend WithEvents Label9 As Label
	Friend WithEvents Label10 As Label
	Friend WithEvents MaskCode As TextBox
	Friend WithEvents Label11 As Label
	Friend WithEvents AcceptanceFilterMode As ComboBox
    Friend WithEvents CanPort As ComboBox
    Friend WithEvents AccCode As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.BaudRate = New System.Windows.Forms.ComboBox
        Me.MaskCode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.CanPortStatus = New System.Windows.Forms.ListBox
        Me.Config = New System.Windows.Forms.Button
        Me.ReadTimeOut = New System.Windows.Forms.TextBox
        Me.WriteTimeOut = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.AccCode = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.AcceptanceFilterMode = New System.Windows.Forms.ComboBox
        Me.CanPort = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CAN Port"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Baud Rate"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 141)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Acceptance Mask"
        '
        'BaudRate
        '
        Me.BaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BaudRate.Items.AddRange(New Object() {"20", "50", "100", "125", "250", "500", "800", "1000"})
        Me.BaudRate.Location = New System.Drawing.Point(16, 77)
        Me.BaudRate.Name = "BaudRate"
        Me.BaudRate.Size = New System.Drawing.Size(64, 21)
        Me.BaudRate.TabIndex = 2
        '
        'MaskCode
        '
        Me.MaskCode.Location = New System.Drawing.Point(16, 160)
        Me.MaskCode.MaxLength = 8
        Me.MaskCode.Name = "MaskCode"
        Me.MaskCode.Size = New System.Drawing.Size(64, 20)
        Me.MaskCode.TabIndex = 4
        Me.MaskCode.Text = "FFFFFFFF"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(232, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Read TimeOut"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(155, 183)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Write TimeOut"
        '
        'CanPortStatus
        '
        Me.CanPortStatus.HorizontalScrollbar = True
        Me.CanPortStatus.Location = New System.Drawing.Point(158, 16)
        Me.CanPortStatus.Name = "CanPortStatus"
        Me.CanPortStatus.Size = New System.Drawing.Size(242, 160)
        Me.CanPortStatus.TabIndex = 9
        '
        'Config
        '
        Me.Config.Location = New System.Drawing.Point(329, 188)
        Me.Config.Name = "Config"
        Me.Config.Size = New System.Drawing.Size(71, 41)
        Me.Config.TabIndex = 8
        Me.Config.Text = "Configure"
        '
        'ReadTimeOut
        '
        Me.ReadTimeOut.Location = New System.Drawing.Point(233, 202)
        Me.ReadTimeOut.MaxLength = 5
        Me.ReadTimeOut.Name = "ReadTimeOut"
        Me.ReadTimeOut.Size = New System.Drawing.Size(48, 20)
        Me.ReadTimeOut.TabIndex = 7
        Me.ReadTimeOut.Text = "3000"
        '
        'WriteTimeOut
        '
        Me.WriteTimeOut.Location = New System.Drawing.Point(158, 202)
        Me.WriteTimeOut.MaxLength = 5
        Me.WriteTimeOut.Name = "WriteTimeOut"
        Me.WriteTimeOut.Size = New System.Drawing.Size(48, 20)
        Me.WriteTimeOut.TabIndex = 6
        Me.WriteTimeOut.Text = "3000"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 16)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Acceptance Code"
        '
        'AccCode
        '
        Me.AccCode.Location = New System.Drawing.Point(16, 202)
        Me.AccCode.MaxLength = 8
        Me.AccCode.Name = "AccCode"
        Me.AccCode.Size = New System.Drawing.Size(64, 20)
        Me.AccCode.TabIndex = 5
        Me.AccCode.Text = "FFFFFFFF"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(281, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "ms"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(206, 203)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 16)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "ms"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(80, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(8, 16)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "k"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 232)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(394, 40)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "In the CAN port box you can enter the name of the CAN port you have installed,such" & _
            " as can1 In other boxes you can use the default value or enter a new value."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Acceptance Filter Mode"
        '
        'AcceptanceFilterMode
        '
        Me.AcceptanceFilterMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AcceptanceFilterMode.FormattingEnabled = True
        Me.AcceptanceFilterMode.Items.AddRange(New Object() {"Single", "Dual"})
        Me.AcceptanceFilterMode.Location = New System.Drawing.Point(16, 117)
        Me.AcceptanceFilterMode.Name = "AcceptanceFilterMode"
        Me.AcceptanceFilterMode.Size = New System.Drawing.Size(64, 21)
        Me.AcceptanceFilterMode.TabIndex = 3
        '
        'CanPort
        '
        Me.CanPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CanPort.FormattingEnabled = True
        Me.CanPort.Location = New System.Drawing.Point(18, 34)
        Me.CanPort.Name = "CanPort"
        Me.CanPort.Size = New System.Drawing.Size(65, 21)
        Me.CanPort.TabIndex = 1
        '
        'can_configure
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(412, 291)
        Me.Controls.Add(Me.CanPort)
        Me.Controls.Add(Me.AcceptanceFilterMode)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.AccCode)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.WriteTimeOut)
        Me.Controls.Add(Me.ReadTimeOut)
        Me.Controls.Add(Me.Config)
        Me.Controls.Add(Me.CanPortStatus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MaskCode)
        Me.Controls.Add(Me.BaudRate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "can_configure"
        Me.Text = "Configure And Display Status"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
