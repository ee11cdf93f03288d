' Stand-in for the CAN card and its driver library, which can't be had here. It holds only what
' the two forms call: a card with two ports, can1 and can2, on one bus, kept in this process.
Imports System.Threading

Namespace Advantech_Can

    ''' <summary>
    ''' One CAN frame. Bit 0 of flags marks a remote (RTR) frame.
    ''' </summary>
    Public Structure canmsg_t
        Public flags As Integer
        Public cob As Integer
        Public id As Integer
        Public length As Integer
        Public data() As Byte
    End Structure

    Public Class AdvCAN
        Public Structure CanStatusPar_t
            Public baud As Integer
            Public status As Integer
            Public acceptancemode As Integer
            Public acceptancecode As Integer
            Public acceptancemask As Integer
            Public selfreception As Integer
            Public readtimeout As UInteger
            Public writetimeout As UInteger
        End Structure
    End Class

    ''' <summary>
    ''' Each call returns 0 when done and a negative value when not; acCanWrite and acCanRead give
    ''' -1 on error and -2 on timeout.
    ''' </summary>
    Public Class AdvCANIO
        Private Class PortState
            Public Name As String
            Public IsOpen As Boolean
            Public Working As Boolean
            Public Setting As AdvCAN.CanStatusPar_t
            Public Received As New Queue(Of canmsg_t)
        End Class

        ' What is set on a port stays while the program runs. Every use of a port holds BusLock,
        ' since a sending thread and the window may use one port at once.
        Private Shared ReadOnly Bus() As PortState = {New PortState With {.Name = "can1"}, New PortState With {.Name = "can2"}}
        Private Shared ReadOnly BusLock As New Object
        Private Shared ReadOnly Rates() As Integer = {20, 50, 100, 125, 250, 500, 800, 1000}
        Private Opened As PortState

        Public Function acCanOpen(ByVal CanPortName As String, ByVal synchronization As Boolean, ByVal MsgNumberOfReadBuffer As Integer, ByVal MsgNumberOfWriteBuffer As Integer) As Integer
            SyncLock BusLock
                acCanClose()
                Opened = Array.Find(Bus, Function(p) p.Name = CanPortName)
                If Opened Is Nothing Then Return -1
                Opened.IsOpen = True
                Return 0
            End SyncLock
        End Function

        Public Function acCanClose() As Integer
            SyncLock BusLock
                If Opened IsNot Nothing Then
                    Opened.IsOpen = False
                    Opened.Working = False
                    Opened.Received.Clear()
                    Opened = Nothing
                    Monitor.PulseAll(BusLock)
                End If
                Return 0
            End SyncLock
        End Function

        Public Function acEnterResetMode() As Integer
            Return EnterMode(False)
        End Function

        Public Function acEnterWorkMode() As Integer
            Return EnterMode(True)
        End Function

        Private Function EnterMode(ByVal working As Boolean) As Integer
            SyncLock BusLock
                If Opened Is Nothing Then Return -1
                Opened.Working = working
                Return 0
            End SyncLock
        End Function

        ''' <summary>
        ''' A setting is taken only while the open port is in reset mode.
        ''' </summary>
        Private Function Change(ByVal apply As Action(Of PortState)) As Integer
            SyncLock BusLock
                If Opened Is Nothing OrElse Opened.Working Then Return -1
                apply(Opened)
                Return 0
            End SyncLock
        End Function

        ''' <param name="BaudRateValue">k bit/s</param>
        Public Function acSetBaud(ByVal BaudRateValue As Integer) As Integer
            If Array.IndexOf(Rates, BaudRateValue) < 0 Then Return -1
            Return Change(Sub(p) p.Setting.baud = BaudRateValue)
        End Function

        ''' <summary>
        ''' The bit timing registers, which give the rate from the controller's 16 MHz clock:
        ''' 8000 k / ((prescaler + 1) * (3 + segment 1 + segment 2)), so 03 1C gives 125 k.
        ''' </summary>
        Public Function acSetBaudRegister(ByVal Btr0 As Byte, ByVal Btr1 As Byte) As Integer
            Return Change(Sub(p) p.Setting.baud = 8000 \ (((Btr0 And &H3F) + 1) * (3 + (Btr1 And &HF) + ((Btr1 >> 4) And 7))))
        End Function

        ''' <param name="ReadTimeOutValue">ms; 0 waits without end</param>
        Public Function acSetTimeOut(ByVal WriteTimeOutValue As UInteger, ByVal ReadTimeOutValue As UInteger) As Integer
            Return Change(Sub(p)
                              p.Setting.writetimeout = WriteTimeOutValue
                              p.Setting.readtimeout = ReadTimeOutValue
                          End Sub)
        End Function

        Public Function acSetAcceptanceFilterMode(ByVal FilterMode As Integer) As Integer
            Return Change(Sub(p) p.Setting.acceptancemode = FilterMode)
        End Function

        Public Function acSetAcceptanceFilterMask(ByVal Mask As Integer) As Integer
            Return Change(Sub(p) p.Setting.acceptancemask = Mask)
        End Function

        Public Function acSetAcceptanceFilterCode(ByVal Code As Integer) As Integer
            Return Change(Sub(p) p.Setting.acceptancecode = Code)
        End Function

        ''' <summary>
        ''' What was set on the open port; status is 0 in work mode and 1 in reset mode.
        ''' </summary>
        Public Function acGetStatus(ByRef CanStatus As AdvCAN.CanStatusPar_t) As Integer
            SyncLock BusLock
                If Opened Is Nothing Then Return -1
                CanStatus = Opened.Setting
                CanStatus.status = If(Opened.Working, 0, 1)
                Return 0
            End SyncLock
        End Function

        ''' <summary>
        ''' Hands a copy of each frame to the other open port.
        ''' </summary>
        Public Function acCanWrite(ByVal msgWrite() As canmsg_t, ByVal nWriteCount As Integer, ByRef pulNumberofWritten As Integer) As Integer
            SyncLock BusLock
                pulNumberofWritten = 0
                If Opened Is Nothing OrElse Not Opened.Working Then Return -1
                For Each other As PortState In Bus
                    If other IsNot Opened AndAlso other.IsOpen Then
                        For i As Integer = 0 To nWriteCount - 1
                            Dim frame As canmsg_t = msgWrite(i)
                            If frame.data IsNot Nothing Then frame.data = frame.data.Clone()
                            other.Received.Enqueue(frame)
                        Next
                    End If
                Next
                pulNumberofWritten = nWriteCount
                Monitor.PulseAll(BusLock)
                Return 0
            End SyncLock
        End Function

        ''' <summary>
        ''' Waits for a frame on the open port until the read timeout has passed, then takes up
        ''' to nReadCount of those waiting.
        ''' </summary>
        Public Function acCanRead(ByVal msgRead() As canmsg_t, ByVal nReadCount As Integer, ByRef pulNumberofRead As Integer) As Integer
            SyncLock BusLock
                pulNumberofRead = 0
                Dim port As PortState = Opened
                Dim waited As Stopwatch = Stopwatch.StartNew()
                Do
                    If port Is Nothing OrElse Not port.IsOpen OrElse Not port.Working Then Return -1
                    If port.Received.Count > 0 Then Exit Do
                    Dim left As Long = port.Setting.readtimeout - waited.ElapsedMilliseconds
                    If port.Setting.readtimeout = 0 Then
                        left = Timeout.Infinite
                    ElseIf left <= 0 Then
                        Return -2
                    End If
                    Monitor.Wait(BusLock, CInt(left))
                Loop
                Do While pulNumberofRead < nReadCount AndAlso port.Received.Count > 0
                    msgRead(pulNumberofRead) = port.Received.Dequeue()
                    pulNumberofRead += 1
                Loop
                Return 0
            End SyncLock
        End Function
    End Class

End Namespace
