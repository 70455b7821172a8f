''' <summary>
''' A small replacement for prg2tap, which writes C64 programs to a TAP file (version 1, the same
''' container cls_StripStream writes). It takes only the calls the export makes:
'''   prg2tap -n "name" [-s] program.prg output.tap             the program at standard speed
'''   prg2tap -n "name" -p loader1.prg loader2.prg output.tap    the two loader programs
'''   prg2tap -n "name" -t -a [-s] program.prg output.tap        the program in the faster form
''' -s puts a safe zone of 5 seconds of silence first; -a appends to the output instead of replacing
''' it. Each program is a pilot tone of short pulses, one SYNC pulse, then its bytes: the name (16
''' characters), the load and end address (2 bytes each, little-endian), the program's data and a
''' checksum (all data bytes XOR-ed). At standard speed a bit is two pulses (short then long for 0,
''' long then short for 1); the faster form sends a bit as one pulse (FAST_ZERO or FAST_ONE). Bits go
''' least significant first. It is not a copy of the C64 ROM loader's format.
''' </summary>
Module Program

    Const HEADER_SIZE As Integer = 20
    Const LENGTH_OFFSET As Integer = 16
    Const SAFEZONE_CYCLES As Integer = 5 * 985248

    ' Pulse lengths in units of 8 CPU cycles.
    Const SLOW_SHORT As Byte = &H30
    Const SLOW_LONG As Byte = &H42
    Const FAST_ZERO As Byte = &H1A
    Const FAST_ONE As Byte = &H28
    Const SYNC As Byte = &H56
    Const SLOW_PILOT_PULSES As Integer = 5000
    Const FAST_PILOT_PULSES As Integer = 1000
    Const NAME_LENGTH As Integer = 16

    Function Main(ByVal args() As String) As Integer
        Dim name As String = Nothing
        Dim safezone, fast, append, loaders As Boolean
        Dim files As New List(Of String)
        Dim i As Integer = 0
        Do While i < args.Length
            Select Case args(i)
                Case "-n"
                    i = i + 1
                    If i < args.Length Then name = args(i)
                Case "-s"
                    safezone = True
                Case "-t"
                    fast = True
                Case "-a"
                    append = True
                Case "-p"
                    loaders = True
                Case Else
                    files.Add(args(i))
            End Select
            i = i + 1
        Loop
        If name Is Nothing OrElse files.Count <> If(loaders, 3, 2) Then
            Console.Error.WriteLine("usage: prg2tap -n <name> [-s] [-t] [-a] (<program.prg> | -p <loader1.prg> <loader2.prg>) <output.tap>")
            Return 1
        End If

        Dim pulses As New List(Of Byte)
        If safezone Then pulses.AddRange({0, SAFEZONE_CYCLES And &HFF, (SAFEZONE_CYCLES >> 8) And &HFF, SAFEZONE_CYCLES >> 16})
        For Each program As String In files.Take(files.Count - 1)
            AddProgram(pulses, name, File.ReadAllBytes(program), fast)
        Next

        Dim output As String = files.Last()
        Dim tap As New List(Of Byte)
        If append AndAlso File.Exists(output) Then
            tap.AddRange(File.ReadAllBytes(output))
        Else
            tap.AddRange(Text.Encoding.ASCII.GetBytes("C64-TAPE-RAW"))
            tap.AddRange({1, 0, 0, 0, 0, 0, 0, 0})
        End If
        tap.AddRange(pulses)
        Dim bytes() As Byte = tap.ToArray()
        BitConverter.GetBytes(bytes.Length - HEADER_SIZE).CopyTo(bytes, LENGTH_OFFSET)
        File.WriteAllBytes(output, bytes)
        Return 0
    End Function

    Private Sub AddProgram(ByVal pulses As List(Of Byte), ByVal name As String, ByVal program() As Byte, ByVal fast As Boolean)
        Dim data As New List(Of Byte)
        data.AddRange(Text.Encoding.ASCII.GetBytes(name.ToUpperInvariant().PadRight(NAME_LENGTH).Substring(0, NAME_LENGTH)))
        Dim load As Integer = program(0) + program(1) * 256
        Dim finish As Integer = load + program.Length - 2
        data.AddRange({load And &HFF, load >> 8, finish And &HFF, (finish >> 8) And &HFF})
        Dim checksum As Byte = 0
        For Each b As Byte In program.Skip(2)
            data.Add(b)
            checksum = checksum Xor b
        Next
        data.Add(checksum)

        pulses.AddRange(Enumerable.Repeat(If(fast, FAST_ZERO, SLOW_SHORT), If(fast, FAST_PILOT_PULSES, SLOW_PILOT_PULSES)))
        pulses.Add(SYNC)
        For Each b As Byte In data
            For bit As Integer = 0 To 7
                Dim one As Boolean = (b >> bit) And 1
                If fast Then
                    pulses.Add(If(one, FAST_ONE, FAST_ZERO))
                Else
                    pulses.AddRange(If(one, {SLOW_LONG, SLOW_SHORT}, {SLOW_SHORT, SLOW_LONG}))
                End If
            Next
        Next
    End Sub

End Module
