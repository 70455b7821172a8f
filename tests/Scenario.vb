''' <summary>
''' Under dotnet test, Application.StartupPath is the test host's folder, but the export runs its
''' outside programs from Resources beside the program. So a test runs this assembly as a program
''' of its own (Ui.RunAsProgram), and this Main does the user's part there.
''' </summary>
Module Scenario

    ''' <summary>
    ''' In the folder (args(0)): a two-frame project with the player.prg found there chosen with
    ''' Browse and "Add player to output file" ticked, exported once with "Compress player file",
    ''' "Use fastloader" and "Add 5 sec. safezone" all on (tale_on.tap) and once all off
    ''' (tale_off.tap); the player's TAP that each export made is kept as plr2_on.tap, plr2_off.tap.
    ''' </summary>
    Function Main(args() As String) As Integer
        Try
            Dim folder As String = args(0)
            Dim form = NewProject(folder, NewImage(folder, "a.jpg", 128, 96), NewImage(folder, "b.jpg", 128, 96))
            Run(form, "btn_PlayerSelect_Click", Path.Combine(folder, "player.prg"), "Yes")
            form.chk_AddPlayerToOutput.Checked = True
            For Each options As String In {"on", "off"}
                form.chk_CompressLoaderFile.Checked = (options = "on")
                form.chk_UseFastloader.Checked = (options = "on")
                form.chk_AddSafeZone.Checked = (options = "on")
                Run(form, "toolstrip_Export_to_TAP_file_Click", Path.Combine(folder, "tale_" & options & ".tap"))
                File.Copy(Path.Combine(folder, "tale_data", "Plr2.tmp"), Path.Combine(folder, "plr2_" & options & ".tap"))
            Next
            Return 0
        Catch e As Exception
            Console.WriteLine(e)
            Return 1
        End Try
    End Function

End Module
