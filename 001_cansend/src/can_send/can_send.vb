Imports System.Threading
Imports Advantech_Can

Namespace Can_Send
Public Class can_send
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'此為 Windows Form 設計工具所需的呼叫。
		InitializeComponent()

	End Sub

	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(My.Forms.can_send)
	End Sub

#End Region

	Private Sub can_send_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As UInteger
        For i = 0 To 254        'i=255=0 is invalid
            Dim name As String = "can" & (i + 1)
            CanPort.Items.Add(name)
        Next
        CanPort.Text = "can1"
        BaudRate.Text = "125"
        SendTimeOut.Text = "3000"
        Standard.Checked = True
    End Sub
    Dim Device As New AdvCANIO
    Public syncflag As Boolean
    Public rtrflag As Boolean
    Public selfflag As Boolean
	Public m_bRun As Boolean = False

    Private Thread1 As Thread

    Delegate Sub myDelegate(ByVal aString As String)

	''' <summary>
	''' Inserting at index 0 keeps the newest result at the top.
	''' </summary>
	Sub ListDelegate(ByVal aString As String)
		ShowStatus.Items.Insert(0, aString)
	End Sub

	Sub ButtonDelegate(ByVal aString As String)
		StartStop.Text = aString
	End Sub

	Sub SendThread()
        Dim handle As Integer = 1
        Dim id As Integer = 1
        Dim count As Integer = 0
        Dim time As Integer = 0
        Dim num As Integer = 0
        Dim readnum As Integer = 0
        Dim strdata As String
        Dim code As Integer
        Dim Delegate1 As New myDelegate(AddressOf ListDelegate)

        Dim WData(0) As canmsg_t
        ' Bit 0 of flags marks a remote frame. It is added below for RTR, and the read side tests
        ' the same bit.
        WData(0).flags = 4
        WData(0).cob = 0
        WData(0).id = 0
        If rtrflag Then
            WData(0).flags += 1
            ' A remote frame carries no data, so no data array is allocated for it. The loop below
            ' fills data only when rtrflag is clear.
            WData(0).length = 0
        Else
            WData(0).length = 8
            ReDim WData(0).data(7)
            For i As Integer = 0 To 7
                WData(0).data(i) = i
            Next
        End If
        Dim RData(0) As canmsg_t
        ReDim RData(0).data(7)

		While m_bRun
            If Not rtrflag Then      'if it is not a RTR package
                ' The payload is the decimal digits of the next package number, one digit per
                ' byte, so package 123 is sent as bytes 1, 2, 3 with length 3.
                Dim temp As String = CStr(num + 1)
                Dim bindata() As Char = temp.ToCharArray
                For i As Integer = 0 To bindata.Length - 1
                    WData(0).data(i) = CByte(Val(bindata(i).ToString))
                Next
                WData(0).length = bindata.Length
            End If

            strdata = "Package " & (num + 1).ToString
            'subroutine sending
            code = Device.acCanWrite(WData, handle, time)
            If code = -2 Then
                strdata &= " sending timeout!"
            End If
            If code = -1 Then
                strdata &= " sending error!"
            End If
            If code = 0 Then
                ' num advances only on a successful write, so a failed frame is sent again under
                ' the same number.
                num += 1
                strdata &= " sending ok!"
            End If

            If selfflag Then
                strdata &= " Self reception " & (readnum + 1).ToString
                'subroutine recieving
                code = Device.acCanRead(RData, id, count)
                If code = 0 Then
                    readnum += 1
                    strdata &= ":"
                    ' An id of -1 from the read marks a bad frame.
                    If RData(0).id = -1 Then
                        strdata &= "is a incorrect package!"
                    Else
                        If RData(0).flags And 1 Then
                            strdata &= "is a RTR package"
                        Else
                            For i As Integer = 0 To RData(0).length - 1
                                strdata &= RData(0).data(i).ToString
                                strdata &= " "
                            Next
                            strdata &= " "
                        End If
                    End If
                End If
                If code = -1 Then
                    strdata &= " receiving error!"
                End If
                If code = -2 Then
                    strdata &= " receiving timeout!"
                End If
            End If

            ' The list belongs to the UI thread, so the update is marshalled there. This call does
            ' not wait for it, so Stop can wait for this thread to end.
            ShowStatus.BeginInvoke(Delegate1, New Object() {strdata})

            Thread.Sleep(100)
		End While
		ShowStatus.BeginInvoke(Delegate1, New Object() {"Stop write!"})
	End Sub

	Private Sub StartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartStop.Click
        Dim code As Integer
        Dim handle As Integer = 1
        Dim id As Integer = 1
        Dim portname As String

        If StartStop.Text = "Start" Then
            StartStop.Text = "Stop"
            ShowStatus.Items.Clear()
            portname = CanPort.Text
            code = Device.acCanOpen(portname, True, handle, id)
            If code < 0 Then
                ShowStatus.Items.Add("Failed to open the CAN port, please check the CAN port name!")
                Device.acCanClose()
                StartStop.Text = "Start"
                Return
            End If
            ' Bit timing and timeouts are set while the card is in reset mode. Work mode is
            ' entered only after that, and before the thread starts.
            code = Device.acEnterResetMode()
            If code < 0 Then
                ShowStatus.Items.Add("Failed to stop opertion!")
                Device.acCanClose()
                StartStop.Text = "Start"
                Return
            End If

            ' Any conversion failure from here on, such as a non-numeric baud rate or timeout,
            ' jumps to ClosePort, which closes the port and restores the Start button.
            On Error GoTo ClosePort
            'set baudrate
            If Standard.Checked Then
                Dim baud As Integer = CInt(BaudRate.Text)
                code = Device.acSetBaud(baud)
                If code < 0 Then
                    ShowStatus.Items.Add("Failed to set baud rate!")
                    Device.acCanClose()
                    StartStop.Text = "Start"
                    Return
                End If
            Else
                Dim btr0Value, btr1Value As Byte
                Dim temp As String = BTR0.Text
                ' Convert.ToByte with base 16 raises an error for empty text, non-hex text or
                ' values above FF, for example "1c" gives 28. The error is reported at InvalidBtr,
                ' which then falls through to ClosePort and closes the port.
                On Error GoTo InvalidBtr
                btr0Value = Convert.ToByte(temp, 16)
                temp = BTR1.Text
                btr1Value = Convert.ToByte(temp, 16)
                On Error GoTo ClosePort
                code = Device.acSetBaudRegister(btr0Value, btr1Value)
                If code < 0 Then
                    ShowStatus.Items.Add("Failed to set baud rate!")
                    Device.acCanClose()
                    StartStop.Text = "Start"
                    Return
                End If
            End If

            'set Send Time Out
            Dim Tout As UInt32
            ' This implicit conversion raises an error for non-numeric or negative text, which is
            ' handled at ClosePort.
            Tout = SendTimeOut.Text
            code = Device.acSetTimeOut(Tout, Tout)
            If code < 0 Then
                ShowStatus.Items.Add("Failed to set TimeOut!")
                Device.acCanClose()
                StartStop.Text = "Start"
                Return
            End If

            'set RTR
            rtrflag = RTR.Checked

            code = Device.acEnterWorkMode()
            If code < 0 Then
                ShowStatus.Items.Add("Failed to restart operation!")
                Device.acCanClose()
                StartStop.Text = "Start"
                Return
            End If
            ' The flag is set before the thread starts, so a Stop that comes at once is not undone.
            m_bRun = True
            Thread1 = New Thread(AddressOf SendThread)
            Thread1.Start()
        Else
            ' The thread finishes its write and wait before the port is closed under it, so it
            ' can't go on when Start sets the flag again.
            m_bRun = False
            Thread1.Join()
            Device.acCanClose()
            StartStop.Text = "Start"
        End If
        Return
InvalidBtr:
        ShowStatus.Items.Insert(0, "Invalid BTR value!")
ClosePort:
        Device.acCanClose()
        StartStop.Text = "Start"
    End Sub

    ''' <summary>
    ''' The thread lists its results on this window, so it ends before the window goes.
    ''' </summary>
    Private Sub can_send_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        m_bRun = False
        If Thread1 IsNot Nothing Then Thread1.Join()
    End Sub

End Class
End Namespace
