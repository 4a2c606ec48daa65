' Drives a serial-port optical power meter from a WinForms form. Picking a port sends "n" and, if
' the reply starts with one of three accepted model strings, the form reads the wavelength and
' reference, enables the controls and starts Timer1, which polls a reading every 500 ms. Every
' exchange is a one-character command written to SerialPort1, a fixed Thread.Sleep, then
' ReadExisting, so handlers that send their own commands first disable Timer1 and often discard
' the input buffer to keep replies from mixing, then re-enable it. The latest reading is kept in
' returnval, which the add-row button and the Timer2 recorder copy into TextBox1 for saving.
' Further panels list and store the device's wavelength set, upload stored data, and send a
' firmware file in 64-byte blocks, each acknowledged by ">".
Imports System.IO
Imports System.IO.Ports
Imports System.Threading


Public Class Form1
    ''' <summary>
    ''' Port names from the last enumeration; filled at load and again by ButtonPorts.
    ''' </summary>
    Private myPort As Array
    Dim returnList As String
    ''' <summary>
    ''' True while the device reports a reference (relative dB display); set from the length of the
    ''' "r" reply in three places.
    ''' </summary>
    Dim relmode As Boolean
    ''' <summary>
    ''' True between the first Button2 press in relative mode and the following Yes/Cancel press;
    ''' while set, Button2 takes the non-relative branch.
    ''' </summary>
    Dim snrq As Boolean = False
    ''' <summary>
    ''' Tracks whether Button3 has expanded the form to 850 pixels high.
    ''' </summary>
    Dim bigw As Boolean = False
    ''' <summary>
    ''' First seven reply characters of "n"; only the three accepted values keep the port open, so
    ''' the model branches elsewhere always find a match.
    ''' </summary>
    Dim devtype As String
    ''' <summary>
    ''' Latest reading from Timer1, shared with ButtonAdd_Click and Timer2_Tick, which never query
    ''' the device themselves.
    ''' </summary>
    Dim returnval As String = ""
    Dim returnlam As String
    ''' <summary>
    ''' Firmware image as uppercase hex text, two characters per byte; ButtonUpg_Click strips its
    ''' first byte, so a file has to be chosen again before each upgrade.
    ''' </summary>
    Dim FWfile As String
    Dim n As Integer

    Public Delegate Sub SetTextCallBack(ByVal text As String)

    ''' <summary>
    ''' Starts compact (188 px) with every device button disabled; they are enabled only after a
    ''' recognised model answers in PortComboBox_SelectedIndexChanged.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        ButtonMntr.Enabled = False
        ButtonAdd.Enabled = False
        Me.Height = 188
        myPort = IO.Ports.SerialPort.GetPortNames()
        PortComboBox.Items.AddRange(myPort)
    End Sub


    ''' <summary>
    ''' Opens the chosen port and identifies the device. If Open or the write throws, the message is
    ''' shown and returnval2 stays empty, so the length test falls through to Close. An unrecognised
    ''' reply also closes the port but leaves the combo enabled for another choice; a recognised one
    ''' locks the combo until ButtonPorts is pressed.
    ''' </summary>
    Private Sub PortComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortComboBox.SelectedIndexChanged

        Dim returnval2 As String = ""
        Try
            SerialPort1.PortName = PortComboBox.Text
            SerialPort1.Open()
            ' Code page 28591 (ISO-8859-1) maps characters 0–255 to single bytes of the same
            ' value, which the raw ChrW writes in the wavelength and firmware handlers depend on.
            SerialPort1.Encoding = System.Text.Encoding.GetEncoding(28591)
            SerialPort1.Write("n")
            ' No reply framing is used: 200 ms is simply how long the code waits before taking
            ' whatever has arrived.
            Thread.Sleep(200)
            returnval2 = SerialPort1.ReadExisting().Trim()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

        If returnval2.Length > 6 Then
            ' Models are told apart by the first 7 characters of the "n" reply, with a tab turned
            ' into a space. This is why "PM215E " and "PPM212 " keep their trailing space
            ' wherever devtype is compared.
            devtype = returnval2.Substring(0, 7)
            devtype = devtype.Replace(vbTab, " ")
            If devtype = "OFT820N" Or devtype = "PPM212 " Or devtype = "PM215E " Then
                ' Tabs in the full reply are widened to three spaces for the label only; devtype
                ' was already cut from the original text.
                returnval2 = returnval2.Replace(vbTab, "   ")
                LabelDevice.Text = returnval2
                PortComboBox.Enabled = False
                Dim returnval3 As String

                SerialPort1.Write("l")
                Thread.Sleep(200)
                returnval3 = SerialPort1.ReadExisting()
                LabelLam.Text = returnval3.Trim() & " nm"

                Dim returnval4 As String
                SerialPort1.Write("r")
                Thread.Sleep(200)
                returnval4 = SerialPort1.ReadExisting()
                ' A reply of exactly three characters is taken as "no reference", giving absolute
                ' mode; any other length counts as relative and the reply is shown as the
                ' reference in dBm.
                relmode = 1
                If returnval4.Length = 3 Then relmode = 0

                ' In relative mode Button1 switches back to absolute and Button2 sets a new
                ' reference; in absolute mode Button1 reads the wavelength and Button2 goes
                ' relative.
                If relmode Then
                    LabelRef.Text = returnval4.Trim() & "dBm"
                    LabelDBM.Text = "dB"
                    Button1.Text = "Absolute(dBm)"
                    Button2.Text = "Set new reference"
                Else LabelDBM.Text = "dBm"
                    Button1.Text = "Wavelength"
                    Button2.Text = "Relative(dB)"
                End If
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                ButtonMntr.Enabled = True
                ButtonAdd.Enabled = True

                ' Polls twice a second; each tick itself blocks for 200 ms in Thread.Sleep.
                Timer1.Interval = 500

                Timer1.Enabled = True
            Else
                SerialPort1.Close()

            End If
        Else
            SerialPort1.Close()

        End If
    End Sub

    ''' <summary>
    ''' Stops polling and closes the port before re-listing ports, so a device can be reconnected or
    ''' swapped; the device buttons keep their current enabled state.
    ''' </summary>
    Private Sub ButtonPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPorts.Click
        Timer1.Enabled = False
        PortComboBox.Items.Clear()
        SerialPort1.Close()
        LabelDevice.Text = "No device connected"
        myPort = IO.Ports.SerialPort.GetPortNames()
        PortComboBox.Items.AddRange(myPort)
        PortComboBox.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on the form's thread (a Tick handler), so the 200 ms Sleep briefly freezes the UI each
    ''' tick. If the port has closed, both timers stop and the device buttons are disabled until a
    ''' device is connected again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If SerialPort1.IsOpen Then
            Try
                SerialPort1.Write("v")
                Thread.Sleep(200)
                returnval = SerialPort1.ReadExisting()

                ' The untrimmed reply stays in returnval; readers of it call Trim themselves.
                LabelVal.Text = returnval.Trim()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            Timer1.Stop()
            Timer2.Stop()
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            ButtonMntr.Enabled = False
            ButtonAdd.Enabled = False

            MsgBox("Communication error")
        End If

    End Sub

    ''' <summary>
    ''' In absolute mode sends "1" then "l" and shows the returned wavelength. In relative mode
    ''' (including the "Yes" step of a pending new-reference request) sends "1" then "r" and
    ''' recomputes relmode from that reply using the same three-character rule. Either way the
    ''' confirmation prompt and snrq are cleared.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Enabled = False
        ' Drops any partial "v" reply left by Timer1 so ReadExisting returns only this command's
        ' answer.
        SerialPort1.DiscardInBuffer()
        Dim returnval5 As String
        Try

            If Not relmode Then
                SerialPort1.Write("1")
                Thread.Sleep(100)
                SerialPort1.Write("l")
                Thread.Sleep(150)

                returnlam = SerialPort1.ReadExisting()

                LabelLam.Text = returnlam.Trim() & " nm"
            Else
                SerialPort1.Write("1")
                Thread.Sleep(100)
                SerialPort1.Write("r")
                Thread.Sleep(200)
                returnval5 = SerialPort1.ReadExisting()
                relmode = 1
                If returnval5.Length = 3 Then relmode = 0
                If relmode Then
                    LabelRef.Text = returnval5.Trim() & "dBm"
                    LabelDBM.Text = "dB"
                    Button1.Text = "Absolute(dBm)"
                    Button2.Text = "Set new reference"
                Else LabelDBM.Text = "dBm"
                    Button1.Text = "Wavelength"
                    Button2.Text = "Relative(dB)"
                    ' Clears the reference shown in relative mode; the connect handler has no such
                    ' line.
                    LabelRef.Text = ""
                End If
            End If
            Labelmsg.Text = ""
            snrq = False
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Two-step reference change. In relative mode, with no request pending, it sends the model's
    ''' key ("3" or "2"), shows a prompt and relabels the buttons Yes/Cancel. Otherwise, including
    ''' Cancel while a request is pending, it sends the key again, then "r", and rebuilds the
    ''' display from the reply.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim returnvalref As String
        Timer1.Enabled = False
        Thread.Sleep(100)
        SerialPort1.DiscardInBuffer()
        Try
            ' A pending request forces the second branch, so pressing Button2 while it reads
            ' "Cancel" never re-arms the prompt.
            If snrq Then
                relmode = 0
            End If
            If relmode Then

                If devtype = "PPM212 " Then SerialPort1.Write("3")
                If devtype = "PM215E " Then
                    SerialPort1.Write("3")
                End If
                If devtype = "OFT820N" Then SerialPort1.Write("2")
                Labelmsg.Text = "Confirm new reference"

                Button1.Text = "Yes"
                Button2.Text = "Cancel"
                snrq = True
            Else
                snrq = False
                If devtype = "PPM212 " Then SerialPort1.Write("3")
                If devtype = "PM215E " Then
                    SerialPort1.Write("3")
                End If
                If devtype = "OFT820N" Then SerialPort1.Write("2")
                Thread.Sleep(100)
                SerialPort1.Write("r")
                ' Wait after "r" depends on the model: 100, 1800 or 200 ms. Only these three types
                ' keep a port open, so one of the waits always applies.
                If devtype = "PPM212 " Then
                    Thread.Sleep(100)
                ElseIf devtype = "PM215E " Then
                    Thread.Sleep(1800)
                ElseIf devtype = "OFT820N" Then
                    Thread.Sleep(200)
                End If
                returnvalref = SerialPort1.ReadExisting()
                relmode = 1
                ' Same rule as on connect: a three-character reply means absolute mode.
                If returnvalref.Length = 3 Then relmode = 0
                If relmode Then
                    LabelRef.Text = returnvalref.Trim() & "dBm"
                    LabelDBM.Text = "dB"
                    Button1.Text = "Absolute(dBm)"
                    Button2.Text = "Set new reference"
                    Labelmsg.Text = ""
                Else LabelDBM.Text = "dBm"
                    Button1.Text = "Wavelength"
                    Button2.Text = "Relative(dB)"
                    LabelRef.Text = ""
                End If
            End If
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between the compact height (188) and the full panel height (850).
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Not bigw Then
            Me.Height = 850
            bigw = True
            Button3.Text = "<< Less"
        Else
            Me.Height = 188
            bigw = False
            Button3.Text = "More >>"
        End If
    End Sub


    ''' <summary>
    ''' Toggles the wavelength panel. When opening, it queries the calibration code with "C". For
    ''' the two models with selectable wavelengths it also reads version info with "i" and loads the
    ''' wavelength list; the third model only gets a message. The text area, delete, save and upload
    ''' controls are hidden or disabled while the panel is open and restored on close.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Timer1.Enabled = False
        Thread.Sleep(200)

        Try
            If Not GroupBox1.Visible Then
                Dim returnval6 As String
                SerialPort1.Write("C")
                Thread.Sleep(200)
                returnval6 = SerialPort1.ReadExisting().Trim()
                ' Codes "1"–"9" and "a"–"c" map to fixed texts; for example a reply "4" becomes
                ' the 1310/1550 text.
                If returnval6 = "1" Then returnval6 = "Calibrated at " + vbNewLine + "850nm"
                If returnval6 = "2" Then returnval6 = "Calibrated at " + vbNewLine + "1310nm"
                If returnval6 = "3" Then returnval6 = "Calibrated at " + vbNewLine + "1550nm"
                If returnval6 = "4" Then returnval6 = "Calibrated at " + vbNewLine + "1310, 1550nm"
                If returnval6 = "5" Then returnval6 = "Calibrated at " + vbNewLine + "850; 1310, 1550nm"
                If returnval6 = "6" Then returnval6 = "Calibrated at " + vbNewLine + "850, 1310nm"
                If returnval6 = "7" Then returnval6 = "Calibrated at " + vbNewLine + "1490nm"
                If returnval6 = "8" Then returnval6 = "Calibrated at " + vbNewLine + "1310, 1490, 1550nm"
                If returnval6 = "9" Then returnval6 = "Calibrated at " + vbNewLine + "850, 1310, 1490, 1550nm"
                If returnval6 = "a" Then returnval6 = "Calibrated at " + vbNewLine + "1550, 1610nm"
                If returnval6 = "b" Then returnval6 = "Calibrated at " + vbNewLine + "1270, 1330nm"
                If returnval6 = "c" Then returnval6 = "Calibrated at " + vbNewLine + "850, 880, 910, 940nm"
                ' Mapped texts are all longer than 4 characters, so this clears only an unmatched
                ' reply under 5 characters; the label then keeps its previous text.
                If returnval6.Length < 5 Then returnval6 = ""

                If devtype = "PM215E " Or devtype = "OFT820N" Then
                    Dim returnval7 As String
                    SerialPort1.Write("i")
                    Thread.Sleep(200)
                    returnval7 = SerialPort1.ReadExisting().Trim()
                    returnval7 = returnval7.Replace(vbTab, "  ")
                    LabelInfo.Text = "Version " & returnval7
                    TextBox1.Visible = False
                    ButtonDel.Enabled = False
                    ButtonSave.Enabled = False
                    GroupBox1.Visible = True
                    GroupBox2.Visible = True
                    LabelCal.Visible = True
                    LabelInfo.Visible = True
                    Button5.Enabled = False
                    ' ListLam throws if the "L" reply is too short, and the Catch below then shows
                    ' the message, so Timer1 is left disabled.
                    ListLam()
                    If returnval6 <> "" Then LabelCal.Text = returnval6

                Else
                    MsgBox("Connected device has fixed wavelengths." & vbNewLine & returnval6)
                End If


            Else
                TextBox1.Visible = True
                ButtonDel.Enabled = True
                ButtonSave.Enabled = True
                GroupBox1.Visible = False
                GroupBox2.Visible = False
                LabelCal.Visible = False
                LabelInfo.Visible = False
                Button5.Enabled = True

            End If
            Timer1.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the "L" reply as 24 fixed 8-character records after Trim: the 4-character label sits
    ''' at 8·i and the selected flag at 8·i + 5. For example, record 2 gives its label from
    ''' characters 8–11 and its flag from character 13. The last flag is at 189, so the trimmed
    ''' reply needs at least 190 characters or Substring throws. Leading whitespace is removed by
    ''' Trim, so offsets count from the first visible character.
    ''' </summary>
    Private Sub ListLam()

        SerialPort1.DiscardInBuffer()
        SerialPort1.Write("L")
        ' 800 ms allows for this longer reply; anything arriving later is dropped by the
        ' DiscardInBuffer at the end.
        Thread.Sleep(800)
        Dim retstr As String = SerialPort1.ReadExisting().Trim

        CheckBox1.Text = retstr.Substring(0, 4)
        CheckBox2.Text = retstr.Substring(8, 4)
        CheckBox3.Text = retstr.Substring(16, 4)
        CheckBox4.Text = retstr.Substring(24, 4)
        CheckBox5.Text = retstr.Substring(32, 4)
        CheckBox6.Text = retstr.Substring(40, 4)
        CheckBox7.Text = retstr.Substring(48, 4)
        CheckBox8.Text = retstr.Substring(56, 4)
        CheckBox9.Text = retstr.Substring(64, 4)
        CheckBox10.Text = retstr.Substring(72, 4)
        CheckBox11.Text = retstr.Substring(80, 4)
        CheckBox12.Text = retstr.Substring(88, 4)
        CheckBox13.Text = retstr.Substring(96, 4)
        CheckBox14.Text = retstr.Substring(104, 4)
        CheckBox15.Text = retstr.Substring(112, 4)
        CheckBox16.Text = retstr.Substring(120, 4)
        CheckBox17.Text = retstr.Substring(128, 4)
        CheckBox18.Text = retstr.Substring(136, 4)
        CheckBox19.Text = retstr.Substring(144, 4)
        CheckBox20.Text = retstr.Substring(152, 4)
        CheckBox21.Text = retstr.Substring(160, 4)
        CheckBox22.Text = retstr.Substring(168, 4)
        CheckBox23.Text = retstr.Substring(176, 4)
        CheckBox24.Text = retstr.Substring(184, 4)
        ' A "----" label hides the box. Nothing in this form sets these boxes visible again, so a
        ' box hidden once stays hidden until the program restarts.
        If CheckBox1.Text = "----" Then CheckBox1.Visible = False
        If CheckBox2.Text = "----" Then CheckBox2.Visible = False
        If CheckBox3.Text = "----" Then CheckBox3.Visible = False
        If CheckBox4.Text = "----" Then CheckBox4.Visible = False
        If CheckBox5.Text = "----" Then CheckBox5.Visible = False
        If CheckBox6.Text = "----" Then CheckBox6.Visible = False
        If CheckBox7.Text = "----" Then CheckBox7.Visible = False
        If CheckBox8.Text = "----" Then CheckBox8.Visible = False
        If CheckBox9.Text = "----" Then CheckBox9.Visible = False
        If CheckBox10.Text = "----" Then CheckBox10.Visible = False
        If CheckBox11.Text = "----" Then CheckBox11.Visible = False
        If CheckBox12.Text = "----" Then CheckBox12.Visible = False
        If CheckBox13.Text = "----" Then CheckBox13.Visible = False
        If CheckBox14.Text = "----" Then CheckBox14.Visible = False
        If CheckBox15.Text = "----" Then CheckBox15.Visible = False
        If CheckBox16.Text = "----" Then CheckBox16.Visible = False
        If CheckBox17.Text = "----" Then CheckBox17.Visible = False
        If CheckBox18.Text = "----" Then CheckBox18.Visible = False
        If CheckBox19.Text = "----" Then CheckBox19.Visible = False
        If CheckBox20.Text = "----" Then CheckBox20.Visible = False
        If CheckBox21.Text = "----" Then CheckBox21.Visible = False
        If CheckBox22.Text = "----" Then CheckBox22.Visible = False
        If CheckBox23.Text = "----" Then CheckBox23.Visible = False
        If CheckBox24.Text = "----" Then CheckBox24.Visible = False
        ' Only the character "1" marks a box checked; any other value unchecks it.
        If retstr.Substring(5, 1) = "1" Then
            CheckBox1.Checked = True
        Else : CheckBox1.Checked = False
        End If
        If retstr.Substring(13, 1) = "1" Then
            CheckBox2.Checked = True
        Else : CheckBox2.Checked = False
        End If
        If retstr.Substring(21, 1) = "1" Then
            CheckBox3.Checked = True
        Else : CheckBox3.Checked = False
        End If
        If retstr.Substring(29, 1) = "1" Then
            CheckBox4.Checked = True
        Else : CheckBox4.Checked = False
        End If
        If retstr.Substring(37, 1) = "1" Then
            CheckBox5.Checked = True
        Else : CheckBox5.Checked = False

        End If
        If retstr.Substring(45, 1) = "1" Then
            CheckBox6.Checked = True
        Else : CheckBox6.Checked = False

        End If
        If retstr.Substring(53, 1) = "1" Then
            CheckBox7.Checked = True
        Else : CheckBox7.Checked = False

        End If
        If retstr.Substring(61, 1) = "1" Then
            CheckBox8.Checked = True
        Else : CheckBox8.Checked = False

        End If
        If retstr.Substring(69, 1) = "1" Then
            CheckBox9.Checked = True
        Else : CheckBox9.Checked = False

        End If
        If retstr.Substring(77, 1) = "1" Then
            CheckBox10.Checked = True
        Else : CheckBox10.Checked = False

        End If
        If retstr.Substring(85, 1) = "1" Then
            CheckBox11.Checked = True
        Else : CheckBox11.Checked = False

        End If
        If retstr.Substring(93, 1) = "1" Then
            CheckBox12.Checked = True
        Else : CheckBox12.Checked = False

        End If
        If retstr.Substring(101, 1) = "1" Then
            CheckBox13.Checked = True
        Else : CheckBox13.Checked = False

        End If
        If retstr.Substring(109, 1) = "1" Then
            CheckBox14.Checked = True
        Else : CheckBox14.Checked = False

        End If
        If retstr.Substring(117, 1) = "1" Then
            CheckBox15.Checked = True
        Else : CheckBox15.Checked = False

        End If
        If retstr.Substring(125, 1) = "1" Then
            CheckBox16.Checked = True
        Else : CheckBox16.Checked = False

        End If
        If retstr.Substring(133, 1) = "1" Then
            CheckBox17.Checked = True
        Else : CheckBox17.Checked = False

        End If
        If retstr.Substring(141, 1) = "1" Then
            CheckBox18.Checked = True
        Else : CheckBox18.Checked = False

        End If
        If retstr.Substring(149, 1) = "1" Then
            CheckBox19.Checked = True
        Else : CheckBox19.Checked = False

        End If
        If retstr.Substring(157, 1) = "1" Then
            CheckBox20.Checked = True
        Else : CheckBox20.Checked = False

        End If
        If retstr.Substring(165, 1) = "1" Then
            CheckBox21.Checked = True
        Else : CheckBox21.Checked = False

        End If
        If retstr.Substring(173, 1) = "1" Then
            CheckBox22.Checked = True
        Else : CheckBox22.Checked = False

        End If
        If retstr.Substring(181, 1) = "1" Then
            CheckBox23.Checked = True
        Else : CheckBox23.Checked = False

        End If

        If retstr.Substring(189, 1) = "1" Then
            CheckBox24.Checked = True
        Else : CheckBox24.Checked = False

        End If
        ' Clears whatever arrives after the read so the next Timer1 poll starts clean.
        SerialPort1.DiscardInBuffer()

    End Sub

    ''' <summary>
    ''' Packs the 24 boxes into three bitmasks, eight boxes per byte in order: box 1 is bit 0 of
    ''' byt1 and box 9 is bit 0 of byt2. For example, boxes 1, 3 and 10 checked give byt1 = 5, byt2
    ''' = 2 and byt3 = 0. An all-clear selection is refused before anything is sent.
    ''' </summary>
    Private Sub ButtonSaveWList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveWList.Click
        Timer1.Enabled = False
        Thread.Sleep(200)
        Dim byt1 As Integer = 0
        If CheckBox1.Checked Then byt1 += 1
        If CheckBox2.Checked Then byt1 += 2
        If CheckBox3.Checked Then byt1 += 4
        If CheckBox4.Checked Then byt1 += 8
        If CheckBox5.Checked Then byt1 += 16
        If CheckBox6.Checked Then byt1 += 32
        If CheckBox7.Checked Then byt1 += 64
        If CheckBox8.Checked Then byt1 += 128
        Dim byt2 As Integer = 0
        If CheckBox9.Checked Then byt2 += 1
        If CheckBox10.Checked Then byt2 += 2
        If CheckBox11.Checked Then byt2 += 4
        If CheckBox12.Checked Then byt2 += 8
        If CheckBox13.Checked Then byt2 += 16
        If CheckBox14.Checked Then byt2 += 32
        If CheckBox15.Checked Then byt2 += 64
        If CheckBox16.Checked Then byt2 += 128
        Dim byt3 As Integer = 0
        If CheckBox17.Checked Then byt3 += 1
        If CheckBox18.Checked Then byt3 += 2
        If CheckBox19.Checked Then byt3 += 4
        If CheckBox20.Checked Then byt3 += 8
        If CheckBox21.Checked Then byt3 += 16
        If CheckBox22.Checked Then byt3 += 32
        If CheckBox23.Checked Then byt3 += 64
        If CheckBox24.Checked Then byt3 += 128

        If byt1 + byt2 + byt3 = 0 Then
            MsgBox("Select wavelength")
        Else

            ' Each mask goes out as "S", a group code (17, 18, 19 for the three bytes), then the
            ' mask as one raw byte, with an 800 ms pause after each group. Values up to 255 pass
            ' as single bytes because of the 28591 encoding set on connect.
            SerialPort1.Write("S")
            Thread.Sleep(50)
            SerialPort1.Write(ChrW(17))
            Thread.Sleep(50)
            SerialPort1.Write(ChrW(byt1))
            Thread.Sleep(800)
            SerialPort1.Write("S")
            Thread.Sleep(50)
            SerialPort1.Write(ChrW(18))
            Thread.Sleep(50)
            SerialPort1.Write(ChrW(byt2))
            Thread.Sleep(800)
            SerialPort1.Write("S")
            Thread.Sleep(50)
            SerialPort1.Write(ChrW(19))
            Thread.Sleep(50)
            SerialPort1.Write(ChrW(byt3))
            Thread.Sleep(800)
            ' Reads the list back so the boxes show what the device now reports, not just what was
            ' sent.
            ListLam()
            SerialPort1.DiscardInBuffer()
        End If
        ' Re-enabled on both paths, including after the "Select wavelength" message.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Appends one manual row: newline, then tab-separated wavelength label, latest reading and
    ''' unit, ending in a tab. The reading is the last Timer1 value, not a fresh query.
    ''' </summary>
    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        Dim add As String
        add = vbNewLine + vbTab + LabelLam.Text + vbTab + returnval.Trim + vbTab + LabelDBM.Text.Trim + vbTab
        TextBox1.AppendText(add)
        TextBox1.Focus()

    End Sub

    Private Sub ButtonDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDel.Click
        If MsgBox("Delete content?", MsgBoxStyle.YesNo, "PM-215E") = MsgBoxResult.Yes Then
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves TextBox1 only when it has text. The default name appends the current time, converted
    ''' to text in the current culture, with ".", ":" and "/" replaced by "-" so the name holds no
    ''' path or drive separators. This local n is a string and hides the Integer field of the same
    ''' name.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        If TextBox1.Text.Length > 0 Then
            Dim n As String = Now
            n = n.Replace(".", "-")
            n = n.Replace(":", "-")
            n = n.Replace("/", "-")

            SaveFileDialog1.FileName = "PM215E " + n
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                IO.File.WriteAllText(SaveFileDialog1.FileName, TextBox1.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts or stops Timer2 recording. The text must be numeric and must still exceed 0 after
    ''' conversion to Integer: "0.4" rounds to 0 and is rejected, while "1.5" passes and gives a
    ''' 1500 ms interval, because the interval is computed from the Double value.
    ''' </summary>
    Private Sub ButtonMntr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMntr.Click
        If Not Timer2.Enabled Then
            If Not IsNumeric(TextBoxMs.Text) Then
                MsgBox("Interval must be a number bigger than 0")
                TextBoxMs.Focus()
                Exit Sub
            End If
            If CType(TextBoxMs.Text, Integer) <= 0 Then
                MsgBox("Interval must be a number bigger than 0")
                TextBoxMs.Focus()
                Exit Sub
            End If
            Timer2.Interval = CInt(CType(TextBoxMs.Text, Double) * 1000)
            Timer2.Enabled = True
            ButtonMntr.Text = "Stop recording"
            TextBox1.AppendText(vbNewLine)
        Else
            Timer2.Enabled = False
            ButtonMntr.Text = "Start recording"

        End If
    End Sub

    ''' <summary>
    ''' Appends a timestamped row on each tick using the latest Timer1 reading. Timer2 runs at its
    ''' own interval, so rows can repeat a reading when it ticks faster than Timer1 updates
    ''' returnval.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim add As String
        add = vbTab & TimeOfDay & vbTab + LabelLam.Text + vbTab + returnval.Trim + vbTab + LabelDBM.Text.Trim + vbNewLine
        TextBox1.AppendText(add)

    End Sub

    ''' <summary>
    ''' Swaps the wavelength group for the firmware controls, stopping both timers while they are
    ''' shown; showing the group again restarts only Timer1.
    ''' </summary>
    Private Sub ButtonUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If GroupBox1.Visible Then
            Timer1.Stop()
            Timer2.Stop()
            GroupBox1.Visible = False
            ButtonSelFW.Visible = True
            ButtonUpg.Visible = True
            Labelfwfile.Visible = True
        Else
            GroupBox1.Visible = True
            ButtonSelFW.Visible = False
            ButtonUpg.Visible = False
            Labelfwfile.Visible = False
            Timer1.Start()
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen file as hex text and accepts it only if the first byte is 0xAB and the hex
    ''' length minus 4 (two header bytes) divides evenly by 128 (64-byte blocks). For example, a
    ''' 130-byte file gives 260 hex characters, 256 / 128 = 2, and is accepted; a 131-byte file
    ''' gives 258 / 128 = 2.015…, which Integer.TryParse rejects.
    ''' </summary>
    Private Sub ButtonSelFW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelFW.Click
        Dim n As Integer
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            Try
                Dim sb As New Text.StringBuilder()
                Using fs As FileStream = File.OpenRead(OpenFileDialog1.FileName)
                    Dim limit As Long = fs.Length
                    While fs.Position <> limit
                        sb.Append(fs.ReadByte().ToString("X2"))
                    End While
                End Using
                FWfile = sb.ToString()
                n = FWfile.Length - 4
                ' The division yields a Double, and its text parses as an Integer only when the
                ' result is whole; that is the block-multiple test.
                Dim nn As String = n / 128
                Dim resultAsInteger As Integer = 1
                If Integer.TryParse(nn, resultAsInteger) = True And FWfile.Substring(0, 2) = "AB" Then
                    Labelfwfile.Text = Replace(IO.Path.GetFileName(OpenFileDialog1.FileName), ".fpg", "")
                    ButtonUpg.Enabled = True
                Else MessageBox.Show("NOT Compatible File")

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Sends the two header bytes one at a time, then the body in 64-byte blocks (128 hex
    ''' characters). After each block it polls up to 200 times, with a 1 ms sleep each, for a reply
    ''' that is exactly "&gt;". For the 130-byte example, the body spans hex indices 2–257, two
    ''' blocks end at t = 128 and 256, and the outer loop stops at t = FWfile.Length - 2 = 256.
    ''' </summary>
    Private Sub ButtonUpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpg.Click

        Timer1.Stop()
        Timer2.Stop()

        Dim t As Integer = 0
        Dim l As String
        Dim nn As Integer
        l = FWfile.Substring(0, 2)
        nn = Val("&H" & l)
        SerialPort1.Write(ChrW(nn))
        Thread.Sleep(200)
        ' Dropping the first byte here makes index 0 the second header byte; since t is
        ' incremented before each read, body data starts at index 2.
        FWfile = FWfile.Substring(2, FWfile.Length - 2)
        l = FWfile.Substring(0, 2)
        nn = Val("&H" & l)
        SerialPort1.Write(ChrW(nn))
        Thread.Sleep(50)
        ProgressBar1.Maximum = FWfile.Length
        Dim k As Integer = 0
        Dim ll As Integer

        Do
            k += 128
            Do
                t += 2
                l = FWfile.Substring(t, 2)
                nn = Val("&H" & l)
                SerialPort1.Write(ChrW(nn))
            Loop Until t = k
            ll = 0
            Do
                Thread.Sleep(1)
                ProgressBar1.Value = t
                ll += 1
            Loop Until SerialPort1.ReadExisting() = ">" Or ll = 200

        Loop Until t = FWfile.Length - 2 Or ll = 200
        ' A missed acknowledgement stops the upgrade partway, disables the upgrade button and
        ' forgets the file name; FWfile has already lost its first byte, so the file has to be
        ' selected again.
        If ll = 200 Then
            MsgBox("Not Compatible Device..")
            Timer1.Start()
            ButtonUpg.Enabled = False
            ProgressBar1.Value = 0
            Labelfwfile.Text = "No File Selected"
            Exit Sub
        End If
        ButtonUpg.Enabled = False
        ProgressBar1.Value = 0
        MessageBox.Show("Firmware upgraded, OFF-ON device, then Refresh ComPorts")
        Me.Height = 188
        bigw = False
        Button3.Text = "More >>"
        GroupBox1.Visible = False
        ' The port is closed and the form returns to its compact state; the user must power-cycle
        ' the device and reconnect through ButtonPorts.
        SerialPort1.Close()
        LabelVal.Text = ""
        LabelLam.Text = ""
        LabelRef.Text = ""
        TextBox1.Visible = True
        ButtonDel.Enabled = True
        ButtonSave.Enabled = True
        GroupBox1.Visible = False
        GroupBox2.Visible = False
        LabelCal.Visible = False
        LabelInfo.Visible = False
        Labelfwfile.Text = "No File Selected"
    End Sub

    ''' <summary>
    ''' Sends "u" and streams the reply into TextBox1 until "end" appears or the device falls
    ''' silent. LF characters are dropped and each CR becomes CRLF so lines break in the text box.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Timer1.Enabled = False
        Button5.Enabled = False

        Thread.Sleep(100)
        SerialPort1.Write("u")
        Dim returnval6 As String
        ' The reply is gathered so an "end" split across two reads still ends the loop; 20 empty
        ' reads in a row (2 s of silence) end it too.
        Dim uploaded As String = ""
        Dim ll As Integer = 0
        Do
            Thread.Sleep(100)
            returnval6 = SerialPort1.ReadExisting()
            uploaded &= returnval6
            If returnval6 = "" Then ll += 1 Else ll = 0
            returnval6 = returnval6.Replace(vbLf, "")
            returnval6 = returnval6.Replace(vbCr, vbCrLf)
            TextBox1.AppendText(returnval6)
        Loop Until uploaded.Contains("end") Or ll = 20
        ' Removes every "end" in the whole text box, including any in earlier rows, not only the
        ' terminator.
        TextBox1.Text = TextBox1.Text.Replace("end", "")
        Timer1.Enabled = True
        Button5.Enabled = True

    End Sub


End Class
