'Form1's jobs on the D2XX stand-in (stubs/ftd2xx.c), as a user meets them: the form shown, its
'buttons clicked and its timer ticking, with each message box that a path shows noted and closed.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own pair of temp files, deleted in Dispose: DeviceFile holds one
    ''' "serial description" line per device plus a "pins N" line, and LogFile gets one line per
    ''' driver call.
    ''' </summary>
    Private ReadOnly DeviceFile As String = Path.GetTempFileName()
    Private ReadOnly LogFile As String = Path.GetTempFileName()
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Message boxes are modal, so a PerformClick that shows one blocks until this timer, ticking
    ''' inside the box's own message loop, closes it.
    ''' </summary>
    Private WithEvents Closer As New Timer With {.Interval = 100}

    'Mono's message box keeps its text in msgbox_text. A form that shows box after box is closed too.
    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        ' Any open form other than Form1 counts as a message box; ToList copies the list first
        ' because closing a box changes OpenForms.
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is Form1).ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
        If Messages.Count > 10 Then Application.OpenForms.OfType(Of Form1)().ToList().ForEach(Sub(f) f.Close())
    End Sub

    ''' <summary>
    ''' Form timers tick only while messages are pumped on this thread, so waits loop on DoEvents
    ''' instead of one long Sleep.
    ''' </summary>
    Private Sub Pump(milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    'Form1 shown with the given device file, and Device List clicked.
    Private Function Listed(ParamArray lines As String()) As Form1
        Environment.SetEnvironmentVariable("FTD2XX_STUB", DeviceFile)
        Environment.SetEnvironmentVariable("FTD2XX_STUB_LOG", LogFile)
        File.WriteAllLines(DeviceFile, lines)
        ' The closer starts before the click because Button1's handler can show a box at once, as
        ' it does with no devices.
        Closer.Start()
        Dim form As New Form1
        form.Show()
        form.Button1.PerformClick()
        Pump(100)
        Return form
    End Function

    'The driver calls after the device list, less the timer's reads, with the opened chip's handle as H.
    Private Function Calls() As String()
        Dim lines = File.ReadAllLines(LogFile).Where(Function(l) Not l.StartsWith("FT_ListDevices") AndAlso Not l.StartsWith("FT_GetBitMode")).ToArray()
        ' For a line such as "FT_Open index=1 handle=0x10 -> 0" the group captures 0x10, which the
        ' next step turns into H in every line.
        Dim opened = Text.RegularExpressions.Regex.Match(String.Join(" ", lines), "FT_Open \S+ handle=(\S+)").Groups(1).Value
        ' The empty check is needed because String.Replace throws on an empty search string, as
        ' happens when the open failed.
        Return lines.Select(Function(l) If(opened = "", l, l.Replace(opened, "H"))).ToArray()
    End Function

    <Fact>
    Public Sub DeviceListShowsEachDeviceAndEnablesRead()
        ' The "pins 0" line is not a device, so only two entries appear, numbered from 1.
        Dim form = Listed("FT1 Chip One", "FT2 Second Chip", "pins 0")
        Assert.Equal({"1 --- FT1 --- Chip One", "2 --- FT2 --- Second Chip"}, form.ComboBox1.Items.Cast(Of String)())
        Assert.Equal("1 --- FT1 --- Chip One", form.ComboBox1.Text)
        Assert.Equal(Drawing.Color.GreenYellow, form.Label1.BackColor)
        Assert.True(form.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub DeviceListWithNoDevicesSaysSoAndCloses()
        Dim form = Listed()
        Assert.Contains("No Devices Detected", Messages)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ReadOpensTheChosenDeviceWithEveryPinAnInputInBitBangMode()
        Dim form = Listed("FT1 Chip One", "FT2 Second Chip", "pins 0")
        ' The second entry is opened as index 1: the driver's index starts at 0 while the list
        ' numbers from 1.
        form.ComboBox1.SelectedIndex = 1
        form.Button2.PerformClick()
        Assert.Equal({"FT_Open index=1 handle=H -> 0", "FT_Purge handle=H mask=3 -> 0", "FT_SetBitMode handle=H mask=0 mode=1 -> 0"}, Calls())
        Assert.False(form.Button1.Enabled Or form.Button2.Enabled)
        Assert.True(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub ReadOfADeviceThatHasLeftFailsAndChangesNothing()
        Dim form = Listed("FT1 Chip One", "pins 0")
        ' With the device line gone the open returns 2 and logs no handle, so Calls leaves its
        ' lines as logged.
        File.WriteAllLines(DeviceFile, {"pins 0"})
        form.Button2.PerformClick()
        Assert.Equal({"Failed to open device."}, Messages)
        Assert.Equal({"FT_Open index=0 -> 2"}, Calls())
        Assert.True(form.Button1.Enabled And form.Button2.Enabled And Not form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub PinsShowLiveAsTheirRadioButtonsUntilAReadFails()
        Dim form = Listed("FT1 Chip One", "pins 0")
        form.Button2.PerformClick()
        ' Each tuple is the pins value, then the expected RadioButton1 and RadioButton2 states: 3
        ' sets both and 2 only RadioButton2, so RadioButton1 follows bit 0 and RadioButton2 bit 1.
        For Each pins In {(3, True, True), (2, False, True), (0, False, False)}
            File.WriteAllLines(DeviceFile, {"FT1 Chip One", "pins " & pins.Item1})
            Pump(200)
            Assert.Equal((pins.Item2, pins.Item3), (form.RadioButton1.Checked, form.RadioButton2.Checked))
        Next
        File.WriteAllLines(DeviceFile, {"pins 3"})
        Pump(500)
        ' Expecting one "Read Failed" over 500 ms of pumping checks that the failure box is not
        ' repeated.
        Assert.Equal({"Read Failed"}, Messages)
        Assert.False(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub ClosingByButtonOrOtherwiseSetsTheChipBackToMode0()
        For Each closing As Action(Of Form1) In {Sub(f As Form1) f.Button3.PerformClick(), Sub(f As Form1) f.Close()}
            Dim form = Listed("FT1 Chip One", "pins 0")
            form.Button2.PerformClick()
            closing(form)
            Assert.Contains("FT_SetBitMode handle=H mask=0 mode=0 -> 0", Calls())
            Assert.True(form.IsDisposed)
            ' The log is emptied so the second pass's Calls sees only its own open and handle.
            File.WriteAllText(LogFile, "")
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In Application.OpenForms.OfType(Of Form1)().ToList()
            form.Close()
        Next
        Closer.Dispose()
        File.Delete(DeviceFile)
        File.Delete(LogFile)
    End Sub
End Class
