' Loads an image into four picture boxes and turns it into a grey line drawing, with zoom,
' clipboard copy and paste, and saving. PictureBox4 holds the loaded image, and each extraction
' starts again from it. Extraction blurs a working copy, passed between PictureBox2 and
' PictureBox3, a TrackBar1 number of times. It then blends the blur with the source and runs an
' edge filter, showing the inverted, darkened result in PictureBox1. fullWidth and fullHeight hold
' the image size so the zoom items can shrink PictureBox1 to fractions of it. The pixel loops work
' on raw bytes through LockBits and step by four bytes per pixel.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class Form1

    ''' <summary>
    ''' Size of the current image, set on load, open and paste; the zoom handlers read it and never
    ''' change it.
    ''' </summary>
    Dim fullWidth, fullHeight As Integer

    Private Sub 輸入圖片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 輸入圖片ToolStripMenuItem.Click
        OpenFileDialog1.Filter = "圖片檔 (*.png;*.jpg;*.bmp;*.gif;*.tif)|*.png;*.jpg;*.bmp;*.gif;*.tif"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim pic As Bitmap
            pic = New Bitmap(OpenFileDialog1.FileName)
            Dim w, h As Integer
            w = pic.Width
            h = pic.Height
            ' Both sides must be over 100 pixels. A rejected bitmap is disposed at once, so no
            ' picture box keeps it.
            If w <= 100 Or h <= 100 Then
                MsgBox("圖片的長度和寬度必須大於100像素")
                pic.Dispose()
            Else
                ' All four boxes share one Bitmap object. Extraction builds new bitmaps instead of
                ' editing it, which keeps PictureBox4 as the untouched original.
                PictureBox1.Image = pic
                PictureBox2.Image = pic
                PictureBox3.Image = pic
                PictureBox4.Image = pic
                PictureBox1.Size = New Size(w, h)
                fullWidth = w
                fullHeight = h
            End If
        End If
    End Sub

    Private Sub 複製圖片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 複製圖片ToolStripMenuItem.Click
        ' Any error from SetImage, such as PictureBox1 having no image, is skipped silently.
        On Error Resume Next
        My.Computer.Clipboard.SetImage(PictureBox1.Image)
    End Sub

    Private Sub 貼上圖片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 貼上圖片ToolStripMenuItem.Click
        ' Any exception while reading the clipboard or building the bitmap lands in the Catch and
        ' shows the paste-failed message.
        Try
            Dim pic As Bitmap
            pic = New Bitmap(My.Computer.Clipboard.GetImage)
            Dim w, h As Integer

            w = pic.Width
            h = pic.Height
            ' Uses the same over-100-pixel rule as opening a file; a rejected paste leaves every
            ' box unchanged.
            If w <= 100 Or h <= 100 Then
                MsgBox("圖片的長度和寬度必須大於100像素")
            Else
                fullWidth = w
                fullHeight = h
                PictureBox1.Image = pic
                PictureBox1.Size = New Size(w, h)
                PictureBox3.Image = PictureBox1.Image
                PictureBox2.Image = PictureBox1.Image
                PictureBox4.Image = PictureBox1.Image
            End If
        Catch
            MsgBox("貼上圖片失敗，請確認剪貼簿中是否有圖片")
        End Try
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        PictureBox1.Width = fullWidth
        PictureBox1.Height = fullHeight
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ' The "/" gives a Double that is rounded when stored in the Integer Width. For example, a
        ' width of 101 becomes 50 here; the quarter and eighth items work the same way.
        PictureBox1.Width = fullWidth / 2
        PictureBox1.Height = fullHeight / 2
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        PictureBox1.Width = fullWidth / 4
        PictureBox1.Height = fullHeight / 4
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        PictureBox1.Width = fullWidth / 8
        PictureBox1.Height = fullHeight / 8
    End Sub

    Private Sub 輸出圖片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 輸出圖片ToolStripMenuItem.Click
        Dim pic As Image
        ' Saves whatever PictureBox1 shows, which after extraction is the line drawing.
        pic = PictureBox1.Image
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "圖片檔 (*.png;*.jpg;*.bmp;*.gif)|*.png;*.jpg;*.bmp;*.gif"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK And SaveFileDialog1.FileName.Trim <> "" Then
            ' Picks the encoder from the typed extension, not from the filter. ".jpeg" is accepted
            ' too, and any other extension, ".tif" included, gets PNG data.
            Select Case IO.Path.GetExtension(SaveFileDialog1.FileName).ToLower
                Case ".jpg", ".jpeg" : pic.Save(SaveFileDialog1.FileName, ImageFormat.Jpeg)
                Case ".bmp" : pic.Save(SaveFileDialog1.FileName, ImageFormat.Bmp)
                Case ".gif" : pic.Save(SaveFileDialog1.FileName, ImageFormat.Gif)
                Case Else : pic.Save(SaveFileDialog1.FileName, ImageFormat.Png)
            End Select
        End If
    End Sub

    Private Sub 抽取線稿ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 抽取線稿ToolStripMenuItem.Click
        ' Resetting from PictureBox4 makes each run start from the original image rather than the
        ' previous line drawing.
        PictureBox1.Image = PictureBox4.Image
        PictureBox2.Image = PictureBox4.Image
        PictureBox3.Image = PictureBox4.Image

        Dim w, h As Integer
        Dim bmp As Bitmap
        Dim MYBMP As Bitmap


        Dim 粗糙度 = TrackBar3.Value
        ' The "/" result is rounded into the Integer, with halves going to the even number, so
        ' slider 15 gives 2 and 25 also gives 2.
        Dim 加深顏色 As Integer = TrackBar4.Value / 10

        Dim i, j As Int32


        i = TrackBar1.Value
        For j = 1 To i
            Try
                ' Each pass reads neighbours from MYBMP, a copy of the last result, and writes
                ' into bmp. Blurred pixels therefore never feed back into the same pass.
                PictureBox3.Image = PictureBox2.Image
                bmp = New Bitmap(PictureBox2.Image)
                MYBMP = New Bitmap(PictureBox3.Image)

                w = bmp.Width
                h = bmp.Height
                Dim rect As New Rectangle(0, 0, w, h)

                Dim bmpdat As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadWrite, bmp.PixelFormat)
                Dim Ag As IntPtr = bmpdat.Scan0
                Dim bn As Integer = bmpdat.Stride * h

                ' MYBMP is locked with bmp's rectangle and read for bn bytes, so both bitmaps must
                ' share size and format.
                Dim bmpdat2 As BitmapData = MYBMP.LockBits(rect, ImageLockMode.ReadWrite, MYBMP.PixelFormat)

                Dim Ag2 As IntPtr = bmpdat2.Scan0
                ' Integer bytes per pixel. For 32-bit pixels with no row padding this is 4, the
                ' same 4 that the window offsets below hard-code.
                Dim br As Byte = bmpdat.Stride \ bmp.Width
                Dim RGBValues(bn - 1) As Byte
                Marshal.Copy(Ag, RGBValues, 0, bn)
                Dim RGBValues2(bn - 1) As Byte
                Marshal.Copy(Ag2, RGBValues2, 0, bn)

                Dim P = bmp.Width
                Dim S = RGBValues.Length

                Dim R336, G336, B336 As Integer

                ' A radius of 1 gives a 3 by 3 window, so ba is 3 and each average divides by 9.
                Dim ea As Integer = 1 '半徑
                Dim ba As Integer = 3 + (ea - 1) * 2 '長度
                Dim rr(ba * ba) As Integer
                Dim go(ba * ba) As Integer
                Dim bb(ba * ba) As Integer
                ' Starts one row plus one pixel in and stops as far from the end, so the window
                ' never leaves the buffer. At width 200, y starts at 804.
                For y = P * ea * 4 + ea * 4 To S - br - P * ea * 4 - ea * 4 Step br
                    R336 = 0
                    B336 = 0
                    G336 = 0
                    For ia As Integer = 0 To ba - 1
                        For ja As Integer = 0 To ba - 1
                            ' Index 0 is the pixel one row below and one pixel right of y; ia and
                            ' ja step back to one row above and one pixel left, covering the
                            ' window centred on y.
                            R336 = R336 + RGBValues2(y + P * ea * 4 + ea * 4 - P * ia * 4 - ja * 4)
                            G336 = G336 + RGBValues2(y + P * ea * 4 + ea * 4 - P * ia * 4 - ja * 4 + 1)
                            B336 = B336 + RGBValues2(y + P * ea * 4 + ea * 4 - P * ia * 4 - ja * 4 + 2)
                        Next
                    Next
                    ' The sums of nine bytes are at most 2295, so the rounded averages stay within
                    ' 0 to 255.
                    R336 = (R336 / (ba * ba))
                    G336 = (G336 / (ba * ba))
                    B336 = (B336 / (ba * ba))


                    If R336 > 255 Then
                        R336 = 255
                    End If
                    If G336 > 255 Then
                        G336 = 255
                    End If
                    If B336 > 255 Then
                        B336 = 255
                    End If
                    If R336 < 0 Then
                        R336 = 0
                    End If
                    If G336 < 0 Then
                        G336 = 0
                    End If
                    If B336 < 0 Then
                        B336 = 0
                    End If

                    ' Only bytes 0 to 2 of each pixel are written; byte 3 keeps its copied value.
                    ' The edge pixels outside the loop keep theirs too.
                    RGBValues(y) = R336
                    RGBValues(y + 1) = G336
                    RGBValues(y + 2) = B336

                Next
                ' Each pass allocates two bitmaps and two full byte arrays; the collection
                ' reclaims earlier ones before the next pass.
                System.GC.Collect()
                Marshal.Copy(RGBValues, 0, Ag, bn)
                bmp.UnlockBits(bmpdat)
                MYBMP.UnlockBits(bmpdat2)

                PictureBox2.Image = bmp


            Catch ex As System.SystemException
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            System.GC.Collect()

        Next

        ' Source is the original from PictureBox1 and the blur is the last pass in PictureBox2.
        ' Both come from PictureBox4, so they share the rectangle used to lock them.
        Try
            ' bmp is the source and MYBMP is the blurred image. The source weight is 粗糙度/10 and
            ' the blur gets the rest. For example, with 粗糙度 3, source 200 and blur 100: 60 + 70 =
            ' 130.
            bmp = New Bitmap(PictureBox1.Image)
            w = bmp.Width
            h = bmp.Height
            Dim rect As New Rectangle(0, 0, w, h)
            Dim bmpdat As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadWrite, bmp.PixelFormat)
            Dim Ag As IntPtr = bmpdat.Scan0
            Dim bn As Integer = bmpdat.Stride * h
            MYBMP = New Bitmap(PictureBox2.Image)
            Dim bmpdat2 As BitmapData = MYBMP.LockBits(rect, ImageLockMode.ReadWrite, MYBMP.PixelFormat)
            Dim Ag2 As IntPtr = bmpdat2.Scan0
            Dim br As Byte = bmpdat.Stride \ bmp.Width
            Dim RGBValues(bn - 1) As Byte
            Marshal.Copy(Ag, RGBValues, 0, bn)
            Dim RGBValues2(bn - 1) As Byte
            Marshal.Copy(Ag2, RGBValues2, 0, bn)
            Dim y As Integer

            Dim R1, G1, B1 As Int32

            ' M4 is the start of the last pixel, so the blend loop visits every pixel including
            ' the borders the blur skipped.
            Dim M4 As Integer = RGBValues.Length - br
            For y = 0 To M4 Step br
                If 粗糙度 = 1 Then
                    R1 = RGBValues(y) / 10 * 1 + RGBValues2(y) / 10 * 9
                    G1 = RGBValues(y + 1) / 10 * 1 + RGBValues2(y + 1) / 10 * 9
                    B1 = RGBValues(y + 2) / 10 * 1 + RGBValues2(y + 2) / 10 * 9
                ElseIf 粗糙度 = 2 Then
                    R1 = RGBValues(y) / 10 * 2 + RGBValues2(y) / 10 * 8
                    G1 = RGBValues(y + 1) / 10 * 2 + RGBValues2(y + 1) / 10 * 8
                    B1 = RGBValues(y + 2) / 10 * 2 + RGBValues2(y + 2) / 10 * 8
                ElseIf 粗糙度 = 3 Then
                    R1 = RGBValues(y) / 10 * 3 + RGBValues2(y) / 10 * 7
                    G1 = RGBValues(y + 1) / 10 * 3 + RGBValues2(y + 1) / 10 * 7
                    B1 = RGBValues(y + 2) / 10 * 3 + RGBValues2(y + 2) / 10 * 7
                ElseIf 粗糙度 = 4 Then
                    R1 = RGBValues(y) / 10 * 4 + RGBValues2(y) / 10 * 6
                    G1 = RGBValues(y + 1) / 10 * 4 + RGBValues2(y + 1) / 10 * 6
                    B1 = RGBValues(y + 2) / 10 * 4 + RGBValues2(y + 2) / 10 * 6
                ElseIf 粗糙度 = 5 Then
                    R1 = RGBValues(y) / 10 * 5 + RGBValues2(y) / 10 * 5
                    G1 = RGBValues(y + 1) / 10 * 5 + RGBValues2(y + 1) / 10 * 5
                    B1 = RGBValues(y + 2) / 10 * 5 + RGBValues2(y + 2) / 10 * 5
                ElseIf 粗糙度 = 6 Then
                    R1 = RGBValues(y) / 10 * 6 + RGBValues2(y) / 10 * 4
                    G1 = RGBValues(y + 1) / 10 * 6 + RGBValues2(y + 1) / 10 * 4
                    B1 = RGBValues(y + 2) / 10 * 6 + RGBValues2(y + 2) / 10 * 4
                ElseIf 粗糙度 = 7 Then
                    R1 = RGBValues(y) / 10 * 7 + RGBValues2(y) / 10 * 3
                    G1 = RGBValues(y + 1) / 10 * 7 + RGBValues2(y + 1) / 10 * 3
                    B1 = RGBValues(y + 2) / 10 * 7 + RGBValues2(y + 2) / 10 * 3
                ElseIf 粗糙度 = 8 Then
                    R1 = RGBValues(y) / 10 * 8 + RGBValues2(y) / 10 * 2
                    G1 = RGBValues(y + 1) / 10 * 8 + RGBValues2(y + 1) / 10 * 2
                    B1 = RGBValues(y + 2) / 10 * 8 + RGBValues2(y + 2) / 10 * 2
                ElseIf 粗糙度 = 9 Then
                    R1 = RGBValues(y) / 10 * 9 + RGBValues2(y) / 10 * 1
                    G1 = RGBValues(y + 1) / 10 * 9 + RGBValues2(y + 1) / 10 * 1
                    B1 = RGBValues(y + 2) / 10 * 9 + RGBValues2(y + 2) / 10 * 1
                ElseIf 粗糙度 = 10 Then
                    ' At 10 the source passes through unchanged and the blur has no effect.
                    R1 = RGBValues(y)
                    G1 = RGBValues(y + 1)
                    B1 = RGBValues(y + 2)
                End If
                RGBValues(y) = R1
                RGBValues(y + 1) = G1
                RGBValues(y + 2) = B1
            Next

            Marshal.Copy(RGBValues, 0, Ag, bn)
            bmp.UnlockBits(bmpdat)
            MYBMP.UnlockBits(bmpdat2)

        Catch ex As System.SystemException
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        ' PictureBox2 keeps the blended image, and the edge step below reads from it.
        PictureBox2.Image = bmp

        System.GC.Collect()

        ' As in the blur passes, two separate copies let the filter read original neighbours while
        ' writing results.
        PictureBox3.Image = PictureBox2.Image

        Try
            bmp = New Bitmap(PictureBox2.Image)
            MYBMP = New Bitmap(PictureBox3.Image)
            w = bmp.Width
            h = bmp.Height
            Dim rect3 As New Rectangle(0, 0, w, h)
            Dim bmpdat3 As BitmapData = bmp.LockBits(rect3, ImageLockMode.ReadWrite, bmp.PixelFormat)
            Dim Ag3 As IntPtr = bmpdat3.Scan0
            Dim bn3 As Integer = bmpdat3.Stride * h
            Dim bmpdat4 As BitmapData = MYBMP.LockBits(rect3, ImageLockMode.ReadWrite, MYBMP.PixelFormat)
            Dim Ag4 As IntPtr = bmpdat4.Scan0
            Dim b1 As Byte = bmpdat3.Stride \ bmp.Width
            Dim RGBValues3(bn3 - 1) As Byte
            Marshal.Copy(Ag3, RGBValues3, 0, bn3)
            Dim RGBValues4(bn3 - 1) As Byte
            Marshal.Copy(Ag4, RGBValues4, 0, bn3)

            Dim WW, HH As Integer
            WW = bmp.Width
            ' HH is the total byte count of the buffer, not a height in pixels.
            HH = RGBValues3.Length
            Dim Avg44, R22, G22, B22 As Integer

            Dim y44 As Integer
            Dim 線條粗細 = TrackBar2.Value
            ' TrackBar2 values 1, 2 and 3 give window sides of 3, 5 and 7. The radius is 線條粗細.
            Dim 長度 = 3 + (線條粗細 - 1) * 2
            ' Lookup table scaling each grey level by 加深顏色. With 加深顏色 2, level 100 maps to 200 and
            ' anything over 127 later clamps to 255.
            Dim arr99(255) As Integer
            Dim y99 As Integer
            For y99 = 0 To 255
                arr99(y99) = y99 * 加深顏色
            Next

            ' The margin skips 線條粗細 rows and pixels at each end so every window read stays
            ' inside the buffer. Pixels in that margin are never written and keep the blended
            ' colours.
            For y44 = WW * 線條粗細 * 4 + 線條粗細 * 4 To HH - b1 - WW * 線條粗細 * 4 - 線條粗細 * 4 Step b1
                R22 = 0
                G22 = 0
                B22 = 0
                For ia As Integer = 0 To 長度 - 1
                    For ja As Integer = 0 To 長度 - 1
                        ' Same centred indexing as the blur, with a radius of 線條粗細 over a 長度 by 長度
                        ' window.
                        R22 = R22 + RGBValues4(y44 + WW * 線條粗細 * 4 + 線條粗細 * 4 - WW * ia * 4 - ja * 4)
                        G22 = G22 + RGBValues4(y44 + WW * 線條粗細 * 4 + 線條粗細 * 4 - WW * ia * 4 - ja * 4 + 1)
                        B22 = B22 + RGBValues4(y44 + WW * 線條粗細 * 4 + 線條粗細 * 4 - WW * ia * 4 - ja * 4 + 2)
                    Next
                Next
                ' Dropping the centre once and adding it times (1 - 長度²) leaves the sum of each
                ' neighbour minus the centre. With a 3 by 3 window, centre 100 and eight
                ' neighbours of 120, the result is 8 × 20 = 160. Flat areas give 0, and a pixel
                ' darker than its surroundings gives a positive value.
                R22 = R22 - RGBValues4(y44) + RGBValues4(y44) * (1 - 長度 * 長度)
                G22 = G22 - RGBValues4(y44 + 1) + RGBValues4(y44 + 1) * (1 - 長度 * 長度)
                B22 = B22 - RGBValues4(y44 + 2) + RGBValues4(y44 + 2) * (1 - 長度 * 長度)

                If R22 > 255 Then
                    R22 = 255
                End If
                If G22 > 255 Then
                    G22 = 255
                End If
                If B22 > 255 Then
                    B22 = 255
                End If
                If R22 < 0 Then
                    R22 = 0
                End If
                If G22 < 0 Then
                    G22 = 0
                End If
                If B22 < 0 Then
                    B22 = 0
                End If

                ' After the clamps each channel is 0 to 255, so the rounded mean is too. The guard
                ' below only keeps arr99's index in range.
                Avg44 = ((R22 + G22 + B22) / 3)
                If (Avg44 > 255) Then
                    Avg44 = 255
                End If

                ' arr99 values can exceed 255 when 加深顏色 is above 1, so the result is clamped
                ' again.
                R22 = arr99(Avg44)
                If R22 > 255 Then R22 = 255
                If R22 < 0 Then R22 = 0
                ' Inverting makes zero response white and strong edges dark. Continuing the
                ' example, 160 with 加深顏色 1 becomes 95, and with 加深顏色 2 it clamps to 255 and
                ' becomes 0, black.
                RGBValues3(y44) = (255 - (R22))
                RGBValues3(y44 + 1) = (255 - (R22))
                RGBValues3(y44 + 2) = (255 - (R22))

            Next
            System.GC.Collect()

            Marshal.Copy(RGBValues3, 0, Ag3, bn3)
            bmp.UnlockBits(bmpdat3)
            MYBMP.UnlockBits(bmpdat4)
            ' PictureBox1 shows the drawing, while PictureBox4 still holds the original for the
            ' next run.
            PictureBox1.Image = bmp

        Catch ex As System.SystemException
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PictureBox1.Image = My.Resources.白紙
        PictureBox2.Image = PictureBox1.Image
        PictureBox3.Image = PictureBox1.Image
        PictureBox4.Image = PictureBox1.Image
        ' Takes the starting size from the picture box, not from the blank resource image.
        fullWidth = PictureBox1.Width
        fullHeight = PictureBox1.Height
        WindowState = FormWindowState.Maximized
    End Sub
End Class
