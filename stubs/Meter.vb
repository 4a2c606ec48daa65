' STAND-IN for the optical power meter (PM215E, PPM212 or OFT820N) that Form1 drives over a serial
' port. It is not the device: a plain console program that answers Form1's commands byte by byte on
' standard input and output, which stubs/meter.sh joins to a pseudo-terminal.
' Usage: Meter.exe MODEL [POWER_DBM] [MEMORY_FILE]
'   MODEL        the first word of the "n" reply; another word than the three is a foreign device
'   POWER_DBM    the power the meter measures (invariant culture, such as -12.3)
'   MEMORY_FILE  the stored records that "u" sends, one per line
Module Meter
    Dim model As String
    Dim power As Double
    Dim memoryFile As String
    Dim labels() As String = {"1310", "1550", "----", "1490", "1625", "----", "----", "----",
                              "1270", "1330", "----", "----", "----", "----", "----", "----",
                              "1610", "----", "----", "----", "----", "----", "----", "----"}
    Dim active(23) As Boolean
    Dim current As Integer
    Dim relative As Boolean
    Dim pending As Boolean
    Dim reference As Double
    Dim output As IO.Stream

    Sub Main(args() As String)
        model = args(0)
        If args.Length > 1 Then power = Double.Parse(args(1), Globalization.CultureInfo.InvariantCulture)
        If args.Length > 2 Then memoryFile = args(2)
        active(0) = True : active(1) = True : active(3) = True : active(8) = True
        Dim input As IO.Stream = Console.OpenStandardInput()
        output = Console.OpenStandardOutput()
        ' In firmware mode the meter only counts bytes; a pause of over a second ends the upgrade
        ' as if the meter were switched off and on.
        Dim firmware As Boolean = False
        Dim received As Integer
        Dim lastByte As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            If firmware And lastByte.ElapsedMilliseconds > 1000 Then
                firmware = False
                relative = False
                pending = False
                current = 0
            End If
            lastByte.Restart()
            If firmware Then
                ' The byte after AB is the second header byte; blocks of 64 follow.
                received += 1
                If received > 0 And received Mod 64 = 0 Then Send(">")
            ElseIf b = &HAB Then
                firmware = True
                received = -1
            Else
                Answer(ChrW(b), input)
            End If
        Loop
    End Sub

    Sub Answer(command As Char, input As IO.Stream)
        Dim modeCommand As Char = If(model = "OFT820N", "2"c, "3"c)
        Select Case command
            Case "n"c
                Send(model & vbTab & "SN 00172" & vbCrLf)
            Case "l"c
                Send(labels(current) & vbCrLf)
            Case "r"c
                ' Absolute mode answers exactly three characters.
                Send(If(relative, Dbm(reference), "0") & vbCrLf)
            Case "v"c
                Send(Dbm(If(relative, power - reference, power)) & vbCrLf)
            Case "1"c
                If Not relative Then
                    For k As Integer = 1 To 24
                        If active((current + k) Mod 24) Then
                            current = (current + k) Mod 24
                            Exit For
                        End If
                    Next
                ElseIf pending Then
                    reference = power
                    pending = False
                Else
                    relative = False
                End If
            Case modeCommand
                If Not relative Then
                    relative = True
                    reference = power
                Else
                    pending = Not pending
                End If
            Case "C"c
                Send("4" & vbCrLf)
            Case "i"c
                Send("2.07" & vbTab & "HW 1.3" & vbCrLf)
            Case "L"c
                Dim list As String = ""
                For i As Integer = 0 To 23
                    list &= labels(i) & " " & If(active(i), "1", "0") & vbCrLf
                Next
                Send(list)
            Case "S"c
                Dim group As Integer = input.ReadByte() - 17
                Dim mask As Integer = input.ReadByte()
                For i As Integer = 0 To 7
                    active(group * 8 + i) = (mask >> i And 1) = 1
                Next
            Case "u"c
                Dim stored As String = ""
                If memoryFile <> "" Then
                    For Each line As String In IO.File.ReadAllLines(memoryFile)
                        stored &= line & vbCrLf
                    Next
                End If
                Send(stored & "end")
        End Select
    End Sub

    Function Dbm(value As Double) As String
        Return value.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
    End Function

    Sub Send(reply As String)
        Dim bytes() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(reply)
        output.Write(bytes, 0, bytes.Length)
        output.Flush()
    End Sub
End Module
