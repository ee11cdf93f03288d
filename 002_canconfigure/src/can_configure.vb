' A Windows form that opens a CAN port and writes its settings, then lists the settings read back
' from the device. Load fills the port list and sets defaults. Each click of Config opens the
' chosen port on the shared Device object and enters reset mode. It then applies the baud rate,
' filter mode, mask, code and timeouts, returns to work mode, reads the status, lists it through
' ShowResult and closes the port. Every exit path closes the port before leaving.
Option Strict Off
Option Explicit On
Public Class can_configure
	''' <summary>
	''' One driver object, reused by every click. Each click opens the port on it and closes it
	''' again.
	''' </summary>
	Dim Device As New AdvCANIO

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    Private Sub Configure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As UInteger
        Dim namestr As String
        ' Indexes 0 to 254 give names can1 through can255. Because + binds tighter than &, i + 1
        ' is added before it is joined to the text, so 0 gives "can1".
        For i = 0 To 254 Step 1
            namestr = "can" & i + 1
            CanPort.Items.Add(namestr)
        Next
        CanPort.text = "can1"
        BaudRate.Text = "125"
        ' "Single" must match the exact text Config_Click tests for. Any other text selects the
        ' dual filter mode.
        AcceptanceFilterMode.text = "Single"
    End Sub
    ''' <summary>
    ''' Adds one line per status field to the list. Hex prints without leading zeros, so a mask of
    ''' 255 shows as "FF H".
    ''' </summary>
    Private Sub ShowResult(ByVal CanStatus As AdvCAN.CanStatusPar_t)
        Dim tempstr As String
        tempstr = "Baud rate:"
        tempstr = tempstr & CanStatus.baud
        tempstr = tempstr & " k"
        CanPortStatus.Items.Add(tempstr)

        tempstr = "Acceptance filter mode :"
        ' Mode 1 is shown as Single and any other value as Dual, matching the 1 or 0 that
        ' Config_Click sets.
        If CanStatus.acceptancemode = 1 Then
            tempstr = tempstr & "Single"
        Else
            tempstr = tempstr & "Dual"
        End If
        CanPortStatus.Items.Add(tempstr)

        tempstr = "Acceptance code :"
        tempstr = tempstr & Hex(CanStatus.acceptancecode)
        tempstr = tempstr & " H"
        CanPortStatus.Items.Add(tempstr)

        tempstr = "Acceptance mask:"
        tempstr = tempstr & Hex(CanStatus.acceptancemask)
        tempstr = tempstr & " H"
        CanPortStatus.Items.Add(tempstr)

        tempstr = "Self reception:"
        tempstr = tempstr & CanStatus.selfreception
        CanPortStatus.Items.Add(tempstr)

        tempstr = "Read timeOut: "
        tempstr = tempstr & CanStatus.readtimeout
        tempstr = tempstr & " ms"
        CanPortStatus.Items.Add(tempstr)

        tempstr = "Write timeOut:"
        tempstr = tempstr & CanStatus.writetimeout
        tempstr = tempstr & " ms"
        CanPortStatus.Items.Add(tempstr)

        tempstr = "CAN controller status:"
        tempstr = tempstr & CanStatus.status
        CanPortStatus.Items.Add(tempstr)
    End Sub
    ''' <summary>
    ''' The Like pattern matches any text that holds a character outside 0-9, A-F and a-f. "1aF"
    ''' gives True, while "1G" and "" give False.
    ''' </summary>
    Function IsHex(ByVal x As String) As Boolean
        'return false if empty string or any non-hex digit is in the string
        IsHex = Len(x) <> 0 _
            AndAlso Not x Like "*[!0-9A-Fa-f]*"
    End Function
    Private Sub Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Config.Click
        Dim CanStatus As AdvCAN.CanStatusPar_t
        CanPortStatus.Items.Clear()
        Dim Status As Integer
        Dim baud As Integer
        Dim acceptancemask, accodetmp As Integer
        Dim writetimeout, readtimeout As Integer
        Dim tempstr, tempstred As String
        tempstr = CanPort.Text
        ' A negative return means failure. The same test follows each later driver call.
        Status = Device.acCanOpen(tempstr, False, 1, 1)
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to open the CAN port, please check the CAN port name!")
            Device.acCanClose()
            Exit Sub
        End If
        ' All settings below are written between this reset and the return to work mode further
        ' down.
        Status = Device.acEnterResetMode()
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to stop opertion!")
            Device.acCanClose()
            Exit Sub
        End If

        ' Any runtime error from here on, such as CUInt rejecting the baud text or a hex value too
        ' large for Integer, jumps to ClosePort. ClosePort only closes the port, so no error line is
        ' added to the list.
        On Error GoTo ClosePort

        ' The value is shown with a " k" suffix when the status is listed. Text that CUInt rejects
        ' raises an error, which goes to ClosePort.
        baud = CUInt(BaudRate.Text)
        Status = Device.acSetBaud(baud)
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to set baud rate!")
            Device.acCanClose()
            Exit Sub
        End If

        If (AcceptanceFilterMode.Text = "Single") Then
            Status = Device.acSetAcceptanceFilterMode(1)
        Else
            Status = Device.acSetAcceptanceFilterMode(0)

        End If
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to set acceptance filter mode!")
            Device.acCanClose()
            Exit Sub
        End If
        tempstred = MaskCode.Text
        If (IsHex(tempstred)) Then
            ' IsHex has already rejected empty or non-hex text, and MaxLength 8 keeps the value to
            ' at most 32 bits. Val would read four digits or fewer as 16 bits and sign-extend them.
            acceptancemask = Convert.ToInt32(tempstred, 16)
        Else
            CanPortStatus.Items.Add("Invalid  acceptance mask value!")
            Device.acCanClose()
            Exit Sub
        End If

        Status = Device.acSetAcceptanceFilterMask(acceptancemask)
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to set acceptance mask!")
            Device.acCanClose()
            Exit Sub
        End If
        tempstred = AccCode.Text
        If (IsHex(tempstred)) Then
            ' For example, "FF" gives 255. Eight hex digits are read as two's complement, so
            ' "FFFFFFFF" gives -1.
            accodetmp = Convert.ToInt32(tempstred, 16)
        Else
            CanPortStatus.Items.Add("Invalid  acceptance code value!")
            Device.acCanClose()
            Exit Sub
        End If

        Status = Device.acSetAcceptanceFilterCode(accodetmp)
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to set acceptance code!")
            Device.acCanClose()
            Exit Sub
        End If

        ' Val reads only the leading number, so "100ms" gives 100 and "abc" gives 0. A result of
        ' zero or less is rejected unless the text is exactly "0". A value too large for Integer
        ' raises an error that goes to ClosePort.
        writetimeout = Val(Me.WriteTimeOut.Text)
        If (writetimeout <= 0) Then
            If (Me.WriteTimeOut.Text = "0") Then
                'OKay, 0 = INFINITE
            Else
                CanPortStatus.Items.Add("Invalid  WriteTimeOut value!")
                Device.acCanClose()
                Exit Sub
            End If
        End If

        ' The same rule applies to the read timeout.
        readtimeout = Val(Me.ReadTimeOut.Text)
        If (readtimeout <= 0) Then
            If (Me.ReadTimeOut.Text = "0") Then
                'OKay, 0 = INFINITE
            Else
                CanPortStatus.Items.Add("Invalid  ReadTimeOut value!")
                Device.acCanClose()
                Exit Sub
            End If
        End If

        ' The write timeout is passed first and the read timeout second.
        Status = Device.acSetTimeOut(writetimeout, readtimeout)
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to set timeout!")
            Device.acCanClose()
            Exit Sub
        End If

        Status = Device.acEnterWorkMode()
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to restart operation!")
            Device.acCanClose()
            Exit Sub
        End If

        ' This line is added before the status is read back, so a later status failure still
        ' leaves it in the list.
        CanPortStatus.Items.Add("CAN port configured successfully!")

        ' The structure passed here is the one ShowResult lists, so the list shows the device's
        ' view rather than the text typed into the form.
        Status = Device.acGetStatus(CanStatus)
        If (Status < 0) Then
            CanPortStatus.Items.Add("Failed to get current status!")
            Device.acCanClose()
            Exit Sub
        End If

        ShowResult(CanStatus)
' A successful run falls through into this label, so the port is closed there too. Error jumps
' arrive here as well.
ClosePort:
        Device.acCanClose()
    End Sub
End Class
