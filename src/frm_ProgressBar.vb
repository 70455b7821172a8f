' Progress window that cannot be maximized: WndProc drops the maximize system command and, for
' WM_GETMINMAXINFO, pins the maximized size and position to the window's current bounds. Callers
' set the caption and range with Init, then report progress through Value.
Imports System.Runtime.InteropServices

Public Class frm_ProgressBar

    ''' <summary>
    ''' Win32 window placement calls; WINDOWPLACEMENT below mirrors the native layout field for
    ''' field.
    ''' </summary>
    Public Declare Function SetWindowPlacement Lib "user32.dll" (ByVal hwnd As Integer, ByRef lpwndpl As WINDOWPLACEMENT) As Integer

    Public Declare Function GetWindowPlacement Lib "user32.dll" (ByVal hwnd As Integer, ByRef lpwndpl As WINDOWPLACEMENT) As Integer

    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Public Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

    Public Structure WINDOWPLACEMENT
        Dim Length As Integer
        Dim flags As Integer
        Dim showCmd As Integer
        Dim ptMinPosition As POINTAPI
        Dim ptMaxPosition As POINTAPI
        Dim rcNormalPosition As RECT
    End Structure

    Public Const SW_SHOWMAXIMIZED As Integer = 3

    Public Structure MINMAXINFO
        Dim ptReserved As POINTAPI
        Dim ptMaxSize As POINTAPI
        Dim ptMaxPosition As POINTAPI
        Dim ptMinTrackSize As POINTAPI
        Dim ptMaxTrackSize As POINTAPI
    End Structure

    Public Const WM_SYSCOMMAND As Integer = &H112
    Public Const SC_MAXIMIZE As Integer = &HF030
    Public Const WM_GETMINMAXINFO As Integer = &H24


    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Returning without calling MyBase.WndProc discards the maximize request, so default
        ' handling never sees it.
        If m.Msg = WM_SYSCOMMAND Then

            If m.WParam.ToInt32 = SC_MAXIMIZE Then

                Exit Sub

            End If

        End If

        If m.Msg = WM_GETMINMAXINFO Then

            ' Reads the structure Windows supplies through LParam, replaces the maximized size and
            ' position with the current ones, and writes it back to the same memory so Windows
            ' uses the edited values.
            Dim mmi As MINMAXINFO = CType(Marshal.PtrToStructure(m.LParam, GetType(MINMAXINFO)), MINMAXINFO)
            mmi.ptMaxSize.x = Width
            mmi.ptMaxSize.y = Height
            mmi.ptMaxPosition.x = Location.X
            mmi.ptMaxPosition.y = Location.Y
            Marshal.StructureToPtr(mmi, m.LParam, True)

        End If

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Minimum and Value are set before Maximum, so the bar starts empty at min.
    ''' </summary>
    Public Sub Init(ByVal text As String, ByVal min As Double, ByVal max As Double)
        Me.Text = text
        ProgressBar1.Minimum = min
        ProgressBar1.Value = min
        ProgressBar1.Maximum = max
    End Sub

    ''' <summary>
    ''' Values above Maximum are ignored instead of raising an exception, so callers may overshoot
    ''' the range.
    ''' </summary>
    Public Sub Value(ByVal val As Double)
        If val > ProgressBar1.Maximum Then
            Exit Sub
        End If
        ProgressBar1.Value = val
    End Sub

End Class
