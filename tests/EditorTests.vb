''' <summary>
''' The editor's jobs, run through frm_Main's handlers as a user runs them, and the rules of
''' cls_ImageConversion that they rest on.
''' </summary>
Public Class EditorTests

    <Fact>
    Public Sub New_project_writes_the_project_with_one_frame_and_refuses_a_taken_name()
        Dim folder = NewFolder()
        Dim tale As String = Path.Combine(folder, "tale.SST")
        Dim form = NewForm()
        ' The path passed after the handler name is what the file dialog returns; the project file
        ' is tale.SST and its data folder is expected to be tale_data beside it.
        Run(form, "toolstrip_NewProject_click", tale)

        Assert.True(Directory.Exists(Path.Combine(folder, "tale_data")))
        Assert.Equal("1", XDocument.Load(tale).Descendants("Frames").Single().Value)
        Assert.Equal(1, form.numctrl_currentframe.Value)
        ' Everything saved but the data folder, as a new project writes it.
        Dim content = Function(file As String) XDocument.Load(file).Descendants().Where(Function(x) Not x.HasElements AndAlso x.Name <> "Datapath").Select(Function(x) x.Name.LocalName & "=" & x.Value).ToList()
        ' The fields of a freshly made project, used at the end as the reference that later new
        ' projects must match exactly.
        Dim blank = content(tale)
        ' The down arrow stops at frame 1, and what is typed there is saved.
        form.numctrl_currentframe.DownButton()
        form.txt_subtitle_A1.Text = "first"
        Run(form, "toolstrip_SaveProject_click")
        Assert.Equal("first", XDocument.Load(tale).Descendants("Subtitle_A1").Single().Value)

        ' The file is there (the dialog asks to replace it first), then only the folder; the open
        ' project stays as it was.
        Dim messages = Run(form, "toolstrip_NewProject_click", tale, "OK", "OK")
        Assert.StartsWith("An error has occured", messages.Last())
        ' Only the data folder exists here, with no story.SST, yet the name is still refused
        ' because its story_data folder is taken.
        Directory.CreateDirectory(Path.Combine(folder, "story_data"))
        messages = Run(form, "toolstrip_NewProject_click", Path.Combine(folder, "story.SST"), "OK")
        Assert.StartsWith("Please select a different location", messages.Single())
        Assert.False(File.Exists(Path.Combine(folder, "story.SST")))
        ' Neither failed attempt may change the open project: its file name and the typed subtitle
        ' stay as they were.
        Assert.Equal({tale, "first"}, {form.project.filename, form.txt_subtitle_A1.Text})

        ' New project while a project with three frames is open, made new or loaded: one blank frame.
        form.txt_series.Text = "Series"
        ' Non-default values and three frames make any leftover state visible if a new project
        ' failed to reset it.
        form.chk_AddPlayerToOutput.Checked = True
        Run(form, "btn_AddAfter_Click")
        Run(form, "btn_AddAfter_Click")
        Run(form, "toolstrip_SaveProject_click")
        ' A second form loads the same three-frame file, so the reset is checked both for a
        ' project built in the form and for one that was loaded.
        Dim loaded = NewForm()
        Run(loaded, "toolstrip_LoadProject_click", tale)
        Run(form, "toolstrip_NewProject_click", Path.Combine(folder, "b.SST"))
        Run(loaded, "toolstrip_NewProject_click", Path.Combine(folder, "c.SST"))
        Assert.Equal(blank, content(Path.Combine(folder, "b.SST")))
        Assert.Equal(blank, content(Path.Combine(folder, "c.SST")))
    End Sub

    <Fact>
    Public Sub Save_project_writes_the_fields_and_says_when_there_is_nothing_to_save()
        ' With no project open, the save handler shows exactly one message and writes nothing.
        Assert.Equal({"Sorry, there is nothing to save..."}, Run(NewForm(), "toolstrip_SaveProject_click", "OK"))

        Dim folder = NewFolder()
        Dim form = NewProject(folder)
        form.txt_title.Text = "The tale"
        Run(form, "toolstrip_SaveProject_click")
        Assert.Equal("The tale", XDocument.Load(Path.Combine(folder, "tale.SST")).Descendants("Title").Single().Value)
    End Sub

    <Fact>
    Public Sub Save_project_As_copies_the_data_folder_and_refuses_a_taken_name()
        Dim folder = NewFolder()
        Dim form = NewProject(folder, NewImage(folder, "a.jpg", 128, 96))
        Run(form, "toolstrip_SaveProjectAs_click", Path.Combine(folder, "copy.SST"))

        ' Save As copies the image into the new copy_data folder, while the saved Image element
        ' keeps the bare file name rather than a full path.
        Assert.True(File.Exists(Path.Combine(folder, "copy_data", "a.jpg")))
        Assert.Equal("a.jpg", XDocument.Load(Path.Combine(folder, "copy.SST")).Descendants("Image").Single().Value)
        Assert.Equal(Path.Combine(folder, "copy.SST"), form.project.filename)

        Dim datapath As String = form.txt_ProjectDataPath.Text
        ' tale.SST already exists, so the save is refused; the data path and the file name must
        ' both still point at the copy.
        Dim messages = Run(form, "toolstrip_SaveProjectAs_click", Path.Combine(folder, "tale.SST"), "OK")
        Assert.StartsWith("Please select a different name", messages.Single())
        Assert.Equal(datapath, form.txt_ProjectDataPath.Text)
        Assert.Equal(Path.Combine(folder, "copy.SST"), form.project.filename)
    End Sub

    <Fact>
    Public Sub Load_project_brings_back_every_field_and_frame()
        Dim folder = NewFolder()
        Dim saved = NewProject(folder, NewImage(folder, "a.jpg", 128, 96), NewImage(folder, "b.jpg", 128, 96))
        ' The angle brackets and ampersand check that the text survives escaping in the XML and
        ' reads back unchanged.
        saved.txt_series.Text = "Series <1> & co"
        saved.txt_title.Text = "Title"
        saved.txt_author.Text = "Author"
        saved.txt_illustrator.Text = "Illustrator"
        saved.txt_buildby.Text = "Builder"
        saved.txt_PlayerFilename.Text = "player.prg"
        saved.cmb_Duration.SelectedIndex = 3
        saved.chk_AddPlayerToOutput.Checked = True
        saved.chk_CompressLoaderFile.Checked = False
        saved.chk_UseFastloader.Checked = False
        saved.chk_AddSafeZone.Checked = True
        For frame As Integer = 1 To 2
            ' Each frame gets distinct values, such as contrast 141 and 142, so a frame that loads
            ' into the wrong slot fails the comparison.
            saved.frame_contrast(frame) = 140 + frame
            saved.frame_brightness(frame) = -20 - frame
            saved.frame_thresshold(frame) = 40 + frame
            saved.frame_advance(frame) = frame - 1
            saved.frame_align(frame) = frame
            saved.frame_text_A1(frame) = "a<b " & frame
            saved.frame_text_A2(frame) = ""
            saved.frame_text_B1(frame) = "x & y " & frame
            saved.frame_text_B2(frame) = "z " & frame
        Next
        Run(saved, "toolstrip_SaveProject_click")

        Dim loaded = NewForm()
        Run(loaded, "toolstrip_LoadProject_click", Path.Combine(folder, "tale.SST"))

        Dim fields As Func(Of frm_Main, Object)() = {
            Function(f) f.txt_ProjectDataPath.Text, Function(f) f.txt_series.Text, Function(f) f.txt_title.Text, Function(f) f.txt_author.Text,
            Function(f) f.txt_illustrator.Text, Function(f) f.txt_buildby.Text, Function(f) f.txt_PlayerFilename.Text, Function(f) f.txt_totalframes.Text,
            Function(f) f.cmb_Duration.SelectedIndex, Function(f) f.chk_AddPlayerToOutput.Checked, Function(f) f.chk_CompressLoaderFile.Checked,
            Function(f) f.chk_UseFastloader.Checked, Function(f) f.chk_AddSafeZone.Checked}
        For Each field In fields
            Assert.Equal(field(saved), field(loaded))
        Next
        Dim frames As Func(Of frm_Main, Array)() = {
            Function(f) f.frame_imagefilename, Function(f) f.frame_contrast, Function(f) f.frame_brightness, Function(f) f.frame_thresshold,
            Function(f) f.frame_advance, Function(f) f.frame_align, Function(f) f.frame_text_A1, Function(f) f.frame_text_A2,
            Function(f) f.frame_text_B1, Function(f) f.frame_text_B2}
        For Each values In frames
            ' The frame arrays are 1-based with slot 0 unused, so Skip(1) compares only the real
            ' frames.
            Assert.Equal(values(saved).Cast(Of Object).Skip(1), values(loaded).Cast(Of Object).Skip(1))
        Next
        ' Frame 1 is shown.
        Assert.Equal({141, -21, 41}, {loaded.trk_Contrast.Value, loaded.trk_Brightness.Value, loaded.trk_Thresshold.Value})
        Assert.Equal("a<b 1", loaded.txt_subtitle_A1.Text)
        ' The overview thumbnail is filled, showing that loading also redraws the frame strip.
        Assert.NotNull(loaded.pic_overview_1.Image)
    End Sub

    <Fact>
    Public Sub Load_project_finds_a_moved_data_folder_beside_it()
        Dim folder = NewFolder()
        Run(NewProject(folder, NewImage(folder, "a.jpg", 128, 96)), "toolstrip_SaveProject_click")
        ' Moving the whole folder leaves the path stored in the project file pointing at a folder
        ' that no longer exists.
        Dim moved As String = folder & "_moved"
        Directory.Move(folder, moved)

        Dim form = NewForm()
        Dim messages = Run(form, "toolstrip_LoadProject_click", Path.Combine(moved, "tale.SST"), "OK")
        Assert.StartsWith("Project datafolder path mismatch", messages.Single())
        Assert.True(Directory.Exists(form.txt_ProjectDataPath.Text))
        ' GetFullPath normalises the text box value, so only the location is compared, not how the
        ' path is written.
        Assert.Equal(Path.Combine(moved, "tale_data"), Path.GetFullPath(form.txt_ProjectDataPath.Text))
        Assert.NotNull(form.pic_Source.Image)
    End Sub

    <Fact>
    Public Sub Prev_Next_and_the_overview_thumbnails_move_through_the_frames()
        Dim folder = NewFolder()
        ' Five 128x96 images give a five-frame project.
        Dim form = NewProject(folder, Enumerable.Range(1, 5).Select(Function(i) NewImage(folder, i & ".jpg", 128, 96)).ToArray())
        Run(form, "btn_Next_Click")
        Assert.Equal(5, form.numctrl_currentframe.Value)
        Run(form, "btn_Prev_Click")
        Run(form, "btn_Prev_Click")
        Assert.Equal(3, form.numctrl_currentframe.Value)

        Dim labels = {form.lbl_overview_n3, form.lbl_overview_n2, form.lbl_overview_n1, form.lbl_overview_1, form.lbl_overview_2, form.lbl_overview_3}
        ' Frame 3 is shown, so the six thumbnails stand for frames 0, 1, 2 and 4, 5, 6; the slots
        ' outside 1 to 5 are left blank, with no image.
        Assert.Equal({"", "1", "2", "4", "5", ""}, labels.Select(Function(l) l.Text))
        Assert.NotNull(form.pic_overview_n2.Image)
        Assert.Null(form.pic_overview_3.Image)

        ' A click on the thumbnail two to the right jumps from frame 3 to frame 5, and the one
        ' three to the left then goes from 5 to 2.
        Run(form, "pic_overview_2_Click")
        Assert.Equal(5, form.numctrl_currentframe.Value)
        Run(form, "pic_overview_n3_Click")
        Assert.Equal(2, form.numctrl_currentframe.Value)
        ' From frame 2, three steps back pass frame 1, so Prev must stop at the first frame.
        For i As Integer = 1 To 3
            Run(form, "btn_Prev_Click")
        Next
        Assert.Equal(1, form.numctrl_currentframe.Value)
    End Sub

    ''' <summary>
    ''' Every frame's values move with it when a frame is added before, after, or deleted.
    ''' </summary>
    <Fact>
    Public Sub Add_before_add_after_and_delete_keep_the_frames_in_order()
        Dim form = NewProject(NewFolder())
        ' Frames 1 to 3 carry their number in every value.
        For frame As Integer = 1 To 3
            ' Frames 2 and 3 are appended, and each becomes the shown frame, so the controls set
            ' below belong to it.
            If frame > 1 Then Run(form, "btn_AddAfter_Click")
            form.txt_subtitle_A1.Text = "A1 " & frame
            form.txt_subtitle_A2.Text = "A2 " & frame
            form.txt_subtitle_B1.Text = "B1 " & frame
            form.txt_subtitle_B2.Text = "B2 " & frame
            ' Advance becomes 1, 0, 1 and align 0, 1, 2, so no two neighbouring frames share the
            ' same values.
            form.cmb_ImageAdvance.SelectedIndex = frame Mod 2
            form.cmb_ImageAlign.SelectedIndex = frame - 1
            form.trk_Thresshold.Value = frame
            ' Setting a TrackBar's Value in code does not raise Scroll, so the handler is called
            ' directly to store the threshold in the frame.
            Run(form, "trk_Thresshold_Scroll")
            form.frame_imagefilename(frame) = frame & ".jpg"
            form.frame_contrast(frame) = frame
            form.frame_brightness(frame) = frame
        Next
        ' txt_totalframes gives the count, and frames run from 1 to that count; each frame is
        ' folded into one string that holds all ten of its values.
        Dim order = Function() Enumerable.Range(1, Val(form.txt_totalframes.Text)).Select(
            Function(i) String.Join(",", form.frame_text_A1(i), form.frame_text_A2(i), form.frame_text_B1(i), form.frame_text_B2(i), form.frame_imagefilename(i),
                                    form.frame_contrast(i), form.frame_brightness(i), form.frame_thresshold(i), form.frame_advance(i), form.frame_align(i))).ToArray()
        Dim frames = order()
        ' The values a new frame starts with: empty subtitles, no image, contrast 100, brightness
        ' 0, threshold 128, advance and align 0.
        Dim blank As String = ",,,,-undefined-,100,0,128,0,0"

        Run(form, "btn_Prev_Click")
        ' From frame 2, Add before puts a blank frame at position 2 and shows it, so the old
        ' frames 2 and 3 move to positions 3 and 4.
        Run(form, "btn_AddBefore_Click")
        Assert.Equal({frames(0), blank, frames(1), frames(2)}, order())
        Assert.Equal(2, form.numctrl_currentframe.Value)
        Run(form, "btn_AddAfter_Click")
        Assert.Equal({frames(0), blank, blank, frames(1), frames(2)}, order())
        Assert.Equal(3, form.numctrl_currentframe.Value)

        ' Answering No keeps all five frames; Length minus 1 counts them because slot 0 of the
        ' array is not a frame.
        Run(form, "btn_DeleteFrame_Click", "No")
        Assert.Equal(5, form.frame_text_A1.Length - 1)
        ' Deletes the blank at position 3, and the old frame 2 takes that position; Prev then
        ' shows the other blank at 2, which the next delete removes.
        Run(form, "btn_DeleteFrame_Click", "Yes")
        Run(form, "btn_Prev_Click")
        Run(form, "btn_DeleteFrame_Click", "Yes")
        Assert.Equal(frames, order())
        ' After those deletions, position 2 holds the original frame 2, and its subtitle is shown.
        Assert.Equal("A1 2", form.txt_subtitle_A1.Text)

        ' The last frame deleted shows the one before it; one frame always stays.
        Run(form, "btn_Next_Click")
        Run(form, "btn_DeleteFrame_Click", "Yes")
        Run(form, "btn_DeleteFrame_Click", "Yes")
        Assert.Equal({frames(0)}, order())
        ' No answer is passed: with a single frame left, the delete must keep it.
        Run(form, "btn_DeleteFrame_Click")
        Assert.Equal("1", form.txt_totalframes.Text)
    End Sub

    <Fact>
    Public Sub Select_copies_an_image_into_the_data_folder_and_shows_it_dithered_96_high()
        Dim folder = NewFolder()
        ' A 200x150 image scales to 128x96 when made 96 high, since 200 times 96 divided by 150 is
        ' 128.
        Dim form = NewProject(folder, NewImage(folder, "a.jpg", 200, 150))
        Dim data As String = Path.Combine(folder, "tale_data")

        Assert.True(File.Exists(Path.Combine(data, "a.jpg")))
        Assert.Equal("a.jpg", form.frame_imagefilename(1))
        Dim preview As Bitmap = form.pic_Dest.Image
        Assert.Equal({128, 96}, {preview.Width, preview.Height})
        ' Every preview pixel must be pure black or white, which shows that the dithered output is
        ' shown rather than the scaled grey image.
        Assert.All(Enumerable.Range(0, 128 * 96), Sub(i) Assert.Contains(preview.GetPixel(i Mod 128, i \ 128).R, {0, 255}))

        ' An image already in the data folder is used as it is, without a question.
        NewImage(data, "b.jpg", 96, 96)
        ' An empty message list means no question was asked, because b.jpg is already inside the
        ' data folder.
        Assert.Empty(Run(form, "btn_ImageSelect_Click", Path.Combine(data, "b.jpg")))
        Assert.Equal("b.jpg", form.frame_imagefilename(1))
        Assert.Equal(96, form.pic_Dest.Image.Width)

        ' Refresh reads the frame's image again.
        form.pic_Dest.Image = Nothing
        Run(form, "btn_refresh_Click")
        Assert.Equal(96, form.pic_Dest.Image.Width)
    End Sub

    <Fact>
    Public Sub Sliders_and_default_are_stored_per_frame()
        Dim folder = NewFolder()
        Dim form = NewProject(folder, NewImage(folder, "a.jpg", 128, 96), NewImage(folder, "b.jpg", 128, 96))
        form.trk_Contrast.Value = 150
        form.trk_Brightness.Value = 30
        ' As with the threshold, changing slider values in code raises no Scroll event, so the
        ' shared handler is run to store contrast and brightness for frame 2.
        Run(form, "contrast_and_brightness")
        form.trk_Thresshold.Value = 200
        Run(form, "trk_Thresshold_Scroll")

        Run(form, "btn_Prev_Click")
        ' Frame 1 still has the default contrast 100, brightness 0 and threshold 128, so the
        ' values of frame 2 did not leak into it.
        Assert.Equal({100, 0, 128}, {form.trk_Contrast.Value, form.trk_Brightness.Value, form.trk_Thresshold.Value})
        Run(form, "btn_Next_Click")
        Assert.Equal({150, 30, 200}, {form.trk_Contrast.Value, form.trk_Brightness.Value, form.trk_Thresshold.Value})

        Run(form, "btn_default_Click")
        ' The reset goes into frame 2's stored values, not only into the sliders.
        Assert.Equal({100, 0, 128}, {form.frame_contrast(2), form.frame_brightness(2), form.frame_thresshold(2)})
    End Sub

    <Fact>
    Public Sub Playback_properties_and_subtitles_are_stored_per_frame()
        Dim form = NewProject(NewFolder())
        Run(form, "btn_AddAfter_Click")
        form.cmb_ImageAdvance.SelectedIndex = 1
        form.cmb_ImageAlign.SelectedIndex = 2
        form.txt_subtitle_B2.Text = "The end"

        Run(form, "btn_Prev_Click")
        ' Frame 1 keeps advance, align and subtitle at their defaults, so each frame holds its own
        ' values.
        Assert.Equal({0, 0}, {form.cmb_ImageAdvance.SelectedIndex, form.cmb_ImageAlign.SelectedIndex})
        Assert.Equal("", form.txt_subtitle_B2.Text)
        Run(form, "btn_Next_Click")
        Assert.Equal({1, 2}, {form.cmb_ImageAdvance.SelectedIndex, form.cmb_ImageAlign.SelectedIndex})
        Assert.Equal("The end", form.txt_subtitle_B2.Text)
    End Sub

    <Fact>
    Public Sub Browse_copies_the_player_into_the_data_folder_and_keeps_its_name()
        Dim folder = NewFolder()
        File.WriteAllBytes(Path.Combine(folder, "player.prg"), {1, 8, &H60})
        Dim form = NewProject(folder)
        ' Yes answers the question asked after the file is chosen; the test then expects the file
        ' copied byte for byte under the same name.
        Run(form, "btn_PlayerSelect_Click", Path.Combine(folder, "player.prg"), "Yes")

        Assert.Equal({1, 8, &H60}, File.ReadAllBytes(Path.Combine(folder, "tale_data", "player.prg")))
        Assert.Equal("player.prg", form.txt_PlayerFilename.Text)
        Run(form, "toolstrip_SaveProject_click")
        Assert.Equal("player.prg", XDocument.Load(Path.Combine(folder, "tale.SST")).Descendants("Playerfilename").Single().Value)
    End Sub

    ''' <summary>
    ''' 8x8 cells left to right, then band by band down; 8 bytes a cell, top row first, the left
    ''' pixel in the high bit. A width that is no multiple of 8 (or of 4) leaves out the part cell.
    ''' </summary>
    <Fact>
    Public Sub Export_current_image_to_hires_binary_writes_the_preview_in_8x8_cells()
        ' With no image shown there is nothing to export.
        Assert.Equal({"Sorry, there is nothing to export..."}, Run(NewForm(), "ExportCurrentImageToHiresBinaryToolStripMenuItem_Click", "OK"))

        Dim folder = NewFolder()
        ' A width of 130 is not a multiple of 8, so the last two pixel columns fall outside the 16
        ' whole cells and are left out.
        Dim form = NewProject(folder, NewImage(folder, "a.jpg", 130, 96))
        Dim bin As String = Path.Combine(folder, "hires.bin")
        Run(form, "ExportCurrentImageToHiresBinaryToolStripMenuItem_Click", bin)

        Dim preview As Bitmap = form.pic_Dest.Image
        Assert.Equal(130, preview.Width)
        Dim expected As New List(Of Byte)
        ' 12 bands of 8 rows times 16 cells times 8 bytes gives 1536 bytes expected.
        For y As Integer = 0 To 95 Step 8
            For x As Integer = 0 To 127 Step 8
                For iy As Integer = 0 To 7
                    Dim b As Integer = 0
                    For ix As Integer = 0 To 7
                        ' Shifting left before adding a bit moves the leftmost pixel into bit 7:
                        ' white, black and then six black pixels give 128.
                        b = b * 2 + If(preview.GetPixel(x + ix, y + iy).R = 255, 1, 0)
                    Next
                    expected.Add(b)
                Next
            Next
        Next
        Assert.Equal(expected, File.ReadAllBytes(bin))
    End Sub

    <Fact>
    Public Sub Exit_asks_first_and_offers_to_save_the_project()
        Dim folder = NewFolder()
        Dim form = NewProject(folder)
        form.txt_author.Text = "Someone"
        Run(form, "toolstrip_Exit_Click", "No")
        ' No stops the exit, so the form stays open.
        Assert.False(form.IsDisposed)

        ' The first Yes confirms exit, and the second accepts the offer to save, so the author
        ' typed above must reach the file.
        Run(form, "toolstrip_Exit_Click", "Yes", "Yes")
        Assert.True(form.IsDisposed)
        Assert.Equal("Someone", XDocument.Load(Path.Combine(folder, "tale.SST")).Descendants("Author").Single().Value)
    End Sub

    ''' <summary>
    ''' Burkes error diffusion: pixels end black or white, and the error spread to the neighbours
    ''' keeps the average of a grey area. A higher hardness spreads less of it.
    ''' </summary>
    <Fact>
    Public Sub Burkes_dithering_keeps_the_average_grey_and_hardness_spreads_less()
        Dim conversion As New cls_ImageConversion
        ' 66 wide: the rows of the locked bits are padded.
        Dim white = Function(hardness As Integer)
                        ' Grey level 100 of 255 is about 0.39, so an error spread that keeps the
                        ' average should leave roughly that share of pixels white.
                        Dim bmp = conversion.ToBW_Burkes(Grey(66, 64, 100), 0, hardness)
                        Dim pixels = Enumerable.Range(0, 66 * 64).Select(Function(i) bmp.GetPixel(i Mod 66, i \ 66).ToArgb()).ToList()
                        Assert.All(pixels, Sub(p) Assert.Contains(p, {Color.Black.ToArgb(), Color.White.ToArgb()}))
                        Return pixels.Where(Function(p) p = Color.White.ToArgb()).Count() / pixels.Count
                    End Function
        Assert.InRange(white(32), 0.36, 0.42)
        ' With hardness 255, little error is spread, so a mid-dark grey mostly rounds to black.
        Assert.InRange(white(255), 0, 0.2)
    End Sub

    ''' <summary>
    ''' Contrast (in percent) scales each channel, brightness (in percent of full scale) is added.
    ''' </summary>
    <Fact>
    Public Sub Brightness_and_contrast_scale_and_shift_the_channels()
        Dim conversion As New cls_ImageConversion
        ' Reads the red channel of one inner pixel from a uniform grey 100 after the change.
        Dim pixel = Function(bright As Integer, contr As Integer) conversion.ChangeBrightnessContrast(Grey(4, 4, 100), bright, contr).GetPixel(1, 1).R
        Assert.Equal(100, pixel(0, 100))
        ' Contrast 50 halves the channel, giving about 50.
        Assert.InRange(pixel(0, 50), 49, 51)
        ' Brightness 20 adds 20 percent of 255, about 51, giving about 151.
        Assert.InRange(pixel(20, 100), 150, 152)
        ' Brightness -100 takes off a full 255, and the result is held at 0 rather than going
        ' negative.
        Assert.Equal(0, pixel(-100, 100))
    End Sub

    Private Function Grey(width As Integer, height As Integer, level As Integer) As Bitmap
        Dim bmp As New Bitmap(width, height)
        ' Clearing the whole bitmap with one colour gives a uniform grey for each test.
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.FromArgb(level, level, level))
        End Using
        Return bmp
    End Function

End Class
