''' <summary>
''' One run of the program against the stand-in meter: starts stubs/meter.sh on its own
''' pseudo-terminal, creates Form1 as the program does, pumps its message loop and answers the
''' modal boxes that it opens through Mono's own message box and file dialog fields.
''' </summary>
Public Class Session
    Implements IDisposable
    Shared lastPort As Integer = 20
    Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Public ReadOnly Port As String
    Public ReadOnly Form As PM215E.Form1
    ReadOnly meter As Process

    Public Sub New(model As String, Optional memory As String = "")
        lastPort += 1
        Port = "/dev/ttyUSB" & lastPort
        Dim script As String = IO.Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "stubs", "meter.sh")
        meter = Process.Start("bash", String.Join(" ", script, lastPort, model, "-12.30", memory))
        Do Until IO.File.Exists(Port)
            Threading.Thread.Sleep(50)
        Loop
        Threading.Thread.Sleep(700)
        Form = New PM215E.Form1()
        Form.Show()
    End Sub

    ''' <summary>Chooses the meter's port in the list, as the user does to connect.</summary>
    Public Sub Connect()
        Form.PortComboBox.SelectedItem = Port
    End Sub

    ''' <summary>Sends a signal (STOP, CONT) to the meter behind the pseudo-terminal.</summary>
    Public Sub Signal(name As String)
        Process.Start("pkill", "-" & name & " -P " & meter.Id).WaitForExit()
    End Sub

    ''' <summary>Takes the pseudo-terminal and the meter away.</summary>
    Public Sub Unplug()
        If meter.HasExited Then Return
        Process.Start("kill", meter.Id.ToString()).WaitForExit()
        meter.WaitForExit()
    End Sub

    Public Shared Sub Pump(ms As Integer)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do While clock.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Runs an action that opens a message box, answers it and returns its message.</summary>
    Public Shared Function Box(action As Action, Optional result As DialogResult = DialogResult.OK) As String
        Return WhenModal(action, Function(f)
                                     Dim text As FieldInfo = f.GetType().GetField("msgbox_text", flags)
                                     If text Is Nothing Then Return Nothing
                                     f.DialogResult = result
                                     Return CStr(text.GetValue(f))
                                 End Function)
    End Function

    ''' <summary>Runs an action that opens a file dialog, chooses path in it and returns the name it offered.</summary>
    Public Shared Function FileBox(action As Action, dialog As FileDialog, path As String) As String
        Return WhenModal(action, Function(f)
                                     If f IsNot GetType(FileDialog).GetField("form", flags).GetValue(dialog) Then Return Nothing
                                     Dim name As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog)
                                     Dim offered As String = name.Text
                                     name.Text = path
                                     GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(dialog, {Nothing, EventArgs.Empty})
                                     Return offered
                                 End Function)
    End Function

    ''' <summary>Runs action while a timer offers each modal form to answer, until answer takes one.</summary>
    Shared Function WhenModal(action As Action, answer As Func(Of Form, String)) As String
        Dim seen As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal).ToArray()
                                       seen = answer(f)
                                       If seen IsNot Nothing Then
                                           timer.Stop()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return seen
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Unplug()
    End Sub
End Class
