''' <summary>
''' Writes the tape: a C64 TAP file, version 1. The file starts with a 20-byte header
''' ("C64-TAPE-RAW", version byte 1, three zero bytes, the length of the data after the header as
''' 4 bytes little-endian). Each data byte is one pulse, its length in units of 8 CPU cycles; a 0
''' byte is followed by the pulse length in cycles as 3 bytes little-endian.
'''
''' The stream is a row of blocks. A block is a sync mark (one or more PULSE_SYNC pulses, a length
''' that data never uses), a command byte, then its payload. Every byte is sent as 8 pulses, most
''' significant bit first: PULSE_ZERO for a 0 bit, PULSE_ONE for a 1 bit. Numbers of two bytes are
''' little-endian; a text is a length byte followed by that many PETSCII characters.
'''   CMD_COLUMNS      count (2 bytes), then per column BYTES_PER_COLUMN bytes, top to bottom, the
'''                    top pixel in the high bit, a bit set for a white pixel
'''   CMD_SERIES, CMD_TITLE, CMD_AUTHOR, CMD_ILLUSTRATOR, CMD_INSTRUCTION    text
'''   CMD_BUILDINFO    text (built by), text (date)
'''   CMD_SUBTITLES    set (0 = A, primary; 1 = B, secondary), text (line 1), text (line 2)
'''   CMD_PROGRESS     frames done (2 bytes), frames left (2 bytes)
'''   CMD_WAITKEY      no payload: stop the tape motor and wait for a key
''' After CMD_WAITKEY a lead-in of LEADIN_PULSES sync pulses gives a restarted tape time to get
''' up to speed. Tape time is cycles / CPU_CLOCK (PAL C64).
''' </summary>
Public Class cls_StripStream

    Const HEADER_SIZE As Integer = 20
    Const LENGTH_OFFSET As Integer = 16
    Const CPU_CLOCK As Double = 985248

    Const PULSE_ZERO As Byte = &H28
    Const PULSE_ONE As Byte = &H40
    Const PULSE_SYNC As Byte = &H60
    Const LEADIN_PULSES As Integer = CPU_CLOCK / 2 / (PULSE_SYNC * 8)

    Const CMD_COLUMNS As Byte = &H1
    Const CMD_SERIES As Byte = &H2
    Const CMD_TITLE As Byte = &H3
    Const CMD_AUTHOR As Byte = &H4
    Const CMD_ILLUSTRATOR As Byte = &H5
    Const CMD_BUILDINFO As Byte = &H6
    Const CMD_INSTRUCTION As Byte = &H7
    Const CMD_SUBTITLES As Byte = &H8
    Const CMD_PROGRESS As Byte = &H9
    Const CMD_WAITKEY As Byte = &HA

    Const BYTES_PER_COLUMN As Integer = 12
    Const SUBTITLE_LENGTH As Integer = 40
    Const TESTTONE_PULSE As Byte = CPU_CLOCK / 3000 / 8
    Const SWEEP_REPEAT As Integer = 16

    ''' <summary>
    ''' For the export under way: the file position and the tape time (in cycles) at which each
    ''' block starts, and the cycles written since the header.
    ''' </summary>
    Dim block_position As New List(Of Long)
    Dim block_cycles As New List(Of Long)
    Dim cycles_written As Long

    Public Sub Statistics_clear()
        block_position.Clear()
        block_cycles.Clear()
    End Sub

    Private Sub MarkBlockStart(ByVal file As String)
        block_position.Add(New IO.FileInfo(file).Length)
        block_cycles.Add(cycles_written)
    End Sub

    Public Sub header(ByVal file As String)
        Dim bytes(HEADER_SIZE - 1) As Byte
        System.Text.Encoding.ASCII.GetBytes("C64-TAPE-RAW").CopyTo(bytes, 0)
        bytes(12) = 1
        IO.File.WriteAllBytes(file, bytes)
        cycles_written = 0
    End Sub

    Public Sub UpdateFilesizeInHeader(ByVal file As String)
        Using fs As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.ReadWrite)
            WriteLength(fs)
        End Using
    End Sub

    Private Sub WriteLength(ByVal fs As IO.FileStream)
        fs.Seek(LENGTH_OFFSET, IO.SeekOrigin.Begin)
        fs.Write(BitConverter.GetBytes(CInt(fs.Length - HEADER_SIZE)), 0, 4)
    End Sub

    ''' <summary>
    ''' Appends the pulses from start to finish-1 to the file and keeps its length field correct.
    ''' </summary>
    Private Sub AppendPulses(ByVal file As String, ByVal pulses() As Byte, ByVal start As Long, ByVal finish As Long)
        Using fs As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.ReadWrite)
            fs.Seek(0, IO.SeekOrigin.End)
            fs.Write(pulses, start, finish - start)
            WriteLength(fs)
        End Using
        cycles_written = cycles_written + Cycles(pulses, start, finish)
    End Sub

    ''' <summary>
    ''' The length in cycles of the pulses from start to finish-1.
    ''' </summary>
    Private Function Cycles(ByVal pulses() As Byte, ByVal start As Long, ByVal finish As Long) As Long
        Dim total As Long = 0
        Dim i As Long = start
        Do While i < finish
            If pulses(i) = 0 Then
                total = total + pulses(i + 1) + pulses(i + 2) * 256L + pulses(i + 3) * 65536L
                i = i + 4
            Else
                total = total + pulses(i) * 8L
                i = i + 1
            End If
        Loop
        Return total
    End Function

    Public Function Measure_duration(ByVal file As String) As Double
        Dim bytes() As Byte = IO.File.ReadAllBytes(file)
        Return Cycles(bytes, HEADER_SIZE, bytes.Length) / CPU_CLOCK
    End Function

    ''' <summary>
    ''' One second of a 3 kHz square wave: one pulse is one period.
    ''' </summary>
    Public Sub TestTAP_TestFreq(ByVal file As String)
        AppendRepeated(file, TESTTONE_PULSE, 3000)
    End Sub

    Private Sub AppendRepeated(ByVal file As String, ByVal pulse As Byte, ByVal count As Integer)
        Dim pulses() As Byte = Enumerable.Repeat(pulse, count).ToArray()
        AppendPulses(file, pulses, 0, pulses.Length)
    End Sub

    ''' <summary>
    ''' Every one-byte pulse length from the shortest to the longest, each SWEEP_REPEAT times.
    ''' </summary>
    Public Sub Testfreqsweep(ByVal file As String)
        Dim pulses(255 * SWEEP_REPEAT - 1) As Byte
        For i As Integer = 0 To pulses.Length - 1
            pulses(i) = i \ SWEEP_REPEAT + 1
        Next
        AppendPulses(file, pulses, 0, pulses.Length)
    End Sub

    Public Sub AddPlayerProgram(ByVal tapfile As String, ByVal file As String)
        Dim pulses() As Byte = IO.File.ReadAllBytes(tapfile)
        AppendPulses(file, pulses, HEADER_SIZE, pulses.Length)
    End Sub

    ''' <summary>
    ''' Writes one block: the sync mark, the command byte and the payload, each byte as 8 pulses.
    ''' </summary>
    Private Sub Block(ByVal file As String, ByVal command As Byte, ByVal payload As List(Of Byte))
        MarkBlockStart(file)
        payload.Insert(0, command)
        Dim pulses As New List(Of Byte)
        pulses.Add(PULSE_SYNC)
        For Each b As Byte In payload
            For bit As Integer = 7 To 0 Step -1
                If (b >> bit) And 1 Then pulses.Add(PULSE_ONE) Else pulses.Add(PULSE_ZERO)
            Next
        Next
        AppendPulses(file, pulses.ToArray, 0, pulses.Count)
    End Sub

    Private Sub AddWord(ByVal payload As List(Of Byte), ByVal value As Integer)
        payload.Add(value And &HFF)
        payload.Add((value >> 8) And &HFF)
    End Sub

    ''' <summary>
    ''' Adds the text as a length byte and its characters in the C64's character set: letters
    ''' upper-cased, a character with no PETSCII match becomes a space.
    ''' </summary>
    Private Sub AddText(ByVal payload As List(Of Byte), ByVal text As String, ByVal maxlength As Integer)
        text = Left(text.ToUpperInvariant, maxlength)
        payload.Add(text.Length)
        For Each c As Char In text
            Select Case c
                Case " "c To "["c, "]"c
                    payload.Add(AscW(c))
                Case "£"c
                    payload.Add(&H5C)
                Case "↑"c
                    payload.Add(&H5E)
                Case "←"c
                    payload.Add(&H5F)
                Case Else
                    payload.Add(&H20)
            End Select
        Next
    End Sub

    Private Sub TextBlock(ByVal file As String, ByVal command As Byte, ByVal text As String)
        Dim payload As New List(Of Byte)
        AddText(payload, text, 255)
        Block(file, command, payload)
    End Sub

    ''' <summary>
    ''' Blank image columns, sent like image columns.
    ''' </summary>
    Public Sub Separator(ByVal file As String, ByVal columns As Integer)
        If columns < 1 Then Exit Sub
        Dim payload As New List(Of Byte)
        AddWord(payload, columns)
        payload.AddRange(New Byte(columns * BYTES_PER_COLUMN - 1) {})
        Block(file, CMD_COLUMNS, payload)
    End Sub

    ''' <summary>
    ''' The image's pixel columns first to last-1, as the class comment describes.
    ''' </summary>
    Public Sub ImageLines(ByVal file As String, ByVal image As Bitmap, ByVal first As Integer, ByVal last As Integer)
        Dim bmpData As Drawing.Imaging.BitmapData = image.LockBits(New Rectangle(0, 0, image.Width, image.Height), Drawing.Imaging.ImageLockMode.ReadOnly, Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim rgb(bmpData.Stride * image.Height - 1) As Byte
        System.Runtime.InteropServices.Marshal.Copy(bmpData.Scan0, rgb, 0, rgb.Length)
        image.UnlockBits(bmpData)

        Dim payload As New List(Of Byte)
        AddWord(payload, last - first)
        For x As Integer = first To last - 1
            For y As Integer = 0 To BYTES_PER_COLUMN * 8 - 1 Step 8
                Dim b As Byte = 0
                For iy As Integer = y To y + 7
                    b = b * 2
                    ' Red is the third byte of a pixel.
                    If iy < image.Height AndAlso rgb(iy * bmpData.Stride + x * 3 + 2) = 255 Then b = b + 1
                Next
                payload.Add(b)
            Next
        Next
        Block(file, CMD_COLUMNS, payload)
    End Sub

    Public Sub Series(ByVal file As String, ByVal text As String)
        TextBlock(file, CMD_SERIES, text)
    End Sub

    Public Sub Title(ByVal file As String, ByVal text As String)
        TextBlock(file, CMD_TITLE, text)
    End Sub

    Public Sub Author(ByVal file As String, ByVal text As String)
        TextBlock(file, CMD_AUTHOR, text)
    End Sub

    Public Sub Illustrator(ByVal file As String, ByVal text As String)
        TextBlock(file, CMD_ILLUSTRATOR, text)
    End Sub

    Public Sub Instruction(ByVal file As String, ByVal text As String)
        TextBlock(file, CMD_INSTRUCTION, text)
    End Sub

    Public Sub BuildInfo(ByVal file As String, ByVal builtby As String, ByVal builddate As String)
        Dim payload As New List(Of Byte)
        AddText(payload, builtby, 255)
        AddText(payload, builddate, 255)
        Block(file, CMD_BUILDINFO, payload)
    End Sub

    Public Sub Subtitles(ByVal file As String, ByVal subtitleset As Integer, ByVal line1 As String, ByVal line2 As String)
        Dim payload As New List(Of Byte)
        payload.Add(subtitleset)
        AddText(payload, line1, SUBTITLE_LENGTH)
        AddText(payload, line2, SUBTITLE_LENGTH)
        Block(file, CMD_SUBTITLES, payload)
    End Sub

    Public Sub ProgessBar(ByVal file As String, ByVal framesdone As Integer, ByVal framesleft As Integer)
        Dim payload As New List(Of Byte)
        AddWord(payload, framesdone)
        AddWord(payload, framesleft)
        Block(file, CMD_PROGRESS, payload)
    End Sub

    Public Sub RequestToContinue(ByVal file As String)
        Block(file, CMD_WAITKEY, New List(Of Byte))
    End Sub

    ''' <summary>
    ''' About half a second of sync pulses. It counts as the start of the next block, so a split
    ''' may begin a part with it.
    ''' </summary>
    Public Sub RestoreTapeSpeed(ByVal file As String)
        MarkBlockStart(file)
        AppendRepeated(file, PULSE_SYNC, LEADIN_PULSES)
    End Sub

    ''' <summary>
    ''' Cuts the tape where blocks start into parts no longer than maxseconds where the blocks allow.
    ''' The first part stays in file; part n goes to a file named after it with _n (tale_2.tap).
    ''' </summary>
    Public Sub Split(ByVal file As String, ByVal maxseconds As Double)
        Dim bytes() As Byte = IO.File.ReadAllBytes(file)
        Dim maxcycles As Double = maxseconds * CPU_CLOCK
        Dim total As Long = Cycles(bytes, HEADER_SIZE, bytes.Length)
        Dim cuts As New List(Of Long)
        Dim partposition As Long = HEADER_SIZE
        Dim partcycles As Long = 0
        Dim cut As Integer = 0

        cuts.Add(HEADER_SIZE)
        Do While total - partcycles > maxcycles
            ' The first block start after the part's start, then the last one that keeps the part
            ' within the limit.
            Do While cut < block_position.Count AndAlso block_position(cut) <= partposition
                cut = cut + 1
            Loop
            If cut = block_position.Count Then Exit Do
            Do While cut + 1 < block_position.Count AndAlso block_cycles(cut + 1) - partcycles <= maxcycles
                cut = cut + 1
            Loop
            partposition = block_position(cut)
            partcycles = block_cycles(cut)
            cuts.Add(partposition)
        Loop
        cuts.Add(bytes.Length)

        For part As Integer = 1 To cuts.Count - 1
            Dim partfile As String = file
            If part > 1 Then
                partfile = IO.Path.Combine(IO.Path.GetDirectoryName(file), IO.Path.GetFileNameWithoutExtension(file) & "_" & part & IO.Path.GetExtension(file))
            End If
            header(partfile)
            AppendPulses(partfile, bytes, cuts(part - 1), cuts(part))
        Next
    End Sub

End Class
