Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frm_Main as a user does: calls its handlers and answers the dialogs they open.
''' </summary>
Module Ui

    Public Function NewForm() As frm_Main
        ' Mono's file dialogs start in the desktop folder, and refuse some answers where it is
        ' missing, as on a build machine.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.GetTempPath())
        Dim form As New frm_Main
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Calls a handler of the form; each dialog it opens takes the next answer: a path for a file
    ''' dialog, a button text (Yes, No, OK) for a message box. Returns the message boxes' texts.
    ''' </summary>
    Public Function Run(form As Form, handler As String, ParamArray answers() As String) As List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim messages As New List(Of String)
        Dim unexpected As String = Nothing
        Dim handled As New HashSet(Of Form)
        Dim seen As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 250}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not dialog.Modal OrElse Not dialog.Visible OrElse handled.Contains(dialog) Then Continue For
                    ' A file dialog lists its folder in the background: give it time to finish.
                    If Not seen.Contains(dialog) Then
                        seen.Add(dialog)
                        Continue For
                    End If
                    handled.Add(dialog)
                    Dim text As String = dialog.Text
                    Dim field = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If field IsNot Nothing Then
                        text = field.GetValue(dialog)
                        messages.Add(text)
                    End If
                    Dim answer As String = If(pending.Count > 0, pending.Dequeue(), "")
                    Dim buttons = AllControls(dialog).OfType(Of Button).ToList()
                    Dim filename = AllControls(dialog).OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                    Dim button = buttons.FirstOrDefault(Function(b) b.Text = answer)
                    If field Is Nothing AndAlso filename IsNot Nothing AndAlso answer.Contains(Path.DirectorySeparatorChar) Then
                        filename.Text = answer
                        button = buttons.First(Function(b) b.Text = "Save" OrElse b.Text = "Open")
                    End If
                    If button Is Nothing Then
                        unexpected = "dialog """ & text & """ got the answer """ & answer & """"
                        dialog.Close()
                    Else
                        ' Clicked after this tick: a dialog that the click opens (such as the
                        ' question whether to replace a file) then gets ticks of its own.
                        dialog.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
                    End If
                Next
            End Sub
        timer.Start()
        Try
            form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
        Finally
            timer.Stop()
        End Try
        If unexpected IsNot Nothing Then Throw New Exception(unexpected)
        If pending.Count > 0 Then Throw New Exception("no dialog took the answer """ & pending.Peek() & """")
        Return messages
    End Function

    ''' <summary>
    ''' A new folder for one test.
    ''' </summary>
    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "sst_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' A .jpg outside the project: a white ellipse on black, of the given size.
    ''' </summary>
    Public Function NewImage(folder As String, name As String, width As Integer, height As Integer) As String
        Dim file As String = Path.Combine(folder, name)
        Using bmp As New Bitmap(width, height), g = Graphics.FromImage(bmp)
            g.Clear(Color.Black)
            g.FillEllipse(Brushes.White, width \ 4, height \ 4, width \ 2, height \ 2)
            bmp.Save(file, Imaging.ImageFormat.Jpeg)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' File > New project as tale.SST in the folder, then one frame per image, each chosen with
    ''' Select (and copied into the data folder); frames after the first come from Add frame after.
    ''' </summary>
    Public Function NewProject(folder As String, ParamArray images() As String) As frm_Main
        Dim form = NewForm()
        Run(form, "toolstrip_NewProject_click", Path.Combine(folder, "tale.SST"))
        For i As Integer = 0 To images.Length - 1
            If i > 0 Then Run(form, "btn_AddAfter_Click")
            Run(form, "btn_ImageSelect_Click", images(i), "Yes")
        Next
        Return form
    End Function

    ''' <summary>
    ''' Runs this assembly as a program (see Scenario) and fails with its output when it fails.
    ''' </summary>
    Public Sub RunAsProgram(ParamArray args() As String)
        Dim start As New ProcessStartInfo(New Uri(GetType(Ui).Assembly.CodeBase).LocalPath, String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using program = Process.Start(start)
            Dim output As String = program.StandardOutput.ReadToEnd() & program.StandardError.ReadToEnd()
            program.WaitForExit()
            Assert.True(program.ExitCode = 0, output)
        End Using
    End Sub

    Private Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

End Module

''' <summary>
''' Reads an exported TAP back: the command and payload bytes of each block, as the layout in
''' cls_StripStream describes it.
''' </summary>
Module Tape
    Public Const PULSE_ZERO As Byte = &H28
    Public Const PULSE_ONE As Byte = &H40
    Public Const PULSE_SYNC As Byte = &H60

    Public Function Pulses(file As String) As Byte()
        Return IO.File.ReadAllBytes(file).Skip(20).ToArray()
    End Function

    Public Function Blocks(pulses As IEnumerable(Of Byte)) As List(Of List(Of Byte))
        Dim result As New List(Of List(Of Byte))
        Dim bits As Integer = 0
        Dim value As Integer = 0
        For Each pulse As Byte In pulses
            If pulse = PULSE_SYNC Then
                result.Add(New List(Of Byte))
                bits = 0
                value = 0
            Else
                value = value * 2 + If(pulse = PULSE_ONE, 1, 0)
                bits = bits + 1
                If bits Mod 8 = 0 Then
                    result.Last.Add(value And &HFF)
                    value = 0
                End If
            End If
        Next
        Return result.Where(Function(b) b.Count > 0).ToList()
    End Function

    ''' <summary>
    ''' The length field of the header, against the data that follows it.
    ''' </summary>
    Public Sub AssertLengthField(file As String)
        Dim bytes() As Byte = IO.File.ReadAllBytes(file)
        Assert.Equal("C64-TAPE-RAW", Text.Encoding.ASCII.GetString(bytes, 0, 12))
        Assert.Equal(1, bytes(12))
        Assert.Equal(bytes.Length - 20, BitConverter.ToInt32(bytes, 16))
    End Sub
End Module
