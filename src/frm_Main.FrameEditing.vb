' Edits the per-frame project data kept in parallel arrays indexed by the current frame number:
' text lines, image file name, contrast, brightness, threshold, advance and alignment. The insert
' and delete handlers shift all ten arrays together. They keep txt_totalframes and the maximum of
' numctrl_currentframe in step with the frame count, then reload the image. The file pickers copy
' outside files into the project data folder and store only the bare file name. The slider and
' combo handlers write the control value into the current frame's slot, guarded by
' project.available, and the slider handlers then call UpdateAll.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' available gates the slider and combo handlers below, so control changes made while it is
    ''' False leave the frame arrays untouched.
    ''' </summary>
    Public Structure project_struct                'record with the dialog-fields (input+output data)
        Dim available As Boolean
        Dim filename As String
    End Structure

#Region "scrolling next button and add/delete frames"
    ''' <summary>
    ''' Inserts a default frame at the current position, and frames from there up move one slot
    ''' higher. Example with 3 frames and frame 2 shown: the count becomes 4 and the loop runs a =
    ''' 4, 3, 2, copying 3 to 4, 2 to 3 and 1 to 2. Slot 2 is then overwritten with defaults.
    ''' </summary>
    Private Sub btn_AddBefore_Click(sender As System.Object, e As System.EventArgs) Handles btn_AddBefore.Click
        txt_totalframes.Text = Val(txt_totalframes.Text) + 1
        ' Called with the new count before the loop, which writes to index txt_totalframes.
        Redim_ProjectArrays(Val(txt_totalframes.Text))
        ' Runs downward so each slot is read before it is overwritten; an upward loop would copy
        ' one frame into every higher slot.
        For a As Integer = Val(txt_totalframes.Text) To numctrl_currentframe.Value Step -1
            frame_text_A1(a) = frame_text_A1(a - 1)
            frame_text_A2(a) = frame_text_A2(a - 1)
            frame_text_B1(a) = frame_text_B1(a - 1)
            frame_text_B2(a) = frame_text_B2(a - 1)
            frame_imagefilename(a) = frame_imagefilename(a - 1)
            frame_contrast(a) = frame_contrast(a - 1)
            frame_brightness(a) = frame_brightness(a - 1)
            frame_thresshold(a) = frame_thresshold(a - 1)
            frame_advance(a) = frame_advance(a - 1)
            frame_align(a) = frame_align(a - 1)
        Next
        frame_text_A1(numctrl_currentframe.Value) = default_subtitle_text_1
        frame_text_A2(numctrl_currentframe.Value) = default_subtitle_text_2
        frame_text_B1(numctrl_currentframe.Value) = default_subtitle_text_1
        frame_text_B2(numctrl_currentframe.Value) = default_subtitle_text_2
        frame_imagefilename(numctrl_currentframe.Value) = default_imagefilename
        frame_contrast(numctrl_currentframe.Value) = default_contrast
        frame_brightness(numctrl_currentframe.Value) = default_brightness
        frame_thresshold(numctrl_currentframe.Value) = default_thresshold
        frame_advance(numctrl_currentframe.Value) = default_advance
        frame_align(numctrl_currentframe.Value) = default_align
        ' The shown frame number does not change, so the new default frame becomes the displayed
        ' one and has to be loaded explicitly.
        numctrl_currentframe.Maximum = Val(txt_totalframes.Text)
        Load_image(numctrl_currentframe.Value)
    End Sub

    Private Sub btn_AddAfter_Click(sender As System.Object, e As System.EventArgs) Handles btn_AddAfter.Click
        Addframe()
    End Sub

    ''' <summary>
    ''' Inserts a default frame just after the current one and moves to it. Example with 3 frames
    ''' and frame 2 shown: the count becomes 4 and the loop runs a = 4, 3, copying 3 to 4 and 2 to
    ''' 3. Slot 3 gets defaults, and the control then shows frame 3.
    ''' </summary>
    Private Sub Addframe()
        txt_totalframes.Text = Val(txt_totalframes.Text) + 1
        Redim_ProjectArrays(Val(txt_totalframes.Text))
        For a As Integer = Val(txt_totalframes.Text) To numctrl_currentframe.Value + 1 Step -1
            frame_text_A1(a) = frame_text_A1(a - 1)
            frame_text_A2(a) = frame_text_A2(a - 1)
            frame_text_B1(a) = frame_text_B1(a - 1)
            frame_text_B2(a) = frame_text_B2(a - 1)
            frame_imagefilename(a) = frame_imagefilename(a - 1)
            frame_contrast(a) = frame_contrast(a - 1)
            frame_brightness(a) = frame_brightness(a - 1)
            frame_thresshold(a) = frame_thresshold(a - 1)
            frame_advance(a) = frame_advance(a - 1)
            frame_align(a) = frame_align(a - 1)
        Next
        frame_text_A1(numctrl_currentframe.Value + 1) = default_subtitle_text_1
        frame_text_A2(numctrl_currentframe.Value + 1) = default_subtitle_text_2
        frame_text_B1(numctrl_currentframe.Value + 1) = default_subtitle_text_1
        frame_text_B2(numctrl_currentframe.Value + 1) = default_subtitle_text_2
        frame_imagefilename(numctrl_currentframe.Value + 1) = default_imagefilename
        frame_contrast(numctrl_currentframe.Value + 1) = default_contrast
        frame_brightness(numctrl_currentframe.Value + 1) = default_brightness
        frame_thresshold(numctrl_currentframe.Value + 1) = default_thresshold
        frame_advance(numctrl_currentframe.Value + 1) = default_advance
        frame_align(numctrl_currentframe.Value + 1) = default_align
        numctrl_currentframe.Maximum = Val(txt_totalframes.Text)
        ' Maximum is raised first because NumericUpDown throws when Value is set above Maximum.
        numctrl_currentframe.Value = numctrl_currentframe.Value + 1
    End Sub

    ''' <summary>
    ''' Removes the current frame by moving every later frame down one slot, then shrinks the count;
    ''' this handler never removes the only remaining frame. Example with 3 frames and frame 2
    ''' shown: the loop copies 3 to 2, the count becomes 2, and frame 2 now holds what was frame 3.
    ''' </summary>
    Private Sub btn_DeleteFrame_Click(sender As Object, e As EventArgs) Handles btn_DeleteFrame.Click
        If Val(txt_totalframes.Text) > 1 Then
            If MessageBox.Show("Are you sure you want to delete this frame?", "Delete frame?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Runs upward so each slot is copied from before it is overwritten; it reads up to
                ' the old count, which is reduced only afterwards.
                For a As Integer = numctrl_currentframe.Value + 1 To Val(txt_totalframes.Text)
                    frame_text_A1(a - 1) = frame_text_A1(a)
                    frame_text_A2(a - 1) = frame_text_A2(a)
                    frame_text_B1(a - 1) = frame_text_B1(a)
                    frame_text_B2(a - 1) = frame_text_B2(a)
                    frame_imagefilename(a - 1) = frame_imagefilename(a)
                    frame_contrast(a - 1) = frame_contrast(a)
                    frame_brightness(a - 1) = frame_brightness(a)
                    frame_thresshold(a - 1) = frame_thresshold(a)
                    frame_advance(a - 1) = frame_advance(a)
                    frame_align(a - 1) = frame_align(a)
                Next
                txt_totalframes.Text = Val(txt_totalframes.Text) - 1
                Redim_ProjectArrays(Val(txt_totalframes.Text))
                ' Lowering Maximum below Value makes NumericUpDown clamp Value, so deleting the
                ' last frame leaves the new last frame shown.
                numctrl_currentframe.Maximum = Val(txt_totalframes.Text)
                Load_image(numctrl_currentframe.Value)
                UpdateAll()
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Picks a JPEG for the current frame. A file outside the project data folder is copied into it
    ''' first, asking before overwriting a file of the same name; declining either prompt leaves the
    ''' frame unchanged.
    ''' </summary>
    Private Sub btn_ImageSelect_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImageSelect.Click
        OpenFileDialog.Title = "Select image for frame" & numctrl_currentframe.Value
        OpenFileDialog.Filter = "Image files (*.jpg)|*.*jpg"
        OpenFileDialog.InitialDirectory = txt_ProjectDataPath.Text
        OpenFileDialog.FileName = ""
        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Compares the data folder's full path with the chosen file's directory as plain
            ' strings, so only a file directly inside that folder skips the copy.
            If Path.GetFullPath(txt_ProjectDataPath.Text) <> Path.GetDirectoryName(OpenFileDialog.FileName) Then
                If MessageBox.Show("The use of files outside the datafolder is not allowed. Do you want to make a copy of the selected file to the project folder and use the copy?", "Copy file to project folder?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If My.Computer.FileSystem.FileExists(txt_ProjectDataPath.Text & "\" & OpenFileDialog.SafeFileName) Then
                        If MessageBox.Show("Error: there is a file with the same name in that folder. Do you want to replace it?", "Overwrite existing file in project folder?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            System.IO.File.Copy(OpenFileDialog.FileName, txt_ProjectDataPath.Text & "\" & OpenFileDialog.SafeFileName, True)
                        Else
                            Exit Sub
                        End If
                    Else
                        ' No overwrite flag here, because FileExists just returned False for this
                        ' target.
                        System.IO.File.Copy(OpenFileDialog.FileName, txt_ProjectDataPath.Text & "\" & OpenFileDialog.SafeFileName)
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' Only the name without its path is stored; by this point the file sits in the data
            ' folder, either directly or as a copy.
            frame_imagefilename(numctrl_currentframe.Value) = OpenFileDialog.SafeFileName
            Load_image(numctrl_currentframe.Value)
        End If
    End Sub

    ''' <summary>
    ''' Same copy-into-project flow as the image picker, but the chosen .prg name goes into
    ''' txt_PlayerFilename instead of a frame slot.
    ''' </summary>
    Private Sub btn_PlayerSelect_Click(sender As System.Object, e As System.EventArgs) Handles btn_PlayerSelect.Click
        OpenFileDialog.Title = "Select player .PRG file" & numctrl_currentframe.Value
        OpenFileDialog.Filter = "PRG files (*.prg)|*.*prg"
        OpenFileDialog.InitialDirectory = txt_ProjectDataPath.Text
        OpenFileDialog.FileName = ""
        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Path.GetFullPath(txt_ProjectDataPath.Text) <> Path.GetDirectoryName(OpenFileDialog.FileName) Then
                If MessageBox.Show("The use of files outside the datafolder is not allowed. Do you want to make a copy of the selected file to the project folder and use the copy?", "Copy file to project folder?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If My.Computer.FileSystem.FileExists(txt_ProjectDataPath.Text & "\" & OpenFileDialog.SafeFileName) Then
                        If MessageBox.Show("Error: there is a file with the same name in that folder. Do you want to replace it?", "Overwrite existing file in project folder?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            System.IO.File.Copy(OpenFileDialog.FileName, txt_ProjectDataPath.Text & "\" & OpenFileDialog.SafeFileName, True)
                        Else
                            Exit Sub
                        End If
                    Else
                        System.IO.File.Copy(OpenFileDialog.FileName, txt_ProjectDataPath.Text & "\" & OpenFileDialog.SafeFileName)
                    End If
                Else
                    Exit Sub
                End If
            End If
            txt_PlayerFilename.Text = OpenFileDialog.SafeFileName
        End If
    End Sub

    ''' <summary>
    ''' Setting TrackBar.Value in code does not raise Scroll, so the defaults are written into the
    ''' current frame's slots here rather than by the scroll handlers.
    ''' </summary>
    Private Sub btn_default_Click(sender As Object, e As EventArgs) Handles btn_default.Click
        trk_Contrast.Value = default_contrast
        trk_Brightness.Value = default_brightness
        trk_Thresshold.Value = default_thresshold
        frame_contrast(numctrl_currentframe.Value) = trk_Contrast.Value
        frame_brightness(numctrl_currentframe.Value) = trk_Brightness.Value
        frame_thresshold(numctrl_currentframe.Value) = trk_Thresshold.Value
        UpdateAll()
    End Sub

    Private Sub btn_refresh_Click(sender As Object, e As EventArgs) Handles btn_refresh.Click
        Load_image(numctrl_currentframe.Value)
    End Sub

    ''' <summary>
    ''' Stores the list position itself as the frame's advance value; the project.available check
    ''' keeps list changes made while no project is loaded out of the arrays.
    ''' </summary>
    Private Sub cmb_ImageAdvance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ImageAdvance.SelectedIndexChanged
        If project.available Then
            frame_advance(numctrl_currentframe.Value) = cmb_ImageAdvance.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Stores the list position as the frame's alignment value, with the same project.available
    ''' guard.
    ''' </summary>
    Private Sub cmb_ImageAlign_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ImageAlign.SelectedIndexChanged
        If project.available Then
            frame_align(numctrl_currentframe.Value) = cmb_ImageAlign.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Shared by both sliders: rebuilds the preview from SourceImage using both current values
    ''' rather than adjusting the shown picture, so repeated scrolling does not compound the change.
    ''' Nothing is stored while no image is shown.
    ''' </summary>
    Private Sub contrast_and_brightness(sender As Object, e As EventArgs) Handles trk_Brightness.Scroll, trk_Contrast.Scroll
        If project.available Then
            If Not (pic_Source.Image Is Nothing) Then
                pic_Source.Image = clsImgConversion.ChangeBrightnessContrast(SourceImage, trk_Brightness.Value, trk_Contrast.Value)
                frame_contrast(numctrl_currentframe.Value) = trk_Contrast.Value
                frame_brightness(numctrl_currentframe.Value) = trk_Brightness.Value
                UpdateAll()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Unlike the contrast and brightness handler, this stores the threshold even when no image is
    ''' shown, and it does not touch pic_Source.
    ''' </summary>
    Private Sub trk_Thresshold_Scroll(sender As Object, e As EventArgs) Handles trk_Thresshold.Scroll
        If project.available Then
            frame_thresshold(numctrl_currentframe.Value) = trk_Thresshold.Value
            UpdateAll()
        End If
    End Sub

    ''' <summary>
    ''' Shows a fixed credits text; it reads no project or frame state.
    ''' </summary>
    Private Sub AboutToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem1.Click
        MsgBox("StripStream is created by Sam Porter" & vbCrLf _
               & "Version 1.0 (build date: 2023-03-26)" & vbCrLf _
               & vbCrLf _
               & vbCrLf _
               & vbCrLf _
               & "Special thanks to the people who made my life easier" & vbCrLf _
               & "by writing two great tools. Tools that allowed me to" & vbCrLf _
               & "easily combine the stripstream player program with" & vbCrLf _
               & "the stripstream datafile. This allows for a single .TAP" & vbCrLf _
               & "file holding both the player and the data. This way" & vbCrLf _
               & "users can simply drop the .TAP file in an emulator and" & vbCrLf _
               & "enjoy the show." & vbCrLf _
               & vbCrLf _
               & " - Alex Kowal, for making exomizer.exe" & vbCrLf _
               & " - Chris Benning, for making prg2tap.exe")
    End Sub

End Class
