' Holds the main window's designer-created controls together with the state it keeps about the
' loaded picture and the project's frames. Dispose releases the designer's component container and
' then always hands over to the base form, even if that release throws. The constructor builds the
' controls through InitializeComponent. The fields keep the source bitmap, an initial 160 by 96
' output size, one instance each of cls_StripStream and cls_ImageConversion, drawing colours,
' project arrays declared under "project arrays", and constants holding default text and numeric
' settings.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on explicit disposal (disposing True), not from
            ' the finalizer; components can be Nothing when the designer added none, hence the
            ' check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form always frees its window and resources, even if a
            ' component's Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles clauses attach to these controls' events
    ''' automatically.
    ''' </summary>
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportCurrentImageToHiresBinaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents Image_properties As System.Windows.Forms.TabPage
    Friend WithEvents Playback_properties As System.Windows.Forms.TabPage
    Friend WithEvents btn_refresh As System.Windows.Forms.Button
    Friend WithEvents trk_Brightness As System.Windows.Forms.TrackBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents trk_Thresshold As System.Windows.Forms.TrackBar
    Friend WithEvents btn_default As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents trk_Contrast As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_ImageAdvance As System.Windows.Forms.ComboBox
    Friend WithEvents chk_AddPlayerToOutput As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AddSafeZone As System.Windows.Forms.CheckBox
    Friend WithEvents chk_UseFastloader As System.Windows.Forms.CheckBox
    Friend WithEvents chk_CompressLoaderFile As System.Windows.Forms.CheckBox
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents AboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' No bitmap is assigned here, so this stays Nothing until code loads one.
    ''' </summary>
    Dim SourceImage As Bitmap
    ''' <summary>
    ''' The output size starts at 160 wide by 96 high and, being a variable, can be changed at run
    ''' time.
    ''' </summary>
    Dim OutputSizeX As Integer = 160
    Dim OutputSizeY As Integer = 96

    Dim clsStripStream As New cls_StripStream
    Dim clsImgConversion As New cls_ImageConversion
    Dim pixelcolor As Color = Color.White
    Dim backgroundcolor As Color = Color.Black

    Dim numctrl_currentframe_disablehandler As Boolean = False

    Public project As project_struct

    'project arrays
    Public frame_imagefilename() As String
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until it is given a size with
    ''' ReDim.
    ''' </summary>
    Public frame_contrast() As Integer
    Public frame_brightness() As Integer
    Public frame_thresshold() As Integer
    Public frame_advance() As Integer
    Public frame_align() As Integer
    Public frame_text_A1() As String
    Public frame_text_A2() As String
    Public frame_text_B1() As String
    Public frame_text_B2() As String

    'default values
    Const default_series As String = "-undefined-"
    ''' <summary>
    ''' Every default text field uses the same "-undefined-" value.
    ''' </summary>
    Const default_title As String = "-undefined-"
    Const default_author As String = "-undefined-"
    Const default_illustrator As String = "-undefined-"
    Const default_build_by As String = "-undefined-"
    Const default_imagefilename As String = "-undefined-"

    Const default_contrast As Integer = 100
    Const default_brightness As Integer = 0
    Const default_thresshold As Integer = 128
    Const default_advance As Integer = 0
    Const default_align As Integer = 0
    Const default_AddPlayerToOutput As Boolean = False
    Const default_CompressLoaderFile As Boolean = True
    Const default_UseFastloader As Boolean = True
    Const default_AddSafeZone As Boolean = True
    Const default_subtitle_text_1 As String = ""
    Const default_subtitle_text_2 As String = ""


    Const sst_datafoldernameend As String = "_data"

    ''' <summary>
    ''' InitializeComponent must run first so that the designer-declared controls exist before
    ''' anything else uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
