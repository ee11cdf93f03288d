' Each test drives a form as its program does: show it so Load fills the lists, set its
' controls, click its button, and pump messages while CAN Send's thread works. Frames sent on
' can1 are read back on can2 of the card's stand-in.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a fresh instance, so can2 is opened here for one test and closed again in
''' Dispose; the form under test sends on can1, and frames written there are queued on this port.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected ReadOnly Can2 As New AdvCANIO
    Protected Form As Form

    ''' <summary>
    ''' Timeouts are set between reset and work mode because a setting is refused while the port
    ''' works; with a 3000 ms read timeout, ReadFrame fails within 3 s if no frame has arrived.
    ''' </summary>
    Protected Sub New()
        Can2.acCanOpen("can2", True, 1, 1)
        Can2.acEnterResetMode()
        Can2.acSetTimeOut(3000, 3000)
        Can2.acEnterWorkMode()
    End Sub

    ''' <summary>
    ''' The form's control of that name, late bound.
    ''' </summary>
    Protected Function Find(ByVal name As String) As Object
        Return Form.Controls(name)
    End Function

    ''' <param name="settings">pairs of a control's name and the text it is set to</param>
    Protected Sub Show(ByVal shown As Form, ByVal ParamArray settings() As String)
        Form = shown
        Form.Show()
        ' Settings are taken in pairs after Show, so they replace whatever Load put in the
        ' controls; ("BaudRate", "250") sets the BaudRate control's Text to "250".
        For i As Integer = 0 To settings.Length - 1 Step 2
            Find(settings(i)).Text = settings(i + 1)
        Next
    End Sub

    Protected Function Items() As String()
        ' can_send lists its messages in ShowStatus and the configure form lists them in
        ' CanPortStatus, so one helper serves both test classes.
        Return Enumerable.Cast(Of String)(Find(If(TypeOf Form Is Can_Send.can_send, "ShowStatus", "CanPortStatus")).Items).ToArray()
    End Function

    Protected Function PumpUntil(ByVal done As Func(Of Boolean)) As Boolean
        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' DoEvents lets the form handle the updates that the sending thread posts; after 10 s the
        ' loop gives up and returns the last check for the caller to assert.
        Do Until done() OrElse waited.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Protected Function ReadFrame() As canmsg_t
        ' A result of 0 means a frame arrived within the read timeout; -2 means none came.
        Dim frames(0) As canmsg_t, read As Integer
        Assert.Equal(0, Can2.acCanRead(frames, 1, read))
        Return frames(0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing can2 clears its queue, so frames left unread cannot reach the next test.
        If Form IsNot Nothing Then Form.Dispose()
        Can2.acCanClose()
    End Sub
End Class

Public Class CanSendTests
    Inherits FormTest

    Private Sub StartStop()
        Find("StartStop").PerformClick()
    End Sub

    ''' <summary>
    ''' The newest message sits at index 0, so the wait for "Stop write!" there means the run has
    ''' ended after at least the given number of packages.
    ''' </summary>
    Private Sub StopAfter(ByVal packages As Integer)
        Assert.Equal("Stop", Find("StartStop").Text)
        Assert.True(PumpUntil(Function() Items().Length >= packages))
        StartStop()
        Assert.True(PumpUntil(Function() Items()(0) = "Stop write!"))
        Assert.Equal("Start", Find("StartStop").Text)
    End Sub

    <Fact>
    Public Sub StandardRateSendsNumberedPackagesToTheOtherPort()
        Show(New Can_Send.can_send)
        StartStop()
        StopAfter(12)
        Dim list As String() = Items()
        ' Because the newest message comes first, Package 1 is the last entry, and Package 12 lies
        ' 12 entries from the end.
        Assert.Equal("Package 1 sending ok!", list(list.Length - 1))
        Assert.Equal("Package 12 sending ok!", list(list.Length - 12))
        ' Frames are queued in order, so after this read and 11 more, the frame checked below
        ' belongs to package 12.
        Dim frame As canmsg_t = ReadFrame()
        For i As Integer = 2 To 12
            frame = ReadFrame()
        Next
        Assert.Equal(0, frame.flags And 1)
        Assert.Equal(2, frame.length)
        Assert.Equal(New Byte() {1, 2}, frame.data.Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub RtrSendsRemoteFrames()
        Show(New Can_Send.can_send)
        Find("RTR").Checked = True
        StartStop()
        StopAfter(2)
        Dim frame As canmsg_t = ReadFrame()
        ' A remote frame carries bit 0 of flags and no data bytes.
        Assert.Equal(1, frame.flags And 1)
        Assert.Equal(0, frame.length)
    End Sub

    <Fact>
    Public Sub CustomBtrStartsOnlyWithHexValues()
        Show(New Can_Send.can_send)
        ' The first run uses the BTR values that Load filled in; only afterwards is BTR0 replaced
        ' with text that is not hex.
        Find("RadioButton1").Checked = True
        StartStop()
        StopAfter(1)
        Assert.Contains("Package 1 sending ok!", Items())
        Find("BTR0").Text = "zz"
        StartStop()
        Assert.Equal("Invalid BTR value!", Items()(0))
        Assert.Equal("Start", Find("StartStop").Text)
    End Sub

    <Fact>
    Public Sub StartRightAfterStopSendsOneNumberedRun()
        Show(New Can_Send.can_send)
        StartStop()
        Assert.True(PumpUntil(Function() Items().Length >= 2))
        ' Start follows Stop after a single DoEvents, so the earlier run may still be ending.
        StartStop()
        Application.DoEvents()
        StartStop()
        StopAfter(6)
        Dim list As String() = Items()
        ' With 7 entries, list(1) must be Package 6 and list(6) must be Package 1, so everything
        ' below "Stop write!" is one run counted from 1.
        For i As Integer = 1 To list.Length - 1
            Assert.Equal("Package " & (list.Length - i) & " sending ok!", list(i))
        Next
    End Sub

    <Theory>
    <InlineData("CanPort", "can9", "Failed to open the CAN port, please check the CAN port name!")>
    <InlineData("BaudRate", "300", "Failed to set baud rate!")>
    Public Sub SettingsTheCardRefusesLeaveStart(ByVal control As String, ByVal text As String, ByVal message As String)
        ' acCanOpen finds no port named can9, and acSetBaud refuses 300 because it is not a listed
        ' rate; either way, only the message is listed.
        Show(New Can_Send.can_send, control, text)
        StartStop()
        Assert.Equal({message}, Items())
        Assert.Equal("Start", Find("StartStop").Text)
    End Sub
End Class

Public Class CanConfigureTests
    Inherits FormTest

    <Fact>
    Public Sub ConfigureListsTheStatusThatWasSet()
        ' The mask "0000FFFF" comes back as "FFFF H", and status 0 shows that the port was left in
        ' work mode.
        Show(New can_configure.can_configure, "BaudRate", "250", "AcceptanceFilterMode", "Dual", "MaskCode", "0000FFFF",
             "AccCode", "12AB", "WriteTimeOut", "100", "ReadTimeOut", "0")
        Find("Config").PerformClick()
        Assert.Equal({"CAN port configured successfully!", "Baud rate:250 k", "Acceptance filter mode :Dual",
                      "Acceptance code :12AB H", "Acceptance mask:FFFF H", "Self reception:0", "Read timeOut: 0 ms",
                      "Write timeOut:100 ms", "CAN controller status:0"}, Items())
    End Sub

    <Theory>
    <InlineData("MaskCode", "12G4", "Invalid  acceptance mask value!")>
    <InlineData("AccCode", "xyz", "Invalid  acceptance code value!")>
    <InlineData("WriteTimeOut", "abc", "Invalid  WriteTimeOut value!")>
    <InlineData("CanPort", "can9", "Failed to open the CAN port, please check the CAN port name!")>
    Public Sub RefusedSettingsListTheirOwnMessage(ByVal control As String, ByVal text As String, ByVal message As String)
        Show(New can_configure.can_configure, control, text)
        Find("Config").PerformClick()
        Assert.Equal({message}, Items())
    End Sub
End Class
