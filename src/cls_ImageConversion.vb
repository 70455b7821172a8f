''' <summary>
''' Provides image operations on GDI+ bitmaps: high-quality resizing, brightness and contrast,
''' grayscale and black-and-white error-diffusion dithering. Each pixel method locks the bits,
''' copies them into a managed byte array with Marshal.Copy, edits the array, copies it back and
''' unlocks. ToBW_Burkes first runs ToGrayscale on the same bitmap, then thresholds each pixel and
''' spreads the error to its neighbours through AddError. ChangeBrightnessContrast works on a copy,
''' while ToGrayscale and ToBW_Burkes change and return the bitmap they are given.
''' </summary>
Public Class cls_ImageConversion

    Public Function ResizeHighQualityTo(ByVal bmp As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        ' When the size already matches, the input instance itself is returned, so disposing the
        ' result also disposes the input.
        If bmp.Width = width And bmp.Height = height Then Return bmp
        Dim bitmap As New Bitmap(width, height)
        ' Only the Graphics is disposed here; the new bitmap goes to the caller.
        With System.Drawing.Graphics.FromImage(bitmap)
            .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            .DrawImage(bmp, 0, 0, width, height)
            .Dispose()
            Return bitmap
        End With
    End Function
    
    Public Function ChangeBrightnessContrast(ByVal bmp As Bitmap, ByVal bright As Integer, ByVal contr As Integer) As Bitmap
        Dim brightness As Single = bright / 100
        Dim contrast As Single = contr / 100

        ' Working on a copy leaves the caller's bitmap unchanged.
        Dim bm_dest As New Bitmap(bmp)
        Dim bmpData As Drawing.Imaging.BitmapData = bm_dest.LockBits(New Rectangle(0, 0, bm_dest.Width, bm_dest.Height), Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' At 32 bits a pixel a row has no padding, so width * height * 4 bytes cover the whole
        ' image in one copy.
        Dim argb(bm_dest.Width * bm_dest.Height * 4 - 1) As Byte
        System.Runtime.InteropServices.Marshal.Copy(bmpData.Scan0, argb, 0, argb.Length)

        ' Contrast scales each colour channel and brightness is added as an offset. For example,
        ' contr 100 keeps colours, and bright 20 adds 0.2, about 51 of 255. Alpha, the fourth byte
        ' of each pixel, is left unchanged. Each channel is computed here and clamped to 0..255:
        ' libgdiplus, which draws under Mono, wraps the values of a colour matrix below 0.
        For cnt As Integer = 0 To argb.Length - 1
            ' The result is rounded to a byte; for example, contr 150 and bright 20 turn a channel
            ' of 100 into 150 + 51 = 201.
            If cnt Mod 4 <> 3 Then argb(cnt) = Math.Min(255, Math.Max(0, argb(cnt) * contrast + brightness * 255))
        Next

        System.Runtime.InteropServices.Marshal.Copy(argb, 0, bmpData.Scan0, argb.Length)
        bm_dest.UnlockBits(bmpData)
        Return bm_dest
    End Function

    Public Function ToGrayscale(ByVal bmp As Bitmap, ByVal sourcecolor As Integer) As Bitmap
        Dim cnt As Integer
        Dim newgray As Byte
        Dim gray As Long


        ' The bitmap is changed in place and the same instance is returned. Bytes are in blue,
        ' green, red, alpha order, so cnt + 2 is red. Four bytes a pixel leave no padding at the
        ' end of a row.
        Dim bmpData As Drawing.Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim Scan0 As IntPtr = bmpData.Scan0
        Dim bound As Integer = bmp.Width * bmp.Height * 4

        Dim rgb(bound - 1) As Byte

        System.Runtime.InteropServices.Marshal.Copy(Scan0, rgb, 0, bound)

        For cnt = 0 To rgb.Length - 1 Step 4

            ' For a sourcecolor other than 0 to 3, newgray keeps the previous pixel's value, which
            ' starts at 0.
            Select Case sourcecolor
                Case 0
                    ' Pure red 255 gives 255 * 0.299 = 76.245, which is rounded to 76 when stored
                    ' in the Long.
                    gray = rgb(cnt + 2) * 0.299 + rgb(cnt + 1) * 0.587 + rgb(cnt + 0) * 0.114
                    newgray = Convert.ToByte(gray)
                Case 1
                    newgray = rgb(cnt + 2)
                Case 2
                    newgray = rgb(cnt + 1)
                Case 3
                    newgray = rgb(cnt + 0)
            End Select

            rgb(cnt + 2) = newgray
            rgb(cnt + 1) = newgray
            rgb(cnt + 0) = newgray

        Next

        System.Runtime.InteropServices.Marshal.Copy(rgb, 0, Scan0, bound)
        bmp.UnlockBits(bmpData)

        Return bmp
    End Function

    Public Function ToBW_Burkes(ByVal bmp As Bitmap, ByVal sourcecolor As Integer, ByVal DitherHardness As Integer) As Bitmap
        ' ToGrayscale changes bmp in place, so the caller's bitmap is overwritten and returned.
        bmp = ToGrayscale(bmp, sourcecolor)

        Dim cnt As Integer
        Dim cnt2 As Integer
        Dim offset As Integer
        Dim pixelerror As Double
        Dim oldgray As Byte
        Dim offsetnext As Integer

        ' Locking as 24bpp gives 3 bytes a pixel; with ReadWrite the edited buffer is written back
        ' into the bitmap on unlock.
        Dim bmpData As Drawing.Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim Scan0 As IntPtr = bmpData.Scan0
        ' Each row takes Stride bytes, which may pad the row after its pixels.
        Dim bound As Integer = bmpData.Stride * bmp.Height

        Dim rgb(bound - 1) As Byte
        Dim bright As Byte
        bright = 128

        System.Runtime.InteropServices.Marshal.Copy(Scan0, rgb, 0, bound)
        For cnt = 0 To bmp.Height - 1
            For cnt2 = 0 To bmp.Width - 1
                offset = cnt * bmpData.Stride + cnt2 * 3
                ' Only the first byte is read, since grayscale made all three equal, and error is
                ' only ever added to that byte. The value is saved before thresholding so the
                ' error is original minus output.
                oldgray = rgb(offset)

                If rgb(offset) >= bright Then
                    rgb(offset + 2) = 255
                    rgb(offset + 1) = 255
                    rgb(offset + 0) = 255
                Else
                    rgb(offset + 2) = 0
                    rgb(offset + 1) = 0
                    rgb(offset + 0) = 0
                End If

                ' With DitherHardness 0 the divisor is 16; a gray of 100 set to 0 gives an error
                ' of 6.25, so the right neighbour gains 50. A higher DitherHardness spreads less
                ' error.
                pixelerror = (Convert.ToInt16(oldgray) - Convert.ToInt16(rgb(offset))) / (DitherHardness / 2 + 16)

                ' Both x+1 and x+2 must lie inside the row, which holds only while cnt2 <= Width -
                ' 3.
                If (cnt2 + 1 <= (bmp.Width - 2)) Then
                    rgb(offset + 3) = AddError(rgb(offset + 3), (8 * pixelerror))
                    rgb(offset + 6) = AddError(rgb(offset + 6), (4 * pixelerror))
                End If

                If (cnt + 1 <= bmp.Height - 1) Then

                    offsetnext = offset + bmpData.Stride

                    ' The two pixels left of the one below are reached only when cnt2 >= 2.
                    If (cnt2 - 2) >= 0 Then
                        rgb(offsetnext - 3) = AddError(rgb(offsetnext - 3), (4 * pixelerror))
                        rgb(offsetnext - 6) = AddError(rgb(offsetnext - 6), (2 * pixelerror))
                    End If
                    rgb(offsetnext) = AddError(rgb(offsetnext), (8 * pixelerror))

                    If (cnt2 + 2) <= bmp.Width - 1 Then
                        rgb(offsetnext + 3) = AddError(rgb(offsetnext + 3), (4 * pixelerror))
                        rgb(offsetnext + 6) = AddError(rgb(offsetnext + 6), (2 * pixelerror))
                    End If

                End If

            Next
        Next

        System.Runtime.InteropServices.Marshal.Copy(rgb, 0, Scan0, bound)
        bmp.UnlockBits(bmpData)
        Return bmp
    End Function

    Private Function AddError(ByVal pixelvalue As Byte, ByVal err As Double) As Byte
        ' The sum is clamped and then rounded; for example, 250 + 12.5 becomes 255.
        Dim value As Double = Convert.ToInt16(pixelvalue) + err
        If value > 255 Then
            value = 255
        End If
        If value < 0 Then
            value = 0
        End If
        Return Convert.ToByte(value)
    End Function

End Class
