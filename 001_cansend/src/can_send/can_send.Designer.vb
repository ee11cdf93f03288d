Namespace Can_Send
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class can_send
	Inherits System.Windows.Forms.Form

	'Form 覆寫 Dispose 以清除元件清單。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		m_bRun = False    'stop send and receive immediately
		Device.acCanClose()
		On Error GoTo DisposeComponents
		Thread1.Abort()
		Thread1.Join()
DisposeComponents:
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'為 Windows Form 設計工具的必要項
	Private components As System.ComponentModel.IContainer
	Private mainMenu1 As System.Windows.Forms.MainMenu

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SendTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents ShowStatus As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents StartStop As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CanPort As System.Windows.Forms.ComboBox
    Friend WithEvents Standard As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents BTR0 As System.Windows.Forms.TextBox
    Friend WithEvents BTR1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RTR As System.Windows.Forms.CheckBox

	'注意: 以下為 Windows Form 設計工具所需的程序
	'可以使用 Windows Form 設計工具進行修改。
	'請不要使用程式碼編輯器進行修改。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.mainMenu1 = New System.Windows.Forms.MainMenu
		Me.Label1 = New System.Windows.Forms.Label
		Me.BaudRate = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.SendTimeOut = New System.Windows.Forms.TextBox
		Me.ShowStatus = New System.Windows.Forms.ListBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.StartStop = New System.Windows.Forms.Button
		Me.Label6 = New System.Windows.Forms.Label
		Me.CanPort = New System.Windows.Forms.ComboBox
		Me.Standard = New System.Windows.Forms.RadioButton
		Me.RadioButton1 = New System.Windows.Forms.RadioButton
		Me.BTR0 = New System.Windows.Forms.TextBox
		Me.BTR1 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.RTR = New System.Windows.Forms.CheckBox
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Label1.Location = New System.Drawing.Point(-1, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(48, 16)
		Me.Label1.Text = "Can Port"
		'
		'BaudRate
		'
		Me.BaudRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.BaudRate.Items.Add("20")
		Me.BaudRate.Items.Add("50")
		Me.BaudRate.Items.Add("100")
		Me.BaudRate.Items.Add("125")
		Me.BaudRate.Items.Add("250")
		Me.BaudRate.Items.Add("500")
		Me.BaudRate.Items.Add("800")
		Me.BaudRate.Items.Add("1000")
		Me.BaudRate.Location = New System.Drawing.Point(202, 77)
		Me.BaudRate.Name = "BaudRate"
		Me.BaudRate.Size = New System.Drawing.Size(50, 19)
		Me.BaudRate.TabIndex = 5
		'
		'Label3
		'
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Label3.Location = New System.Drawing.Point(-1, 42)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(57, 16)
		Me.Label3.Text = "Time Out"
		'
		'SendTimeOut
		'
		Me.SendTimeOut.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.SendTimeOut.Location = New System.Drawing.Point(2, 61)
		Me.SendTimeOut.Name = "SendTimeOut"
		Me.SendTimeOut.Size = New System.Drawing.Size(41, 19)
		Me.SendTimeOut.TabIndex = 2
		Me.SendTimeOut.Text = "3000"
		'
		'ShowStatus
		'
		Me.ShowStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.ShowStatus.Location = New System.Drawing.Point(74, 0)
		Me.ShowStatus.Name = "ShowStatus"
		Me.ShowStatus.Size = New System.Drawing.Size(200, 74)
		Me.ShowStatus.TabIndex = 7
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Label4.Location = New System.Drawing.Point(260, 82)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(8, 14)
		Me.Label4.Text = "k"
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Label5.Location = New System.Drawing.Point(47, 65)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(19, 15)
		Me.Label5.Text = "ms"
		'
		'StartStop
		'
		Me.StartStop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.StartStop.Location = New System.Drawing.Point(2, 104)
		Me.StartStop.Name = "StartStop"
		Me.StartStop.Size = New System.Drawing.Size(45, 25)
		Me.StartStop.TabIndex = 8
		Me.StartStop.Text = "Start"
		'
		'Label6
		'
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Label6.Location = New System.Drawing.Point(0, 129)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(276, 39)
		Me.Label6.Text = "In the CAN port box you can enter the name of the CAN port you have installed,such as can1 In other boxes you can use the default value or enter a new value."
		'
		'CanPort
		'
		Me.CanPort.Location = New System.Drawing.Point(2, 16)
		Me.CanPort.Name = "CanPort"
		Me.CanPort.Size = New System.Drawing.Size(66, 23)
		Me.CanPort.TabIndex = 1
		'
		'Standard
		'
		Me.Standard.Location = New System.Drawing.Point(74, 78)
		Me.Standard.Name = "Standard"
		Me.Standard.Size = New System.Drawing.Size(91, 17)
		Me.Standard.TabIndex = 3
		Me.Standard.Text = "Standard"
		'
		'RadioButton1
		'
		Me.RadioButton1.Location = New System.Drawing.Point(74, 101)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(130, 17)
		Me.RadioButton1.TabIndex = 4
		Me.RadioButton1.Text = "Custom BTR[0,1]"
		'
		'BTR0
		'
		Me.BTR0.Location = New System.Drawing.Point(201, 101)
		Me.BTR0.Name = "BTR0"
		Me.BTR0.Size = New System.Drawing.Size(19, 23)
		Me.BTR0.TabIndex = 6
		Me.BTR0.Text = "3"
		'
		'BTR1
		'
		Me.BTR1.Location = New System.Drawing.Point(223, 101)
		Me.BTR1.Name = "BTR1"
		Me.BTR1.Size = New System.Drawing.Size(19, 23)
		Me.BTR1.TabIndex = 7
		Me.BTR1.Text = "1c"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(247, 108)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(29, 16)
		Me.Label2.Text = "hex"
		'
		'RTR
		'
		Me.RTR.Location = New System.Drawing.Point(1, 85)
		Me.RTR.Name = "RTR"
		Me.RTR.Size = New System.Drawing.Size(54, 16)
		Me.RTR.TabIndex = 20
		Me.RTR.Text = "RTR"
		'
		'can_send
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoScroll = True
		Me.ClientSize = New System.Drawing.Size(277, 169)
		Me.Controls.Add(Me.RTR)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.BTR1)
		Me.Controls.Add(Me.BTR0)
		Me.Controls.Add(Me.RadioButton1)
		Me.Controls.Add(Me.Standard)
		Me.Controls.Add(Me.CanPort)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.StartStop)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.ShowStatus)
		Me.Controls.Add(Me.SendTimeOut)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.BaudRate)
		Me.Controls.Add(Me.Label1)
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
		Me.Location = New System.Drawing.Point(30, 30)
		Me.Name = "can_send"
		Me.Text = "CAN Send"
		Me.ResumeLayout(False)

	End Sub
End Class
End Namespace
