''' <summary>
''' Stand-in for exomizer, the 6502 cruncher (a self-extracting cruncher is not rebuilt here). It
''' takes the one call the export makes, exomizer sfx sys "program.prg" -o "output", and writes the
''' program unchanged to the output file.
''' </summary>
Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 5 OrElse args(0) <> "sfx" OrElse args(1) <> "sys" OrElse args(3) <> "-o" Then
            Console.Error.WriteLine("usage: exomizer sfx sys <program.prg> -o <output>")
            Return 1
        End If
        File.Copy(args(2), args(4), True)
        Return 0
    End Function

End Module
