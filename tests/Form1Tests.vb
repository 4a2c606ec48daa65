<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test for each use of the window, then the rules they rest on, each through Form1 and the
''' stand-in meter (power -12.30 dBm; wavelengths 1310, 1550, 1490 and 1270 active).
''' </summary>
Public Class Form1Tests

    <Fact>
    Sub StartListsPortsAtSmallHeight()
        ' Session starts stubs/meter.sh with power -12.30 on a new /dev/ttyUSB port. The number
        ' goes up by one for each session, starting at 21, so tests never share a port. Session
        ' waits until that path exists before it creates the form.
        Using s As New Session("PM215E")
            ' 188 is the collapsed height. MoreAndLessResizeWindow expects Button3 to switch
            ' between 188 and 850.
            Assert.Equal(188, s.Form.Height)
            Assert.Contains(s.Port, s.Form.PortComboBox.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Sub ConnectShowsModelWavelengthAndMode()
        Using s As New Session("PM215E")
            ' Connect only selects the port in the combo box. Every assertion after it expects
            ' that selection alone to open the port, query the meter and start polling.
            s.Connect()
            ' The meter answers "n" with the model, a tab and a serial number. The expected label
            ' has three spaces after the model where the reply had the tab.
            Assert.StartsWith("PM215E   SN", s.Form.LabelDevice.Text)
            ' The meter starts at index 0 of its wavelength table, whose label is "1310".
            Assert.Equal("1310 nm", s.Form.LabelLam.Text)
            Assert.Equal("dBm", s.Form.LabelDBM.Text)
            Assert.Equal("Wavelength", s.Form.Button1.Text)
            Assert.False(s.Form.PortComboBox.Enabled)
            Assert.True(s.Form.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Sub ConnectRefusesForeignDeviceAndReportsOpenFailure()
        ' PM100 is none of the three accepted model words, so the "n" reply names a foreign
        ' device. The form is expected to close the port again and leave the list usable.
        Using s As New Session("PM100")
            s.Connect()
            Assert.Equal("No device connected", s.Form.LabelDevice.Text)
            Assert.False(s.Form.SerialPort1.IsOpen)
            Assert.True(s.Form.PortComboBox.Enabled)
        End Using
        Using s As New Session("PM215E")
            ' Unplug kills the script and so removes the pseudo-terminal before Connect. The box
            ' text is only checked to be non-empty; its wording is not fixed here.
            s.Unplug()
            Assert.NotEmpty(Session.Box(AddressOf s.Connect))
            Assert.False(s.Form.SerialPort1.IsOpen)
            Assert.False(s.Form.Button1.Enabled)
        End Using
    End Sub

    <Fact>
    Sub LiveReadingUpdatesAndStopsOnClosedPort()
        Using s As New Session("PM215E")
            s.Connect()
            ' 800 ms of pumping lets Timer1 tick. In absolute mode "v" returns the power with two
            ' decimals, so -12.3 becomes "-12.30".
            Session.Pump(800)
            Assert.Equal("-12.30", s.Form.LabelVal.Text)
            ' The port is closed behind the form, so the next poll must fail. Box returns the text
            ' of the message box that the failure opens.
            s.Form.SerialPort1.Close()
            Assert.Equal("Communication error", Session.Box(Sub() Session.Pump(800)))
            Assert.False(s.Form.Timer1.Enabled)
            Assert.False(s.Form.Button1.Enabled)
            Assert.False(s.Form.ButtonAdd.Enabled)
        End Using
    End Sub

    <Fact>
    Sub RefreshPortsClosesAndUnlocksList()
        Using s As New Session("PM215E")
            s.Connect()
            s.Form.ButtonPorts.PerformClick()
            Assert.False(s.Form.Timer1.Enabled)
            Assert.False(s.Form.SerialPort1.IsOpen)
            Assert.Equal("No device connected", s.Form.LabelDevice.Text)
            Assert.True(s.Form.PortComboBox.Enabled)
            Assert.Contains(s.Port, s.Form.PortComboBox.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Sub WavelengthStepsToNextActive()
        Using s As New Session("PM215E")
            s.Connect()
            ' The active indices are 0, 1, 3 and 8. Each "1" in absolute mode scans forward modulo
            ' 24 to the next active index: 0 to 1 (1550), then 1 to 3 (1490). A third step would
            ' reach 8 (1270), and a fourth would wrap back to 0.
            s.Form.Button1.PerformClick()
            Assert.Equal("1550 nm", s.Form.LabelLam.Text)
            s.Form.Button1.PerformClick()
            Assert.Equal("1490 nm", s.Form.LabelLam.Text)
        End Using
    End Sub

    <Fact>
    Sub RelativeTakesReferenceOnPpm212()
        ' PPM212 uses "3" as its mode command, as PM215E does; only OFT820N uses "2".
        Using s As New Session("PPM212")
            s.Connect()
            Assert.StartsWith("PPM212", s.Form.LabelDevice.Text)
            ' On the first mode command in absolute mode, the meter turns relative and takes the
            ' present -12.30 as its reference. After that, "r" returns "-12.30" and "v" returns
            ' power minus reference, which is "0.00".
            s.Form.Button2.PerformClick()
            Assert.Equal("dB", s.Form.LabelDBM.Text)
            Assert.Equal("-12.30dBm", s.Form.LabelRef.Text)
            Assert.Equal("Absolute(dBm)", s.Form.Button1.Text)
            Session.Pump(800)
            Assert.Equal("0.00", s.Form.LabelVal.Text)
        End Using
    End Sub

    ''' <summary>Relative mode on OFT820N ("2"): confirm, cancel, back to absolute, and the mode read at connect.</summary>
    <Fact>
    Sub NewReferenceConfirmCancelAndModeFromReply()
        Using s As New Session("OFT820N")
            s.Connect()
            ' Each mode command the meter receives in relative mode toggles pending, so the second
            ' and third clicks open and cancel a new reference. After the fourth click, a "1" with
            ' pending set takes the reference again and clears pending. The meter stays relative
            ' throughout.
            s.Form.Button2.PerformClick()
            Assert.Equal("Set new reference", s.Form.Button2.Text)
            s.Form.Button2.PerformClick()
            Assert.Equal("Confirm new reference", s.Form.Labelmsg.Text)
            Assert.Equal("Yes", s.Form.Button1.Text)
            s.Form.Button2.PerformClick()
            Assert.Equal("Set new reference", s.Form.Button2.Text)
            Assert.Equal("dB", s.Form.LabelDBM.Text)
            s.Form.Button2.PerformClick()
            s.Form.Button1.PerformClick()
            Assert.Equal("", s.Form.Labelmsg.Text)
            Assert.Equal("dB", s.Form.LabelDBM.Text)
            ' The meter process keeps its relative state across the refresh. On reconnect, "r"
            ' answers "-12.30" instead of the three-character "0", and the form is expected to
            ' come back in relative mode from that reply alone.
            s.Form.ButtonPorts.PerformClick()
            s.Connect()
            Assert.Equal("-12.30dBm", s.Form.LabelRef.Text)
            Assert.Equal("Set new reference", s.Form.Button2.Text)
            ' A "1" in relative mode with pending clear returns the meter to absolute.
            s.Form.Button1.PerformClick()
            Assert.Equal("dBm", s.Form.LabelDBM.Text)
            Assert.Equal("", s.Form.LabelRef.Text)
            Assert.Equal("Relative(dB)", s.Form.Button2.Text)
        End Using
    End Sub

    <Fact>
    Sub MoreAndLessResizeWindow()
        Using s As New Session("PM215E")
            s.Connect()
            s.Form.Button3.PerformClick()
            Assert.Equal(850, s.Form.Height)
            s.Form.Button3.PerformClick()
            Assert.Equal(188, s.Form.Height)
        End Using
    End Sub

    <Fact>
    Sub InfoShowsCalibrationVersionAndWavelengthList()
        Using s As New Session("PM215E")
            s.Connect()
            ' "i" returns "2.07", a tab and "HW 1.3", which the form is expected to show with two
            ' spaces in place of the tab. CheckBoxN mirrors index N-1 of the "L" list. CheckBox1
            ' is 1310 (active), CheckBox5 is 1625 (inactive), CheckBox9 is 1270 (active), and
            ' CheckBox3 sits on a "----" entry, so it is hidden.
            s.Form.Button4.PerformClick()
            Assert.Equal("Calibrated at " & vbNewLine & "1310, 1550nm", s.Form.LabelCal.Text)
            Assert.Equal("Version 2.07  HW 1.3", s.Form.LabelInfo.Text)
            Assert.True(s.Form.GroupBox1.Visible)
            Assert.Equal("1310", s.Form.CheckBox1.Text)
            Assert.True(s.Form.CheckBox1.Checked)
            Assert.False(s.Form.CheckBox5.Checked)
            Assert.True(s.Form.CheckBox9.Checked)
            Assert.False(s.Form.CheckBox3.Visible)
            Assert.True(s.Form.Timer1.Enabled)
            s.Form.Button4.PerformClick()
            Assert.False(s.Form.GroupBox1.Visible)
            Assert.True(s.Form.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Sub InfoOnPpm212SaysFixedWavelengthsAndGoesOnPolling()
        Using s As New Session("PPM212")
            s.Connect()
            ' Box returns the message shown for a fixed-wavelength model. The test expects polling
            ' to continue afterwards.
            Dim message As String = Session.Box(AddressOf s.Form.Button4.PerformClick)
            Assert.Equal("Connected device has fixed wavelengths." & vbNewLine & "Calibrated at " & vbNewLine & "1310, 1550nm", message)
            Assert.True(s.Form.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Sub SaveWavelengthsSendsThreeMasksAndRefusesEmpty()
        Using s As New Session("OFT820N")
            s.Connect()
            s.Form.Button4.PerformClick()
            Dim boxes As CheckBox() = s.Form.GroupBox1.Controls.OfType(Of CheckBox)().ToArray()
            For Each box As CheckBox In boxes
                box.Checked = False
            Next
            ' With no box checked, saving is refused before anything is sent.
            Assert.Equal("Select wavelength", Session.Box(AddressOf s.Form.ButtonSaveWList.PerformClick))
            ' For "S" the meter subtracts 17 from the group byte and applies one mask bit per
            ' index, eight indices per group. CheckBox2 and CheckBox5 are indices 1 and 4: group
            ' byte 17 with mask 18. CheckBox10 is index 9: group byte 18 with mask 2. CheckBox17
            ' is index 16: group byte 19 with mask 1.
            s.Form.CheckBox2.Checked = True
            s.Form.CheckBox5.Checked = True
            s.Form.CheckBox10.Checked = True
            s.Form.CheckBox17.Checked = True
            s.Form.ButtonSaveWList.PerformClick()
            Assert.Equal({"CheckBox10", "CheckBox17", "CheckBox2", "CheckBox5"},
                         boxes.Where(Function(b) b.Checked).Select(Function(b) b.Name).OrderBy(Function(n) n).ToArray())
        End Using
    End Sub

    <Fact>
    Sub OneRecordAppendsLastReading()
        Using s As New Session("PM215E")
            s.Connect()
            ' The first record comes before any poll, so its value column is empty. The second,
            ' taken after pumping, holds -12.30. Each record starts with a new line and ends with
            ' a tab.
            s.Form.ButtonAdd.PerformClick()
            Session.Pump(800)
            s.Form.ButtonAdd.PerformClick()
            Assert.Equal(vbNewLine & vbTab & "1310 nm" & vbTab & vbTab & "dBm" & vbTab &
                         vbNewLine & vbTab & "1310 nm" & vbTab & "-12.30" & vbTab & "dBm" & vbTab, s.Form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Sub RecordingLogsTimedLinesAndRefusesBadInterval()
        Using s As New Session("PM215E")
            s.Connect()
            ' "abc" is not a number and "0" is not above zero. Both are refused, and Timer2 stays
            ' off.
            For Each bad As String In {"abc", "0"}
                s.Form.TextBoxMs.Text = bad
                Assert.Equal("Interval must be a number bigger than 0", Session.Box(AddressOf s.Form.ButtonMntr.PerformClick))
                Assert.False(s.Form.Timer2.Enabled)
            Next
            s.Form.TextBoxMs.Text = "1"
            s.Form.ButtonMntr.PerformClick()
            Assert.Equal("Stop recording", s.Form.ButtonMntr.Text)
            Session.Pump(1600)
            ' Timed lines end with a new line, unlike single records, which start with one.
            ' Contains checks only one such line, because the count depends on timing.
            Assert.Contains(vbTab & "1310 nm" & vbTab & "-12.30" & vbTab & "dBm" & vbNewLine, s.Form.TextBox1.Text)
            s.Form.ButtonMntr.PerformClick()
            Assert.False(s.Form.Timer2.Enabled)
        End Using
    End Sub

    <Fact>
    Sub ClearAsksBeforeEmptyingLog()
        Using s As New Session("PM215E")
            s.Form.TextBox1.Text = "kept"
            ' Answering No must leave the text; answering Yes empties it.
            Assert.Equal("Delete content?", Session.Box(AddressOf s.Form.ButtonDel.PerformClick, DialogResult.No))
            Assert.Equal("kept", s.Form.TextBox1.Text)
            Session.Box(AddressOf s.Form.ButtonDel.PerformClick, DialogResult.Yes)
            Assert.Equal("", s.Form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Sub SaveLogWritesFile()
        Using s As New Session("PM215E")
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
            s.Form.TextBox1.Text = "1310 nm" & vbTab & "-12.30"
            ' FileBox types the path into the save dialog and returns the name the dialog first
            ' offered. That name must start with the model and contain no colon.
            Dim offered As String = Session.FileBox(AddressOf s.Form.ButtonSave.PerformClick, s.Form.SaveFileDialog1, path)
            Assert.StartsWith("PM215E ", offered)
            Assert.DoesNotContain(":", offered)
            Assert.Equal("1310 nm" & vbTab & "-12.30", IO.File.ReadAllText(path))
        End Using
    End Sub

    ''' <summary>Writes a firmware file: first byte, second header byte, then the given number of bytes.</summary>
    Shared Function Firmware(first As Byte, body As Integer) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".fpg")
        ' An array bound of body+1 gives body+2 bytes: the first byte, a zero second header byte,
        ' then body zero bytes.
        Dim bytes(body + 1) As Byte
        bytes(0) = first
        IO.File.WriteAllBytes(path, bytes)
        Return path
    End Function

    <Fact>
    Sub SelectFirmwareChecksHeaderAndBlocks()
        Using s As New Session("PM215E")
            s.Connect()
            s.Form.Button4.PerformClick()
            ' A first byte of 0x00 fails the header check. A body of 129 bytes is not a whole
            ' number of 64-byte blocks, while 128 is two blocks.
            For Each bad As String In {Firmware(&H0, 128), Firmware(&HAB, 129)}
                Dim message As String = Nothing
                Session.FileBox(Sub() message = Session.Box(AddressOf s.Form.ButtonSelFW.PerformClick), s.Form.OpenFileDialog1, bad)
                Assert.Equal("NOT Compatible File", message)
                Assert.False(s.Form.ButtonUpg.Enabled)
            Next
            Dim good As String = Firmware(&HAB, 128)
            Session.FileBox(AddressOf s.Form.ButtonSelFW.PerformClick, s.Form.OpenFileDialog1, good)
            Assert.Equal(IO.Path.GetFileNameWithoutExtension(good), s.Form.Labelfwfile.Text)
            Assert.True(s.Form.ButtonUpg.Enabled)
        End Using
    End Sub

    <Fact>
    Sub UpgradeSendsBlocksAndClosesPort()
        Using s As New Session("PM215E")
            s.Connect()
            s.Form.Button4.PerformClick()
            ' The meter enters firmware mode on AB and sets received to -1. The header byte brings
            ' it to 0, and each 64 further bytes earn a ">". So 192 bytes give three
            ' acknowledgements.
            Session.FileBox(AddressOf s.Form.ButtonSelFW.PerformClick, s.Form.OpenFileDialog1, Firmware(&HAB, 192))
            Assert.Equal("Firmware upgraded, OFF-ON device, then Refresh ComPorts", Session.Box(AddressOf s.Form.ButtonUpg.PerformClick))
            Assert.False(s.Form.SerialPort1.IsOpen)
            Assert.Equal("No File Selected", s.Form.Labelfwfile.Text)
        End Using
    End Sub

    <Fact>
    Sub UpgradeWithoutAckIsRefused()
        Using s As New Session("PM215E")
            s.Connect()
            s.Form.Button4.PerformClick()
            Session.FileBox(AddressOf s.Form.ButtonSelFW.PerformClick, s.Form.OpenFileDialog1, Firmware(&HAB, 128))
            ' While the meter is stopped, no ">" can arrive, so the upgrade must be refused. The
            ' port is expected to stay open afterwards and the upgrade button disabled.
            s.Signal("STOP")
            Assert.Equal("Not Compatible Device..", Session.Box(AddressOf s.Form.ButtonUpg.PerformClick))
            s.Signal("CONT")
            Assert.True(s.Form.SerialPort1.IsOpen)
            Assert.False(s.Form.ButtonUpg.Enabled)
        End Using
    End Sub

    <Fact>
    Sub UploadMemoryAppendsStoredLines()
        Dim memory As String = IO.Path.GetTempFileName()
        ' "u" sends each stored line followed by CRLF, then "end". The log is expected to hold the
        ' lines without "end".
        IO.File.WriteAllLines(memory, {"12:00:01 1310 -12.31", "12:00:02 1550 -14.02"})
        Using s As New Session("PM215E", memory)
            s.Connect()
            s.Form.Button5.PerformClick()
            Assert.Equal("12:00:01 1310 -12.31" & vbCrLf & "12:00:02 1550 -14.02" & vbCrLf, s.Form.TextBox1.Text)
            Assert.True(s.Form.Timer1.Enabled)
            s.Form.TextBox1.Text = ""
            ' With the meter stopped for four seconds, "u" gets no reply. The log must stay empty
            ' and polling must go on. Waiting on wake makes sure CONT has been sent before the
            ' session is disposed.
            s.Signal("STOP")
            Dim wake As Threading.Tasks.Task = Threading.Tasks.Task.Delay(4000).ContinueWith(Sub(t) s.Signal("CONT"))
            s.Form.Button5.PerformClick()
            Assert.Equal("", s.Form.TextBox1.Text)
            Assert.True(s.Form.Timer1.Enabled)
            wake.Wait()
        End Using
    End Sub
End Class
