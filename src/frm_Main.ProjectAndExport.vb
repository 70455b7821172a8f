' Manages a StripStream project file and turns the project into a TAP file. Project settings and
' per-frame values live in form controls and in shared arrays indexed by frame number.
' Save_projectsettings writes them to XML, and the load handler reads them back from the same
' element names. Export first saves the project and optionally builds the player with external
' tools. It then walks every frame through Load_image and clsStripStream calls, and may split the
' result by playing time. The Extra_functions handlers measure an existing TAP file or write
' test-tone files through the same class.
Imports System.Xml
Imports vb = Microsoft.VisualBasic
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    'global Project values 

    'local constants 


#Region "Project_file_handling"


    'save the project under a new name...
    Private Sub toolstrip_SaveProjectAs_click(sender As System.Object, e As System.EventArgs) Handles toolstrip_SaveProjectAs.Click
        ' Kept so it can be restored if the chosen name is refused, and used as the source folder
        ' for the copy.
        Dim old_datapath As String = txt_ProjectDataPath.Text
        Dim new_datapath As String = ""

        ' Without a loaded project there is no data folder to copy and no frame arrays to save.
        If (project.available = False) Then
            MsgBox("Sorry, there is nothing to save...")
            Exit Sub
        End If

        'alter the directory pointers

        SaveFileDialog.Title = "Save projectfile and data under a new name"
        ' The dialog's own checks are loosened here, because the existence test below decides
        ' whether the chosen name is accepted.
        SaveFileDialog.FileName = "newfilename.SST"
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.Filter = "StripStream project files (*.SST)|*.SST|All files (*.*)|*.*"
        ' No overwrite prompt is shown because an existing project file at that name is refused
        ' further down anyway.
        SaveFileDialog.OverwritePrompt = False
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'get the current path of the old project
            old_datapath = txt_ProjectDataPath.Text
            'create the new datafolder path and display it
            new_datapath = IO.Path.GetDirectoryName(SaveFileDialog.FileName) & "\" & _
                IO.Path.GetFileNameWithoutExtension(SaveFileDialog.FileName) & _
                sst_datafoldernameend
            ' The new path is shown before the existence test, so the refusal branch has to put
            ' the old path back. Choosing D:\books\ep2.SST gives D:\books\ep2 followed by
            ' sst_datafoldernameend, which is the same rule the loader uses to find a moved data
            ' folder.
            txt_ProjectDataPath.Text = new_datapath
            'the new path file needs to be created.
            If IO.Directory.Exists(new_datapath) = False And IO.File.Exists(SaveFileDialog.FileName) = False Then
                ' The folder is created only when neither the new data folder nor the new project
                ' file exists yet. Both tests are evaluated because the code uses And.
                IO.Directory.CreateDirectory(new_datapath)
            Else
                MsgBox("Please select a different name or location. The selected path already contains a stripstream project of a similar name. Overwriting projectfile data is not allowed, if desired, remove or rename the folder manually.")
                'reset the datapath
                txt_ProjectDataPath.Text = old_datapath
                ' Returning here leaves project.filename and the loaded frame data as they were.
                Exit Sub '(this action should not destroy the current open project state)
            End If
            'copy all files without remorse..
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Everything in the old data folder is copied into the newly created one. The old
            ' folder and the old project file are left in place, so from here on the open project
            ' refers to the copy.
            vb.FileIO.FileSystem.CopyDirectory(old_datapath, new_datapath)

            'Set the project pointers relatively fixed...
            project.filename = SaveFileDialog.FileName

            'saving the projectfile...
            Save_projectsettings()
            ' The settings were written with the new path already in the Datapath text box, so the
            ' new project file points at the new folder.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else
            ' Cancelling changes nothing, since the text box was not touched before the dialog.
            MsgBox("The ""Save as"" action, has been aborted.")
        End If
    End Sub


    ''' <summary>
    ''' Writes the form fields and the frame arrays to project.filename as XML, overwriting any
    ''' existing file. The element names must match those tested in toolstrip_LoadProject_click.
    ''' </summary>
    Private Sub Save_projectsettings()
        Dim i As Long

        ' Without a loaded project the frame arrays may not hold valid data, so nothing is
        ' written.
        If project.available = False Then
            Exit Sub
        End If
        Dim xmlsettings As New XmlWriterSettings()
        xmlsettings.Indent = True
        ' The file is created or truncated at once. If writing fails part way, the previous
        ' project file is already lost.
        Dim xmlprojectwriter As XmlWriter = XmlWriter.Create(project.filename, xmlsettings)

        With xmlprojectwriter
            .WriteStartDocument()
            .WriteComment("This file contains the settings for a 'comic-stream' project")
            ' Layout: one Project root holding a single Info element with the settings and the
            ' frame count, followed by one Frame element per frame as a sibling of Info.
            .WriteStartElement("Project")

            .WriteStartElement("Info")

            .WriteStartElement("Datapath")
            .WriteString(txt_ProjectDataPath.Text)  ' The foldername (or relative path) where the project datafiles are located (original frames and frame-settings)
            .WriteEndElement()
            .WriteStartElement("Series")
            .WriteString(txt_series.Text) 'The series name of the stripstream story
            .WriteEndElement()
            .WriteStartElement("Title")
            .WriteString(txt_title.Text) 'The specific title for this stripstream episode
            .WriteEndElement()
            .WriteStartElement("Author")
            .WriteString(txt_author.Text) 'The author of this story
            .WriteEndElement()
            .WriteStartElement("Illustrator")
            .WriteString(txt_illustrator.Text) 'The illustrator of this story
            .WriteEndElement()
            .WriteStartElement("Buildby")
            .WriteString(txt_buildby.Text) 'The person or number that has build this tap-file
            .WriteEndElement()
            .WriteStartElement("Playerfilename")
            .WriteString(txt_PlayerFilename.Text) 'The filename of the player
            .WriteEndElement()
            .WriteStartElement("Max_duration")
            ' The combo index is stored, not its text, so the saved value only means the same
            ' thing while the list keeps the same item order. The loader assigns it back to
            ' SelectedIndex.
            .WriteString(cmb_Duration.SelectedIndex.ToString) 'The maximum playtime of each tap-file
            .WriteEndElement()
            .WriteStartElement("PlayerEnable")
            ' Boolean.ToString gives "True" or "False", which is exactly the text the loader
            ' compares against.
            .WriteString(chk_AddPlayerToOutput.Checked.ToString) 'enable adding the player to the output file
            .WriteEndElement()
            .WriteStartElement("CompressEnable")
            .WriteString(chk_CompressLoaderFile.Checked.ToString) 'enable compressing the player loader file
            .WriteEndElement()
            .WriteStartElement("FastloaderEnable")
            .WriteString(chk_UseFastloader.Checked.ToString) 'enable to use the fast turboloader
            .WriteEndElement()
            .WriteStartElement("SafeZoneEnable")
            .WriteString(chk_AddSafeZone.Checked.ToString) 'enable adding a safezone at the beginning of the tap file
            .WriteEndElement()

            .WriteStartElement("Frames")

            ' The count is stored inside Info, so it comes before every Frame element. The loader
            ' can therefore size the frame arrays before any frame values arrive.
            .WriteString(txt_totalframes.Text) 'The total number of frames in the StripStream.
            .WriteEndElement()
            ' Closes Info; the Frame elements that follow are children of Project.
            .WriteEndElement()

            ' Frames are numbered from 1, so array entry 0 is never saved. Val turns an empty or
            ' non-numeric count into 0, in which case no Frame elements are written.
            For i = 1 To Val(txt_totalframes.Text)
                'write the project variables for current frame i
                .WriteStartElement("Frame")

                .WriteStartElement("ID")
                .WriteString(i.ToString)
                .WriteEndElement()

                'the image references
                .WriteStartElement("Image")
                ' The ID written just above is what the loader uses to route these values back to
                ' the right array entry.
                .WriteString(frame_imagefilename(i).ToString)
                .WriteEndElement()
                .WriteStartElement("Contrast")
                .WriteString(frame_contrast(i).ToString)
                .WriteEndElement()
                .WriteStartElement("Brightness")
                .WriteString(frame_brightness(i).ToString)
                .WriteEndElement()
                .WriteStartElement("Thresshold")
                .WriteString(frame_thresshold(i).ToString)
                .WriteEndElement()

                'set the image advance
                .WriteStartElement("Advance")
                .WriteString(frame_advance(i).ToString)
                .WriteEndElement()

                'set the image align
                .WriteStartElement("Align")
                .WriteString(frame_align(i).ToString)
                .WriteEndElement()


                'add the subtitles
                .WriteStartElement("Subtitle_A1")
                ' The writer escapes any markup characters in subtitle text. The loader reads
                ' these fields with ReadElementContentAsString, which unescapes them.
                .WriteString(frame_text_A1(i))
                .WriteEndElement()
                .WriteStartElement("Subtitle_A2")
                .WriteString(frame_text_A2(i))
                .WriteEndElement()
                .WriteStartElement("Subtitle_B1")
                .WriteString(frame_text_B1(i))
                .WriteEndElement()
                .WriteStartElement("Subtitle_B2")
                .WriteString(frame_text_B2(i))
                .WriteEndElement()
                .WriteEndElement()

            Next

            ' WriteEndDocument closes the still-open Project element. Close flushes the output and
            ' releases the file.
            .WriteEndDocument()
            .Close()
        End With

    End Sub

    ''' <summary>
    ''' Reads a project file back into the form controls and frame arrays. It then locates the data
    ''' folder, unlocks the form, and shows frame 1.
    ''' </summary>
    Private Sub toolstrip_LoadProject_click(sender As System.Object, e As System.EventArgs) Handles toolstrip_LoadProject.Click

        ' Set when a frame ID exceeds the frame count; it ends the read loop.
        Dim errflag As Boolean = False
        ' Frame fields are stored at this index. It stays 0 until the first ID element is read, so
        ' any frame field that comes earlier lands in entry 0.
        Dim current_id As Long = 0

        OpenFileDialog.Title = "Select StripStream project to be opened"
        OpenFileDialog.Filter = "StripStream project files (*.SST)|*.*SST"
        OpenFileDialog.FileName = ""

        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The project stays marked unavailable until the data folder has been resolved, so
            ' save and export refuse to run during loading or after an early exit.
            project.available = False
            project.filename = OpenFileDialog.FileName


            Dim xmlprojectreader = New XmlTextReader(OpenFileDialog.FileName)
            ' With no resolver, external resources referenced from the file are not fetched.
            xmlprojectreader.XmlResolver = Nothing
            Try
                ' Stops at the end of the document or right after an out-of-range ID is reported.
                While xmlprojectreader.Read() And (Not errflag)
                    Select Case xmlprojectreader.NodeType
                        Case XmlNodeType.Element

                            ' ReadInnerXml, and ReadElementContentAsString (which unescapes the text
                            ' fields), move the reader off this element. The later If tests in
                            ' this pass then see the following whitespace node, whose empty name
                            ' matches none of them.
                            If xmlprojectreader.Name = "Datapath" Then
                                txt_ProjectDataPath.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Series" Then
                                txt_series.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Title" Then
                                txt_title.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Author" Then
                                txt_author.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Illustrator" Then
                                txt_illustrator.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Buildby" Then
                                txt_buildby.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Playerfilename" Then
                                txt_PlayerFilename.Text = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Max_duration" Then
                                ' The stored combo index is restored directly. Val gives 0 for
                                ' empty or non-numeric content.
                                cmb_Duration.SelectedIndex = Val(xmlprojectreader.ReadInnerXml)
                            End If
                            If xmlprojectreader.Name = "PlayerEnable" Then
                                ' Anything other than the exact text "True" clears the checkbox.
                                If xmlprojectreader.ReadInnerXml = "True" Then
                                    chk_AddPlayerToOutput.Checked = True
                                Else
                                    chk_AddPlayerToOutput.Checked = False
                                End If
                            End If
                            If xmlprojectreader.Name = "CompressEnable" Then
                                If xmlprojectreader.ReadInnerXml = "True" Then
                                    chk_CompressLoaderFile.Checked = True
                                Else
                                    chk_CompressLoaderFile.Checked = False
                                End If
                            End If
                            If xmlprojectreader.Name = "FastloaderEnable" Then
                                ' Here the string itself is converted to Boolean. "True" and
                                ' "False" convert, but other text raises a conversion error that
                                ' leaves this handler after the Finally block has closed the
                                ' reader.
                                If xmlprojectreader.ReadInnerXml Then
                                    chk_UseFastloader.Checked = True
                                Else
                                    chk_UseFastloader.Checked = False
                                End If
                            End If
                            If xmlprojectreader.Name = "SafeZoneEnable" Then
                                If xmlprojectreader.ReadInnerXml Then
                                    chk_AddSafeZone.Checked = True
                                Else
                                    chk_AddSafeZone.Checked = False
                                End If
                            End If

                            If xmlprojectreader.Name = "Frames" Then
                                txt_totalframes.Text = xmlprojectreader.ReadInnerXml
                                ' Called as soon as the count is known, which in the saved layout
                                ' is before any Frame element. The frame arrays are written only
                                ' after it has run.
                                Redim_ProjectArrays(Val(txt_totalframes.Text))
                            End If

                            If xmlprojectreader.Name = "ID" Then
                                ' Every later frame field up to the next ID is stored under this
                                ' number.
                                current_id = Val(xmlprojectreader.ReadInnerXml)
                                ' Only the upper bound is checked. An ID of 0, or a missing or
                                ' non-numeric ID, writes into entry 0.
                                If current_id > Val(txt_totalframes.Text) Then
                                    errflag = True
                                    MsgBox("A frame with an ID (" & current_id & ") greater than the total number of frames (" & txt_totalframes.Text & ") was found, import is aborted." & vbNewLine & "Please check file consistency.")
                                End If
                            End If

                            If xmlprojectreader.Name = "Image" Then
                                ' Filenames and subtitles use ReadElementContentAsString so
                                ' escaped characters come back unescaped. Numeric fields use
                                ' ReadInnerXml with Val, so an empty element becomes 0.
                                frame_imagefilename(current_id) = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Contrast" Then
                                frame_contrast(current_id) = Val(xmlprojectreader.ReadInnerXml)
                            End If
                            If xmlprojectreader.Name = "Brightness" Then
                                frame_brightness(current_id) = Val(xmlprojectreader.ReadInnerXml)
                            End If
                            If xmlprojectreader.Name = "Thresshold" Then
                                frame_thresshold(current_id) = Val(xmlprojectreader.ReadInnerXml)
                            End If

                            If xmlprojectreader.Name = "Advance" Then
                                frame_advance(current_id) = Val(xmlprojectreader.ReadInnerXml)
                            End If
                            If xmlprojectreader.Name = "Align" Then
                                frame_align(current_id) = Val(xmlprojectreader.ReadInnerXml)
                            End If

                            If xmlprojectreader.Name = "Subtitle_A1" Then
                                frame_text_A1(current_id) = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Subtitle_A2" Then
                                frame_text_A2(current_id) = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Subtitle_B1" Then
                                frame_text_B1(current_id) = xmlprojectreader.ReadElementContentAsString
                            End If
                            If xmlprojectreader.Name = "Subtitle_B2" Then
                                frame_text_B2(current_id) = xmlprojectreader.ReadElementContentAsString
                            End If
                    End Select
                End While
            Finally
                ' The reader is closed on both normal and exceptional exit, releasing the project
                ' file.
                xmlprojectreader.Close()
            End Try

            ' The stored path is tried first. If it is missing, the folder name is derived from
            ' the opened file's own location with the same rule Save As uses, e.g.
            ' C:\work\story.SST gives C:\work\story followed by sst_datafoldernameend.
            If Not My.Computer.FileSystem.DirectoryExists(txt_ProjectDataPath.Text) Then
                'try again in the same folder as the projectfile was opened.. 
                txt_ProjectDataPath.Text = IO.Path.GetDirectoryName(OpenFileDialog.FileName) & "\" & _
                IO.Path.GetFileNameWithoutExtension(OpenFileDialog.FileName) & _
                sst_datafoldernameend
                ' Only the text box is changed here; the project file on disk keeps the old path
                ' until the project is saved.
                If My.Computer.FileSystem.DirectoryExists(txt_ProjectDataPath.Text) Then
                    'ok found it, update the location of the projectfile in the projectfile itself. 
                    MsgBox("Project datafolder path mismatch." & vbNewLine & vbNewLine & _
                           "The location of the project datafolder does not match the path as defined in the projectfile, the projectfile and its corresponding datafolder seem to have been moved." & vbNewLine & vbNewLine & _
                           "The new path has been detected and the project has been updated with new datafolder path. Please, save the project file to make these changes permanent. " & _
                           "If this is not desired then exit now without saving.")
                Else
                    'whoopa, try again by popping up a browser window to select the correct folder. (The user needs to fix this at least partially his own!
                    If MessageBox.Show("Error: the project folder is not in the same place as defined in the project file. Do you want to select a new location?", "Project folder not found", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' The browser starts in the folder of the opened project file and offers
                        ' no new-folder button, so the user picks an existing folder.
                        FolderBrowserDialog.ShowNewFolderButton = False
                        FolderBrowserDialog.SelectedPath = IO.Path.GetDirectoryName(OpenFileDialog.FileName)
                        If FolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            txt_ProjectDataPath.Text = FolderBrowserDialog.SelectedPath
                        End If
                    Else
                        ' Leaves the project marked unavailable, with the controls in the state
                        ' they were in before loading.
                        Exit Sub
                    End If
                End If
            End If


            ' From here on, saving and exporting accept the project.
            project.available = True
            'switch state to ready for editing/exporting.
            EnableControls(Me.Controls, True)
            'prevent the number of frames to be changed after initialisation as this will result in other disaster
            txt_totalframes.Enabled = False

            'numcontrol init
            numctrl_currentframe.Minimum = 1
            ' The frame selector is bounded by the loaded count, matching the 1-based frame
            ' arrays.
            numctrl_currentframe.Maximum = Val(txt_totalframes.Text)
            ' Frame 1 is selected before Load_image is called for it, so the selector and the
            ' displayed frame agree.
            numctrl_currentframe.Value = 1

            'load the first image frame
            Load_image(numctrl_currentframe.Value)

        Else
            MessageBox.Show("The filename you selected was not found.")
        End If

    End Sub

#End Region

#Region "Export_to_TAP"

    'export to TAP-file if project is available
    Private Sub toolstrip_Export_to_TAP_file_Click(sender As System.Object, e As System.EventArgs) Handles toolstrip_Export_to_TAP_file.Click
        ' Exports the project to a TAP file. It saves the project, optionally builds the player as
        ' TAP data, writes each frame with metadata, subtitles and spacing, and then splits or
        ' finalises the file.
        Dim i As Integer
        Dim duration As Double
        Dim exomizer_prog As String
        Dim Playercode As String
        Dim playercode_tmpfile As String
        Dim src_loaderfile As String
        Dim src_loaderfile2 As String
        Dim prg2tap_prog As String
        Dim totalframes As Integer
        Dim imagefound As Boolean

        Dim frm_ProgressBar As New frm_ProgressBar()
        Dim includePlayer As Boolean = False
        Dim newprocess As New Process

        Dim playertap_tmpfile As String
        Dim safezoneflag As String

        ' All paths are built before the availability check. The two temporary player files live
        ' in the project data folder and are overwritten on each export.
        Playercode = txt_ProjectDataPath.Text & "\" & txt_PlayerFilename.Text
        playercode_tmpfile = txt_ProjectDataPath.Text & "\" & "Plr1.tmp"
        playertap_tmpfile = txt_ProjectDataPath.Text & "\" & "Plr2.tmp"
        exomizer_prog = System.IO.Path.GetFullPath(Application.StartupPath & "\Resources\") & "exomizer.exe"
        prg2tap_prog = System.IO.Path.GetFullPath(Application.StartupPath & "\Resources\") & "prg2tap.exe"
        src_loaderfile = System.IO.Path.GetFullPath(Application.StartupPath & "\Resources\") & "turboloader1.prg"
        src_loaderfile2 = System.IO.Path.GetFullPath(Application.StartupPath & "\Resources\") & "turboloader2.prg"

        ' Checked before the cursor changes, so an early exit leaves the normal cursor.
        If project.available = False Then
            MsgBox("Sorry, there is nothing to export...")
            Exit Sub
        End If

        ' The project is saved first so the exported data and the project file match.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'write the project values to projectfile to avoid loosing unknowingly unsaved information.
        Save_projectsettings()
        'construct the player-loadprogram and compress it with exomizer (check if exomizer-prog is available)
        If chk_AddPlayerToOutput.Checked = True And My.Computer.FileSystem.FileExists(Playercode) Then
            ' The player is included only when the checkbox is on and the player file exists. A
            ' missing file skips the player without a message.
            includePlayer = True
            If chk_CompressLoaderFile.Checked = False Then
                ' Without compression the player file is copied unchanged to the first temp file,
                ' overwriting an earlier one.
                System.IO.File.Copy(Playercode, playercode_tmpfile, True)
            Else
                newprocess.StartInfo.UseShellExecute = False
                newprocess.StartInfo.RedirectStandardError = True
                newprocess.StartInfo.CreateNoWindow = True
                newprocess.StartInfo.FileName = exomizer_prog
                ' Runs exomizer with sfx sys, reading the player file and writing the first temp
                ' file. Paths are quoted with Chr(34) so spaces in folder names survive.
                newprocess.StartInfo.Arguments = " sfx sys " & Chr(34) & Playercode & Chr(34) & " -o " & Chr(34) & playercode_tmpfile & Chr(34)
                ' Waiting for exit ensures the temp file is complete before prg2tap reads it.
                newprocess = System.Diagnostics.Process.Start(newprocess.StartInfo)
                newprocess.WaitForExit()
            End If

            'convert this to a tap file
            newprocess.StartInfo.UseShellExecute = False
            newprocess.StartInfo.RedirectStandardError = True
            newprocess.StartInfo.CreateNoWindow = True
            newprocess.StartInfo.FileName = prg2tap_prog
            ' The flag carries its own trailing space so it can sit between " " and the next
            ' quoted path. When off, only the single separating space remains.
            If chk_AddSafeZone.Checked = False Then safezoneflag = "" Else safezoneflag = "-s "
            If chk_UseFastloader.Checked = False Then
                ' Standard loader: prg2tap turns the first temp file into TAP data in the second
                ' temp file, named STRIPSTREAM.
                newprocess.StartInfo.Arguments = " -n " & """" & "STRIPSTREAM" & """" & " " & safezoneflag & """" & playercode_tmpfile & """" & " " & """" & playertap_tmpfile & """"
                newprocess = System.Diagnostics.Process.Start(newprocess.StartInfo)
                newprocess.WaitForExit()
            Else
                ' Fast-loader path, first run: the two bundled turboloader files are passed with
                ' -p and written to the second temp file.
                newprocess.StartInfo.Arguments = " -n " & """" & "STRIPSTREAM" & """" & " -p " & """" & src_loaderfile & """" & " " & """" & src_loaderfile2 & """" & " " & """" & playertap_tmpfile & """"
                newprocess = System.Diagnostics.Process.Start(newprocess.StartInfo)
                newprocess.WaitForExit()
                'generate a small turboloader alike file
                newprocess.StartInfo.Arguments = " -n " & """" & "STRIPSTREAM" & """" & " -t " & "-a " & safezoneflag & """" & playercode_tmpfile & """" & " " & """" & playertap_tmpfile & """"
                newprocess = System.Diagnostics.Process.Start(newprocess.StartInfo)
                newprocess.WaitForExit()

            End If

        End If

        'ask user for the new tap-filename to store the exported frames.
        SaveFileDialog.Title = "Generate a StripStream compatible TAP-file"
        ' The output name is asked for only after the player data has been prepared, so a
        ' cancelled export still leaves the temp files behind.
        SaveFileDialog.FileName = "StripStream_data.tap"
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.Filter = "Tap files (*.TAP)|*.TAP|All files (*.*)|*.*"

        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            clsStripStream.Statistics_clear()
            ' Statistics are cleared before the header is written, so each export is measured from
            ' an empty state. Every later clsStripStream call appends to the same filename.
            clsStripStream.header(SaveFileDialog.FileName)

            'add the playercode at the beginning of the file
            If includePlayer Then
                ' The player TAP data goes directly after the header and before any frame data.
                clsStripStream.AddPlayerProgram(playertap_tmpfile, SaveFileDialog.FileName)
            End If

            ' A fixed separator of 320 follows the header and player, before the first frame.
            clsStripStream.Separator(SaveFileDialog.FileName, 320)


            totalframes = Val(txt_totalframes.Text)
            ' The progress form counts from 0 to the frame count, one step per loop pass.
            frm_ProgressBar.Init("Processing frames", 0, totalframes)
            frm_ProgressBar.Show()

            'loop through the all the image frames in the TAP file
            For i = 1 To totalframes
                'advance the progressbar
                frm_ProgressBar.Value(i)

                'forcibly update numerical update control as numctrl_currentframe_ValueChanged should not trigger
                numctrl_currentframe_disablehandler = True
                ' The handler flag is raised around the assignment so the selector's ValueChanged
                ' logic does not run. Load_image is then called explicitly for this frame.
                numctrl_currentframe.Value = i
                ' Reset right away, so later user changes to the selector are handled again.
                numctrl_currentframe_disablehandler = False
                'load the image from file and display the data
                imagefound = Load_image(numctrl_currentframe.Value)

                'shift the image to the right position horizontally
                If imagefound = True And cmb_ImageAlign.SelectedIndex = 1 Then clsStripStream.Separator(SaveFileDialog.FileName, (304 - pic_Dest.Image.Width) / 2)

                'Add serie and title metadata every 5 frames
                If (i Mod 5) = 0 Then clsStripStream.Series(SaveFileDialog.FileName, txt_series.Text)
                ' Metadata is spread over the frames in a cycle of five: frame 1 Title, 2 Author,
                ' 3 Illustrator, 4 build info with today's date, 5 Series, 6 Title again, and so
                ' on. An export of three frames never writes Series or build info.
                If (i Mod 5) = 1 Then clsStripStream.Title(SaveFileDialog.FileName, txt_title.Text)
                If (i Mod 5) = 2 Then clsStripStream.Author(SaveFileDialog.FileName, txt_author.Text)
                If (i Mod 5) = 3 Then clsStripStream.Illustrator(SaveFileDialog.FileName, txt_illustrator.Text)
                ' The build date is formatted year/month/day from the export time, not the project
                ' save time.
                If (i Mod 5) = 4 Then clsStripStream.BuildInfo(SaveFileDialog.FileName, txt_buildby.Text, Date.Now.ToString("yyyy/MM/dd"))


                'Adjust the progressbar
                clsStripStream.ProgessBar(SaveFileDialog.FileName, i, totalframes - i)

                'Add subtitles to the current frame
                clsStripStream.Subtitles(SaveFileDialog.FileName, 0, txt_subtitle_A1.Text, txt_subtitle_A2.Text)    'Normal text
                ' Row 0 takes the A text boxes and row 1 the B ones. They are read after
                ' Load_image has run for frame i. Just before this, ProgessBar receives the done
                ' and remaining counts, e.g. frame 3 of 10 passes 3 and 7.
                clsStripStream.Subtitles(SaveFileDialog.FileName, 1, txt_subtitle_B1.Text, txt_subtitle_B2.Text)    'Normal text

                ' A frame whose image is not found still gets metadata, progress, subtitles and
                ' the advance instruction, but no image lines and no image spacing.
                If imagefound = True Then
                    ' Sends the whole width of the processed image, starting at column 0.
                    clsStripStream.ImageLines(SaveFileDialog.FileName, pic_Dest.Image, 0, pic_Dest.Image.Width)
                    Select Case cmb_ImageAlign.SelectedIndex
                        Case 2
                            'do nothing here
                        Case 0
                            ' Item 0, "Right" (each frame right after the one before, as in a
                            ' strip), gets only the fixed 8 after the image; Tight (2) gets nothing.
                            clsStripStream.Separator(SaveFileDialog.FileName, 8)
                        Case 1
                            ' Centred mode pads both sides: the gap before the image is (304 -
                            ' width) / 2, and the gap after it is that plus 8. A 200-wide image
                            ' gets 52 before and 60 after.
                            clsStripStream.Separator(SaveFileDialog.FileName, (304 - pic_Dest.Image.Width) / 2 + 8)
                    End Select
                End If

                'add tap command to stop the tape motor and to prompt the user to continue.
                Select Case cmb_ImageAdvance.SelectedIndex
                    ' Only advance mode 0 adds the pause sequence after the frame. Any other
                    ' selection lets the frames run on without a stop.
                    Case 0
                        clsStripStream.Instruction(SaveFileDialog.FileName, "press key to continue")
                        clsStripStream.RequestToContinue(SaveFileDialog.FileName)
                        clsStripStream.RestoreTapeSpeed(SaveFileDialog.FileName)
                End Select

            Next

            ' The progress form is disposed before the file is measured and split.
            frm_ProgressBar.Dispose()
            ' Measured in seconds, as the limits below show (450 seconds is 7:30).
            duration = clsStripStream.Measure_duration(SaveFileDialog.FileName)

            'determine if the .TAP file needs to be split into several files
            Select Case cmb_Duration.SelectedItem
                ' This matches on the item text, whereas the project file stores the index. A
                ' duration at or under the limit leaves the file whole.
                Case "max. length 7:30"
                    If duration > 450 Then
                        clsStripStream.Split(SaveFileDialog.FileName, 450.0)
                    End If
                Case "max. length 15:00"
                    If duration > 900 Then
                        clsStripStream.Split(SaveFileDialog.FileName, 900.0)
                    End If
                Case "max. length 30:00"
                    If duration > (30.0 * 60) Then
                        clsStripStream.Split(SaveFileDialog.FileName, 30.0 * 60)
                    End If
                Case "max. length 45:00"
                    If duration > (45.0 * 60) Then
                        clsStripStream.Split(SaveFileDialog.FileName, 45.0 * 60)
                    End If
                Case "Split 50/50"
                    ' Splits at duration / 1.9 without a threshold, which is a little past the
                    ' middle: a 1900-second file is split at 1000 seconds.
                    clsStripStream.Split(SaveFileDialog.FileName, duration / 1.9)

                Case "One big file"
                    'no need to split the file, so do nothing
            End Select
            ' Runs after any splitting, on the chosen filename, so the size written into the
            ' header reflects the final contents.
            clsStripStream.UpdateFilesizeInHeader(SaveFileDialog.FileName)


        Else
            ' On cancel, any temp player files from earlier in this handler stay in the data
            ' folder.
            MsgBox("Export operation has been cancelled")
        End If

        ' Reached from both the export and the cancel branch, so the wait cursor is always cleared
        ' after the availability check passes.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "Real_time_preview"

    ''' <summary>
    ''' Each subtitle edit is written straight into the frame arrays at the selected frame, so
    ''' Save_projectsettings and later frame switches see it without a separate commit step.
    ''' </summary>
    Private Sub txt_subtitle_A1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_subtitle_A1.TextChanged
        frame_text_A1(numctrl_currentframe.Value) = txt_subtitle_A1.Text
    End Sub

    Private Sub txt_subtitle_A2_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_subtitle_A2.TextChanged
        frame_text_A2(numctrl_currentframe.Value) = txt_subtitle_A2.Text
    End Sub

    Private Sub txt_subtitle_B1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_subtitle_B1.TextChanged
        frame_text_B1(numctrl_currentframe.Value) = txt_subtitle_B1.Text
    End Sub

    Private Sub txt_subtitle_B2_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_subtitle_B2.TextChanged
        frame_text_B2(numctrl_currentframe.Value) = txt_subtitle_B2.Text
    End Sub

#End Region

#Region "Extra_functions"
    ''' <summary>
    ''' Measures any TAP file with the same routine the export uses for splitting, and shows the
    ''' result as minutes and seconds.
    ''' </summary>
    Private Sub MeasureTAPDurationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MeasureTAPDurationToolStripMenuItem.Click
        Dim duration_minutes As String
        Dim duration_seconds As String
        Dim duration As Double

        OpenFileDialog.Title = "Select .TAP file to be measured for duration"
        OpenFileDialog.Filter = "TAP files (*.TAP)|*.*TAP"
        OpenFileDialog.InitialDirectory = ""
        OpenFileDialog.FileName = ""

        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            duration = clsStripStream.Measure_duration(OpenFileDialog.FileName)
            ' The duration is shown as minutes and zero-padded seconds. 125 seconds gives "2:05".
            ' Rounded to whole seconds first: 59.7 seconds shows as 1:00, not as 1:60.
            duration = Math.Round(duration)
            ' Rounding first also makes the integer division exact: 125 \ 60 gives 2, and 125 Mod
            ' 60 gives 5, shown as 05.
            duration_minutes = CInt(duration \ 60).ToString
            duration_seconds = (CInt(duration Mod 60.0)).ToString("D2")
            MessageBox.Show(OpenFileDialog.FileName & " " & vbNewLine & vbNewLine & "Has a duration of " & duration_minutes & ":" & duration_seconds)
        Else
            ' The same message appears when the dialog is cancelled.
            MessageBox.Show("The filename you selected was not found.")
        End If
    End Sub

    ''' <summary>
    ''' Writes a test file made of a header followed by 35 TestTAP_TestFreq blocks, with no project
    ''' needed.
    ''' </summary>
    Private Sub Generate3kHzTAPToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Generate3kHzTAPToolStripMenuItem.Click
        Dim i As Integer
        Dim frm_ProgressBar As New frm_ProgressBar()

        SaveFileDialog.Title = "Generate a 3kHz TAP testfile"
        SaveFileDialog.FileName = "Testtone_3kHz.tap"
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.Filter = "Tap files (*.TAP)|*.TAP|All files (*.*)|*.*"

        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The progress range matches the 35 blocks written below.
            frm_ProgressBar.Init("Generating testfile", 0, 35)
            frm_ProgressBar.Show()
            clsStripStream.header(SaveFileDialog.FileName)
            For i = 1 To 35
                clsStripStream.TestTAP_TestFreq(SaveFileDialog.FileName)
                frm_ProgressBar.Value(i)
            Next
            frm_ProgressBar.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Builds a test file the same way as the 3kHz handler, with 35 Testfreqsweep blocks after the
    ''' header.
    ''' </summary>
    Private Sub GeneratefreqSweepTAPToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GeneratefreqSweepTAPToolStripMenuItem.Click
        Dim i As Integer
        Dim frm_ProgressBar As New frm_ProgressBar()
        SaveFileDialog.Title = "Generate a freq. sweep TAP testfile"
        SaveFileDialog.FileName = "Test_freqsweep.tap"
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.Filter = "Tap files (*.TAP)|*.TAP|All files (*.*)|*.*"

        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frm_ProgressBar.Init("Generating testfile", 0, 35)
            frm_ProgressBar.Show()
            clsStripStream.header(SaveFileDialog.FileName)
            For i = 1 To 35
                clsStripStream.Testfreqsweep(SaveFileDialog.FileName)
                frm_ProgressBar.Value(i)
            Next
            frm_ProgressBar.Dispose()
        End If

    End Sub
#End Region


End Class
