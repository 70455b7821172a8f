' Frame editor for a project whose per-frame settings sit in parallel arrays indexed by frame
' number. Changing numctrl_currentframe, whether by the Prev/Next buttons, the thumbnail clicks or
' code, drives Load_image. Load_image copies one frame's settings into the controls, shows its
' adjusted image, and then calls Overview for the six neighbours and UpdateAll for the processed
' preview. Loading starts with every control disabled except the menu; creating a project enables
' them, and Clear_project and Redim_ProjectArrays keep the ten arrays the same size. The export
' writes the preview as 8x8 pixel cells, one byte per cell row.
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The prompts appear only while project.available is True; with no project the form closes
    ''' without asking. Settings are saved once exit is confirmed, whatever the answer to the
    ''' project question.
    ''' </summary>
    Private Sub frm_Main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If project.available Then
            If MessageBox.Show("Are you sure you want to exit?", "Exit program?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                My.Settings.Save()
                If MessageBox.Show("Do you want to save the project?", "Save project?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Save_projectsettings()
            Else
                ' Answering No to the exit question keeps the form open.
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Defaults are passed 0 frames, so no array entry is touched before Clear_project sizes the
    ''' arrays to one element.
    ''' </summary>
    Private Sub frm_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_defaultvalues(0)
        Clear_project()
        EnableControls(Me.Controls, False)
        ' The recursive disable above also turned off the menu strip, so it is re-enabled after it
        ' to let the user start or load a project.
        MenuStrip1.Enabled = True
        TabControl1.SelectedIndex = 0 '0= loading page ;  1=imagedata page
        TabControl2.SelectedIndex = 0 'image properties page
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Recurses into each control's children, so controls nested in panels, tabs and group boxes
    ''' get the same Enabled value.
    ''' </summary>
    Sub EnableControls(ByVal controls As Control.ControlCollection, ByVal enable As Boolean)
        Dim ctl As Control
        For Each ctl In controls
            ctl.Enabled = enable
            EnableControls(ctl.Controls, enable)
        Next
    End Sub

    ''' <summary>
    ''' With numberofframes above 0, the arrays are also reset for indices 0 through numberofframes
    ''' inclusive. For example, 5 resets six entries, so every array needs at least numberofframes+1
    ''' elements. With 0 the loop is skipped and not even index 0 is reset.
    ''' </summary>
    Private Sub Set_defaultvalues(ByVal numberofframes As Int64)
        txt_series.Text = default_series
        txt_title.Text = default_title
        txt_author.Text = default_author
        txt_illustrator.Text = default_illustrator
        txt_buildby.Text = default_build_by
        txt_subtitle_A1.Text = default_subtitle_text_1
        txt_subtitle_A2.Text = default_subtitle_text_2
        txt_subtitle_B1.Text = default_subtitle_text_1
        txt_subtitle_B2.Text = default_subtitle_text_2
        cmb_ImageAdvance.SelectedIndex = default_advance
        cmb_ImageAlign.SelectedIndex = default_align
        ' Duration has no default constant here and always goes back to its first item.
        cmb_Duration.SelectedIndex = 0
        chk_AddPlayerToOutput.Checked = default_AddPlayerToOutput
        chk_CompressLoaderFile.Checked = default_CompressLoaderFile
        chk_UseFastloader.Checked = default_UseFastloader
        chk_AddSafeZone.Checked = default_AddSafeZone
        txt_ImageFilename.Text = default_imagefilename
        trk_Contrast.Value = default_contrast
        trk_Brightness.Value = default_brightness
        trk_Thresshold.Value = default_thresshold

        cmb_ImageAdvance.SelectedIndex = default_advance
        cmb_ImageAlign.SelectedIndex = default_align

        If numberofframes > 0 Then
            Dim i As Int64
            For i = 0 To numberofframes
                frame_imagefilename(i) = default_imagefilename
                frame_contrast(i) = default_contrast
                frame_brightness(i) = default_brightness
                frame_thresshold(i) = default_thresshold
                frame_advance(i) = default_advance
                frame_align(i) = default_align
                frame_text_A1(i) = default_subtitle_text_1
                frame_text_A2(i) = default_subtitle_text_2
                frame_text_B1(i) = default_subtitle_text_1
                frame_text_B2(i) = default_subtitle_text_2
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Stops at frame 1, the lowest frame number once a project exists.
    ''' </summary>
    Private Sub btn_Prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Prev.Click
        If numctrl_currentframe.Value > 1 Then numctrl_currentframe.Value = numctrl_currentframe.Value - 1
    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        ' The upper limit is the control's Maximum, not txt_totalframes.
        If numctrl_currentframe.Value < numctrl_currentframe.Maximum Then numctrl_currentframe.Value = numctrl_currentframe.Value + 1
    End Sub

    Private Sub numctrl_currentframe_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numctrl_currentframe.ValueChanged
        ' Lets other code set the counter without loading a frame.
        If numctrl_currentframe_disablehandler Then
            Exit Sub
        End If

        ' Val also returns 0 for empty or non-numeric text, so a cleared project loads nothing.
        ' Clear_project relies on this when it sets the counter to 0.
        If Val(txt_totalframes.Text) = 0 Then
            Exit Sub
        End If

        Load_image(numctrl_currentframe.Value)
    End Sub

    ''' <summary>
    ''' Returns True only when the frame's file exists in the project data folder. The frame's
    ''' settings are copied into the controls in either case.
    ''' </summary>
    Private Function Load_image(ByVal frame_ID As Integer) As Boolean
        Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID)

        If My.Computer.FileSystem.FileExists(fullfilename) Then
            ' The stream is opened read-only. Copying the decoded image into a new Bitmap means
            ' the bitmap no longer needs the stream, so it can be closed at once and the file is
            ' not held open.
            Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
            SourceImage = New Bitmap(Image.FromStream(fs))
            fs.Close()
            txt_ImageFilename.Text = System.IO.Path.GetFileNameWithoutExtension(fullfilename)
            ' Assigning to the function name sets the return value, which is read back below to
            ' choose whether to show the adjusted image.
            Load_image = True
        Else
            ' With no file, both boxes show the error image instead of Nothing, so UpdateAll below
            ' still processes that error image.
            pic_Source.Image = pic_Source.ErrorImage
            pic_Dest.Image = pic_Source.ErrorImage
            txt_ImageFilename.Text = System.IO.Path.GetFileNameWithoutExtension(fullfilename)
            Load_image = False
        End If

        txt_subtitle_A1.Text = frame_text_A1(frame_ID)
        txt_subtitle_A2.Text = frame_text_A2(frame_ID)
        txt_subtitle_B1.Text = frame_text_B1(frame_ID)
        txt_subtitle_B2.Text = frame_text_B2(frame_ID)
        ' TrackBar.Value and ComboBox.SelectedIndex throw when set outside their range, so stored
        ' frame values must lie within each control's limits.
        trk_Contrast.Value = frame_contrast(frame_ID)
        trk_Brightness.Value = frame_brightness(frame_ID)
        trk_Thresshold.Value = frame_thresshold(frame_ID)
        cmb_ImageAdvance.SelectedIndex = frame_advance(frame_ID)
        cmb_ImageAlign.SelectedIndex = frame_align(frame_ID)

        If Load_image = True Then
            ' Uses the slider values just loaded for this frame. SourceImage stays unadjusted and
            ' only the displayed copy changes.
            pic_Source.Image = clsImgConversion.ChangeBrightnessContrast(SourceImage, trk_Brightness.Value, trk_Contrast.Value)
            pic_Source.Refresh()
        End If

        ' UpdateAll reads pic_Source.Image, so it must run after the adjusted image or error image
        ' has been placed there.
        Overview(frame_ID)
        UpdateAll()

        Application.DoEvents()
    End Function

    ''' <summary>
    ''' Scales the displayed source to a height of OutputSizeY, keeping its aspect ratio. For
    ''' example, a 640x480 image with OutputSizeY 200 gives a ratio of 1.333 and a width of
    ''' CInt(266.67) = 267. The scaled image is then passed to ToBW_Burkes with the threshold slider
    ''' value, and the result is placed in the preview panel.
    ''' </summary>
    Private Sub UpdateAll()
        If pic_Source.Image IsNot Nothing Then
            'first up = resize
            Dim DestSizeX As Integer, DestSizeY As Integer, AspectRatio As Double
            ' Processing works on a new Bitmap built from the displayed image rather than on the
            ' box's own image.
            Dim TempImg As New Bitmap(pic_Source.Image)

            ' The / operator divides as Double, so the ratio keeps its fraction.
            AspectRatio = TempImg.Width / TempImg.Height
            DestSizeY = OutputSizeY
            DestSizeX = CInt(DestSizeY * AspectRatio)


            'second = binarize
            pic_Dest.Image = clsImgConversion.ToBW_Burkes(clsImgConversion.ResizeHighQualityTo(TempImg, DestSizeX, DestSizeY), _
                                               0, trk_Thresshold.Value)

            ' A preview wider than the panel is pinned 3 pixels from the left edge. Otherwise it
            ' is centred: panel 400 and image 267 gives 66.5, and converting that to the Integer
            ' Left property rounds to even, giving 66.
            If Panel_preview.Width < pic_Dest.Width Then
                pic_Dest.Left = 3
            Else
                pic_Dest.Left = (Panel_preview.Width - pic_Dest.Width) / 2
            End If

            pic_Dest.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Fills three thumbnails before and three after the given frame. Each box is reset to its
    ''' error image first, so an out-of-range slot or missing file shows that image, and only the
    ''' label is blanked when out of range. Earlier slots need an ID above 0, later ones an ID up to
    ''' txt_totalframes. For example, frame 2 of 4 labels n1 as 1, slots 1 and 2 as 3 and 4, and
    ''' blanks n2, n3 and 3.
    ''' </summary>
    Private Sub Overview(ByVal frame_ID As Integer)
        pic_overview_n3.Image = pic_overview_n3.ErrorImage
        If (frame_ID - 3 > 0) Then
            ' The Integer is converted to text implicitly.
            lbl_overview_n3.Text = frame_ID - 3
            Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID - 3)
            If My.Computer.FileSystem.FileExists(fullfilename) Then
                Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
                ' As in Load_image, the copy lets the stream close right after decoding.
                pic_overview_n3.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Else
            lbl_overview_n3.Text = ""
        End If

        pic_overview_n2.Image = pic_overview_n2.ErrorImage
        If (frame_ID - 2 > 0) Then
            lbl_overview_n2.Text = frame_ID - 2
            Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID - 2)
            If My.Computer.FileSystem.FileExists(fullfilename) Then
                Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
                pic_overview_n2.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Else
            lbl_overview_n2.Text = ""
        End If

        pic_overview_n1.Image = pic_overview_n1.ErrorImage
        If (frame_ID - 1 > 0) Then
            lbl_overview_n1.Text = frame_ID - 1
            Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID - 1)
            If My.Computer.FileSystem.FileExists(fullfilename) Then
                Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
                pic_overview_n1.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Else
            lbl_overview_n1.Text = ""
        End If

        pic_overview_1.Image = pic_overview_1.ErrorImage
        ' Later neighbours are limited by the frame count in the text box, which Val reads.
        If (frame_ID + 1 <= Val(txt_totalframes.Text)) Then
            lbl_overview_1.Text = frame_ID + 1
            Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID + 1)
            If My.Computer.FileSystem.FileExists(fullfilename) Then
                Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
                pic_overview_1.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Else
            lbl_overview_1.Text = ""
        End If

        pic_overview_2.Image = pic_overview_2.ErrorImage
        If (frame_ID + 2 <= Val(txt_totalframes.Text)) Then
            lbl_overview_2.Text = frame_ID + 2
            Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID + 2)
            If My.Computer.FileSystem.FileExists(fullfilename) Then
                Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
                pic_overview_2.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Else
            lbl_overview_2.Text = ""
        End If

        pic_overview_3.Image = pic_overview_3.ErrorImage
        If (frame_ID + 3 <= Val(txt_totalframes.Text)) Then
            lbl_overview_3.Text = frame_ID + 3
            Dim fullfilename As String = txt_ProjectDataPath.Text & "\" & frame_imagefilename(frame_ID + 3)
            If My.Computer.FileSystem.FileExists(fullfilename) Then
                Dim fs As New System.IO.FileStream(fullfilename, IO.FileMode.Open, IO.FileAccess.Read)
                pic_overview_3.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Else
            lbl_overview_3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each thumbnail moves the counter by its own offset, using the same range tests as Overview,
    ''' so a blank slot does nothing. The new value reloads the frame through ValueChanged.
    ''' </summary>
    Private Sub pic_overview_n3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_overview_n3.Click
        If numctrl_currentframe.Value - 3 > 0 Then numctrl_currentframe.Value = numctrl_currentframe.Value - 3
    End Sub

    Private Sub pic_overview_n2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_overview_n2.Click
        If numctrl_currentframe.Value - 2 > 0 Then numctrl_currentframe.Value = numctrl_currentframe.Value - 2
    End Sub

    Private Sub pic_overview_n1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_overview_n1.Click
        If numctrl_currentframe.Value - 1 > 0 Then numctrl_currentframe.Value = numctrl_currentframe.Value - 1
    End Sub

    ''' <summary>
    ''' Later thumbnails check txt_totalframes, not the counter's Maximum.
    ''' </summary>
    Private Sub pic_overview_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_overview_1.Click
        If numctrl_currentframe.Value + 1 <= Val(txt_totalframes.Text) Then numctrl_currentframe.Value = numctrl_currentframe.Value + 1
    End Sub

    Private Sub pic_overview_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_overview_2.Click
        If numctrl_currentframe.Value + 2 <= Val(txt_totalframes.Text) Then numctrl_currentframe.Value = numctrl_currentframe.Value + 2
    End Sub

    Private Sub pic_overview_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_overview_3.Click
        If numctrl_currentframe.Value + 3 <= Val(txt_totalframes.Text) Then numctrl_currentframe.Value = numctrl_currentframe.Value + 3
    End Sub

    ''' <summary>
    ''' Rebuilds the preview only while a project exists.
    ''' </summary>
    Private Sub UpdateProjectSettings()
        If project.available Then
            UpdateAll()
        End If
    End Sub

    Private Sub toolstrip_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolstrip_Exit.Click
        ' Closing raises FormClosing, so the exit and save prompts still apply.
        Me.Close()
    End Sub

    Private Sub ExportCurrentImageToHiresBinaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportCurrentImageToHiresBinaryToolStripMenuItem.Click
        ' Without a preview there are no pixels to pack.
        If pic_Dest.Image Is Nothing Then
            MsgBox("Sorry, there is nothing to export...")
            Exit Sub
        End If
        SaveFileDialog.Title = "Save current hires image data"
        SaveFileDialog.FileName = "hires_data.bin"
        ' With ValidateNames off, the dialog does not check the typed name for invalid characters.
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.Filter = "Data files (*.BIN)|*.BIN|All files (*.*)|*.*"

        If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            SaveHiresImage(pic_Dest.Image, SaveFileDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Reads the bitmap as 24-bit pixels and keeps the first byte of each, the blue byte in this
    ''' format. It then writes cells of 8x8 pixels, left to right within each band of 8 rows and
    ''' bands top to bottom. Each cell is 8 bytes, one per pixel row, with the leftmost pixel in the
    ''' top bit. A 320x200 image gives 40 cells by 25 bands, which is 8000 bytes.
    ''' </summary>
    Private Sub SaveHiresImage(ByVal bmp As Bitmap, ByVal Filename As String)
        'settings for creating the hires data
        Dim bmpData As System.Drawing.Imaging.BitmapData
        Dim pixelFormat As System.Drawing.Imaging.PixelFormat
        Dim rect As Rectangle
        Dim Length As Integer
        Dim scan0 As System.IntPtr

        Dim i As Long
        Dim j As Long 'counter for total pixels
        Dim bits() As Byte
        Dim unpackedimage() As Byte

        pixelFormat = Drawing.Imaging.PixelFormat.Format24bppRgb
        rect = New Rectangle(0, 0, bmp.Width, bmp.Height)
        ' LockBits returns the pixels in the requested 24-bit layout, three bytes per pixel, until
        ' UnlockBits is called in the Finally block.
        bmpData = bmp.LockBits(rect, Drawing.Imaging.ImageLockMode.ReadWrite, pixelFormat)
        scan0 = bmpData.Scan0
        ' Each row of the locked bits takes Stride bytes, which may pad the row after its pixels.
        Length = bmpData.Stride * bmp.Height
        ' A VB upper bound gives Length+1 elements. Marshal.Copy fills the first Length of them.
        ReDim bits(Length)
        ReDim unpackedimage(bmp.Width * bmp.Height)

        System.Runtime.InteropServices.Marshal.Copy(scan0, bits, 0, Length)

        'just convert bmp.bits to bytes instead of Colors
        For j = 0 To unpackedimage.Length - 1
            ' Takes the row's start (j \ Width times Stride) plus three bytes per column. For
            ' example, with width 320 and stride 960, j=645 is row 2, column 5, giving byte
            ' 1920+15 = 1935.
            unpackedimage(j) = bits((j \ bmp.Width) * bmpData.Stride + (j Mod bmp.Width) * 3)
        Next j

        Dim fs As New IO.FileStream(Filename, IO.FileMode.Create)
        Try
            Dim x As Integer, y As Integer, b As Byte
            Dim ix As Integer, iy As Integer
            ' Bands stop at Height-8, so a partial bottom band is dropped. For example, with height
            ' 100 the last band starts at row 88 and rows 96-99 are not written. Cells stop at
            ' Width-8 in the same way.
            For y = 0 To bmp.Height - 7 - 1 Step 8
                For x = 0 To bmp.Width - 7 - 1 Step 8
                    For iy = 0 To 7 Step +1
                        b = 0
                        For ix = 0 To 7
                            ' Doubling shifts the bits left, so the first pixel read ends in the
                            ' highest bit.
                            b = b * 2
                            ' Pixel (x+ix, y+iy) in the one-byte-per-pixel array. For cell x=8,
                            ' y=16, row iy=1, ix=0 at width 320, this is 8 + 5120 + 320 = 5448.
                            i = x + (y * bmp.Width) + (iy * bmp.Width) + ix
                            ' Only an exact 255 sets the bit; every other value counts as 0. A row
                            ' 255,0,0,0,0,0,0,255 gives 129.
                            If unpackedimage(i) = 255 Then b = b + 1
                        Next ix
                        fs.WriteByte(b)
                    Next iy
                Next x
            Next y
        Finally
            ' Runs even if a write throws, so the file is closed and the bitmap unlocked for
            ' further drawing.
            fs.Close()

            bmp.UnlockBits(bmpData)
        End Try
    End Sub

    ''' <summary>
    ''' txt_totalframes is set to 0 before the counter. The ValueChanged raised by setting the
    ''' counter then stops at its zero-frames check instead of loading a frame.
    ''' </summary>
    Private Sub Clear_project()
        project.available = False
        txt_ProjectDataPath.Text = ""
        txt_PlayerFilename.Text = ""
        txt_totalframes.Text = 0
        numctrl_currentframe.Value = 0
        ' Leaves each array with the single element index 0.
        Redim_ProjectArrays(0)
    End Sub

    ''' <summary>
    ''' ReDim Preserve keeps the entries up to the new bound and gives new ones their type's default
    ''' value. Resizing all ten together keeps one index naming the same frame in each array.
    ''' </summary>
    Private Sub Redim_ProjectArrays(ByVal array_size As Integer)
        ReDim Preserve frame_text_A1(array_size)
        ReDim Preserve frame_text_A2(array_size)
        ReDim Preserve frame_text_B1(array_size)
        ReDim Preserve frame_text_B2(array_size)
        ReDim Preserve frame_imagefilename(array_size)
        ReDim Preserve frame_contrast(array_size)
        ReDim Preserve frame_brightness(array_size)
        ReDim Preserve frame_thresshold(array_size)
        ReDim Preserve frame_advance(array_size)
        ReDim Preserve frame_align(array_size)
    End Sub

    ''' <summary>
    ''' Refuses to continue if the project file exists or its data folder already exists. Otherwise
    ''' it creates the folder, resets the form, enables editing, adds a frame and saves.
    ''' </summary>
    Private Sub toolstrip_NewProject_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolstrip_NewProject.Click
        SaveFileDialog.Title = "Select name and location of the projectfile"
        SaveFileDialog.FileName = "new_sst_project.SST"
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.Filter = "StripStream project files (*.SST)|*.SST|All files (*.*)|*.*"

        If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            'make sure this file does not already exist
            If System.IO.File.Exists(SaveFileDialog.FileName) Then
                MsgBox("An error has occured, a file of the same name already exist in this location.")
                Exit Sub
            End If

            Dim fullprojectdatapath As String
            Dim datafolder As String
            ' The data folder is the project file name without its extension plus
            ' sst_datafoldernameend, placed next to the project file.
            datafolder = System.IO.Path.GetFileNameWithoutExtension(SaveFileDialog.FileName) & sst_datafoldernameend
            fullprojectdatapath = System.IO.Path.GetDirectoryName(SaveFileDialog.FileName) & "\" & datafolder
            If Not System.IO.Directory.Exists(fullprojectdatapath) Then
                System.IO.Directory.CreateDirectory(fullprojectdatapath)
            Else
                MsgBox("Please select a different location, this folder already contains a stripstream project.")
                Exit Sub
            End If
            ' The name is accepted: start from the defaults and an empty frame list, as at the
            ' start. Minimum goes back to 0 first, because Clear_project sets the counter to 0.
            numctrl_currentframe.Minimum = 0
            Set_defaultvalues(0)
            Clear_project()
            txt_ProjectDataPath.Text = fullprojectdatapath

            project.filename = SaveFileDialog.FileName
            project.available = True

            ' Everything is enabled first, and then the four fields that only code fills are
            ' turned off again.
            EnableControls(Me.Controls, True)

            txt_ProjectDataPath.Enabled = False
            txt_totalframes.Enabled = False
            txt_ImageFilename.Enabled = False
            txt_PlayerFilename.Enabled = False

            Addframe()
            ' Frames are numbered from 1, as after Load project.
            numctrl_currentframe.Minimum = 1
            Save_projectsettings()
        End If
    End Sub

    Private Sub toolstrip_SaveProject_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolstrip_SaveProject.Click
        ' Saving needs a project created or loaded first.
        If project.available = False Then
            MsgBox("Sorry, there is nothing to save...")
        Else
            Save_projectsettings()
        End If
    End Sub
End Class
