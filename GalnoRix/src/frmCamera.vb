' Captures frames from a video device through CameraWin32Api and shows each one in picVideo with a
' crosshair, a coordinate readout and measurement lines. It also shows a cropped, magnified view
' around the crosshair in picMagnify. StartCamera runs on the UI thread, opens the capture handle
' and starts two BackgroundWorker loops: CallGrabber asks the driver for a frame, the driver's
' callback FrameCallBack wraps or copies the pixel data, and ProcessBitmap decodes, crops, rotates
' and draws it. The loops hand frames over through the shared flags NewBitmapAvailable and
' NewFrameAvailable, and they stop once CameraDisposed is set, which StopCamera does before it
' closes the connection. Images reach the picture boxes only through ShowImage, which switches to
' the UI thread.
Partial Public Class frmCamera
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the shared Video* settings into the controls and menus, and does nothing while
    ''' IsInitializing is True. The shape selector runs after the plain checkbox copies, so
    ''' VideoCHISCIRCLE = 1 forces the 120° and circle items on and 2 forces the 120° item off,
    ''' overriding what VideoCHIS120 set.
    ''' </summary>
    Public Sub FormUpdate()
        If IsInitializing = True Then Exit Sub
        trbSize.Value = VideoCHSIZE
        trbThickness.Value = VideoCHTHICKNESS
        trcVelocity.Value = VideoCHSTEPS
        mnuChuck.Checked = VideoCHIS120
        mnuFullScreenCH.Checked = VideoCHFullScreen
        mnuRotate.Checked = VideoRotate180
        mnuFlip.Checked = VideoFlip
        mnuBlackandWhite.Checked = VideoBlackAndWhite
        chkFollowCursor.Checked = VideoFollowCursor
        Select Case VideoCHISCIRCLE
            Case 1 'Kreis
                mnuChuck.Checked = True
                mnuCHCircle.Checked = True
            Case 2 'Rechteck 
                mnuChuck.Checked = False 'Rechteck bedeutet inaktive 60 bzw 120° Striche
            Case Else
        End Select

        ' The magnify focus is reset to 1.7 times the crosshair size only while the crosshair,
        ' widened by 0.85 times the size on each side, still lies inside picVideo. 1.7 is the side
        ' of the circle box that Crosshair draws. Example: a 640 × 480 box and size 50 give limits
        ' 277.5 and 197.5, so offsets (100, −50) set the focus to 85.
        If ((Math.Abs(CHXOFFSET) < 0.5 * picVideo.Size.Width - 0.85 * trbSize.Value) And (Math.Abs(CHYOFFSET) < 0.5 * picVideo.Size.Height - 0.85 * trbSize.Value)) Then
            VideoCHFOCUS = 1.7 * VideoCHSIZE
        End If

        ' These SelectedIndex values are the channel indexes that GraphicsOnImage later reads from
        ' DisplayValue, shifted by one.
        cmbX.SelectedIndex = VideoChannelAssignmentX
        cmbY.SelectedIndex = VideoChannelAssignmentY
        cmbZ.SelectedIndex = VideoChannelAssignmentZ
    End Sub


    ''' <summary>
    ''' Opens capture device 0, sets the menus and the status icon, and starts the grabber and
    ''' processing workers. CallStartCamera posts it to the UI thread.
    ''' </summary>
    Private Sub StartCamera()
        w32 = New CameraWin32Api

        Handle = w32.GetCaptureHandle(0)
        mnuStartCamera.Enabled = False

        ' Without a handle, Stop stays disabled and Start is enabled again. The worker threads are
        ' still started but leave at once.
        If Handle.Equals(IntPtr.Zero) = False Then
            mnuStopCamera.Enabled = True
            CameraDisposed = False
            lblCameraConnected.Image = CameraOnBMP
        Else
            CameraDisposed = True
            mnuStartCamera.Enabled = True
            lblCameraConnected.Image = CameraOffBMP
        End If

        ' The frame callback delegate is kept in a field, so FrameGrabber passes the same instance
        ' to the driver on every grab and it stays referenced while the camera runs.
        delegateFrameCallBack = New CameraWin32Api.CallBackDelegate(AddressOf FrameCallBack)

        ' New workers are made on each start, and their loops run until CameraDisposed is True.
        GrabberThread = New System.ComponentModel.BackgroundWorker
        AddHandler GrabberThread.DoWork, AddressOf CallGrabber

        ' Start asynchronous thread if it isn't busy already.
        If GrabberThread.IsBusy = False Then
            GrabberThread.RunWorkerAsync()
        End If

        VideoThread = New System.ComponentModel.BackgroundWorker
        AddHandler VideoThread.DoWork, AddressOf ProcessBitmap

        If VideoThread.IsBusy = False Then
            VideoThread.RunWorkerAsync()
        End If

        ' StartCameraThread is released once both workers have been started.
        StartCameraThread.Dispose()
    End Sub

    Public Sub StopCamera() '= mnuStopCamera_Click

        ' Controls are only set on the UI thread, so a call from a worker is posted there.
        If Me.InvokeRequired Then
            ' The flag is raised at once, before the UI thread runs the rest, so both worker loops
            ' stop on their next pass.
            CameraDisposed = True
            Me.BeginInvoke(New dlgUpdateUI(AddressOf StopCamera))
            Exit Sub
        End If

        If w32.GetHandle.Equals(IntPtr.Zero) = False Then
            Try
                CameraDisposed = True
                ' Setting CameraDisposed and then waiting 800 ms gives ProcessBitmap (50 ms
                ' polling) and CallGrabber (100 ms polling) time to see the flag and leave before
                ' their workers are disposed and the driver connection is closed.
                System.Threading.Thread.Sleep(800)
                VideoThread.Dispose()
                GrabberThread.Dispose()

                w32.DisposeConnection()
            Catch
                ' If disposing a worker throws, the driver connection is still closed.
                w32.DisposeConnection()
            End Try

            lblCameraConnected.Image = CameraOffBMP

            mnuStartCamera.Enabled = True
            mnuStopCamera.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Worker loop that turns the latest frame into the two displayed images. It works only when
    ''' FrameCallBack has set NewBitmapAvailable and the view isn't paused, and it clears the flag
    ''' when done so FrameGrabber may fetch the next frame; otherwise it sleeps 50 ms.
    ''' </summary>
    Private Sub ProcessBitmap(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Do While True
            Try
                If CameraDisposed Then Exit Do 'Thread beenden

                If NewBitmapAvailable And CameraPaused = False Then

                    ' Packs the two options into one code, with VideoRotate180 weighted 1 and
                    ' VideoFlip weighted 2. Every Select below maps codes 1, 2 and 3 to a
                    ' RotateFlipType and treats any other value, 0 included, as Rotate180FlipX.
                    ' The decoders receive the same code.
                    Rotate180Flip = CBoolInt(VideoRotate180) + 2 * CBoolInt(VideoFlip)
                    'input: RGB24

                    If VideoDecode = True Then
                        'Dekodieren bei YUY2, I420, YVU9
                        'try to get the bitmap from memory
                        If CompressedBMP IsNot Nothing AndAlso CompressedBMP IsNot picVideo.Image Then CompressedBMP.Dispose()
                        ' A new 24-bit bitmap is made for each decoded frame. The previous one was
                        ' disposed just above unless picVideo still shows it.
                        CompressedBMP = New Bitmap(frameWidth, frameHight, Imaging.PixelFormat.Format24bppRgb)
                        Dim rect As Rectangle = New Rectangle(0, 0, frameWidth, frameHight)
                        'the bitmap already has preset pixel format
                        bmpData = CompressedBMP.LockBits(rect, Imaging.ImageLockMode.ReadWrite, CompressedBMP.PixelFormat)
                        Dim ptr As IntPtr = bmpData.Scan0

                        'copy the bitmap data to the bitmap
                        Dim bytes As Integer = (bmpData.Stride * CompressedBMP.Height)
                        ' This buffer is replaced by the decoder's result, and that array must
                        ' hold at least bytes elements (stride × height) for the copy below.
                        Dim rgbValues(bytes - 1) As Byte

                        ' The format code stored by FrameCallBack picks the decoder, and unknown
                        ' codes fall back to the YUY2 decoder.
                        Select Case Compression
                        Case 808596553 'I420
                            rgbValues = I420toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip) 'intially greyscale
                        Case 844715353 'YUY2
                            rgbValues = YUY2toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip) 'intially greyscale()
                        Case 1447974233 'YUNV
                            rgbValues = YUY2toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip) 'intially greyscale
                        Case 1448433993 'IYUV
                            rgbValues = I420toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip)
                        Case 1448695129 'YUYV
                            rgbValues = YUY2toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip) 'May work!?
                        Case 961893977 'YVU9
                            rgbValues = YVU9toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip) 'Implementation is experimental!
                        Case 1498831189 'UYVY
                            rgbValues = UYVYtoRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip) 'May work!?
                        Case Else 'Display experimental
                            rgbValues = YUY2toRgb(rgbArray, frameWidth, frameHight, VideoBlackAndWhite, Rotate180Flip)
                        End Select

                        ' Writes the decoded pixels straight into the locked bitmap memory.
                        ' UnlockBits must follow before the bitmap is cloned or drawn.
                        System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, bytes)

                        'release the memory.
                        CompressedBMP.UnlockBits(bmpData)

                    End If


                    Select Case VideoDecode
                    Case False 'no video decode required , just display with GDI DrawImage

                        ' Scales the focus size from picVideo pixels to frame pixels. Example: a
                        ' 1280 × 960 frame in a 640 × 480 box with VideoCHFOCUS 85 gives a 170 ×
                        ' 170 crop.
                        Dim CHFOCUS As Integer = VideoCHFOCUS * (BMP.Size.Width / picVideo.Size.Width)
                        Dim CHFOCUSH As Integer = VideoCHFOCUS * (BMP.Size.Height / picVideo.Size.Height)

                        Dim point As Point
                        ' The crop is cut from the unrotated frame and rotated afterwards, so each
                        ' code mirrors the crosshair offset on the axes its RotateFlip will
                        ' reverse. X uses the width ratio, and Y uses the width ratio times
                        ' VideoRatioCorrection. The 0.00001 nudges exact halves upward before the
                        ' Integer conversion, which rounds halves to even: with the frame above
                        ' and CHFOCUS 171, (1280 − 171) / 2 = 554.5 becomes 555 instead of 554.
                        Select Case Rotate180Flip
                            Case 1
                                point.X = (-CHXOFFSET) * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Width - CHFOCUS) / 2)
                                point.Y = CHYOFFSET * VideoRatioCorrection * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Height - CHFOCUSH) / 2)
                            Case 2
                                point.X = (-CHXOFFSET) * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Width - CHFOCUS) / 2)
                                point.Y = (-CHYOFFSET) * VideoRatioCorrection * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Height - CHFOCUSH) / 2)
                            Case 3
                                point.X = CHXOFFSET * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Width - CHFOCUS) / 2)
                                point.Y = CHYOFFSET * VideoRatioCorrection * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Height - CHFOCUSH) / 2)
                            Case Else
                                point.X = CHXOFFSET * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Width - CHFOCUS) / 2)
                                point.Y = (-CHYOFFSET) * VideoRatioCorrection * (BMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((BMP.Size.Height - CHFOCUSH) / 2)
                        End Select

                        ' The crop rectangle has to lie inside the frame; otherwise Clone throws,
                        ' and the Catch at the end of the loop stops the camera.
                        Dim theRectangle As New Rectangle(point.X, point.Y, CHFOCUS, CHFOCUSH)
                        Dim thePixelFormat As System.Drawing.Imaging.PixelFormat = BMP.PixelFormat

                        'Faktor BMP.Size.Width / picVideo.Size.Width
                        Dim cloneBitmap As Bitmap = BMP.Clone(theRectangle, thePixelFormat) 'Schwenk- bzw.Zoom-Funktion exclusive scale

                        Select Case Rotate180Flip
                            Case 1
                                cloneBitmap.RotateFlip(RotateFlipType.RotateNoneFlipX)
                            Case 2
                                cloneBitmap.RotateFlip(RotateFlipType.Rotate180FlipNone)
                            Case 3
                                'Nothing to do: No Rotation and no Flip
                            Case Else
                                cloneBitmap.RotateFlip(RotateFlipType.Rotate180FlipX)
                        End Select

                        ' Scales the crop to the size of picMagnify. When the result is a new
                        ' bitmap the crop is released, and when it is the same object it is kept.
                        Dim ZoomBitmap As Bitmap = UnscaledBitmap(cloneBitmap, picMagnify.Size) 'Zoom-Funktion
                        If ZoomBitmap IsNot cloneBitmap Then cloneBitmap.Dispose()
                        Dim g As Graphics = Graphics.FromImage(ZoomBitmap)
                        Dim point2 As Point
                        ' The magnify view gets a plain cross of size 100 with no circle, centred
                        ' in the box.
                        point2.X = picMagnify.Width / 2
                        point2.Y = picMagnify.Height / 2

                        Crosshair(g, point2, VideoCHCOLOR, 100, 1, 0) 'Darstellung im Magnify-Bereich
                        g.Dispose()

                        Dim g2 As Graphics = Graphics.FromImage(ZoomBitmap)
                        ' The readout is the crosshair offset in scale units, with Y negated
                        ' because screen Y grows downward. Positive numbers get a leading space so
                        ' they line up with negatives: 1.5 shows as " 1.5000" and −1.5 as
                        ' "-1.5000".
                        Dim X As String = (VideoScale * CHXOFFSET).ToString("#0.0000")
                        If Mid(X, 1, 1) <> "-" Then X = " " & X
                        Dim Y As String = (-1 * VideoScale * CHYOFFSET).ToString("#0.0000")
                        If Mid(Y, 1, 1) <> "-" Then Y = " " & Y
                        Dim display As String = "X " & X & vbNewLine & "Y " & Y

                        DrawString(g2, display, 1, 170, VideoCHCOLOR, 10, "System", FontStyle.Bold)

                        g2.Dispose()

                        ShowImage(picMagnify, ZoomBitmap)
                        ' Magnification is the picMagnify width divided by the crop width in frame
                        ' pixels, so 200 / 170 gives 1.18; RefreshMagnification shows it.
                        CHMAGNIFICATION = Math.Round(picMagnify.Width / CHFOCUS, 2)

                        ' Picks the cheaper order by comparing areas. When the box is smaller than
                        ' the frame, the frame is scaled down first and only the small copy is
                        ' rotated; otherwise the frame itself is rotated in place and then scaled.
                        ' Example: a 640 × 480 box (307200) and a 1280 × 960 frame (1228800) take
                        ' the first branch.
                        Dim a1 As Integer = picVideo.Size.Width * picVideo.Size.Height
                        Dim a2 As Integer = BMP.Size.Width * BMP.Size.Height

                        If a1 < a2 Then 'Vorteil Speicherbedarf und Rechenzeit für die Verkleinerung des Bildes
                            Dim ScaledBitmap As Bitmap = UnscaledBitmap(BMP, picVideo.Size) 'picvideo
                            Select Case Rotate180Flip
                                Case 1
                                    ScaledBitmap.RotateFlip(RotateFlipType.RotateNoneFlipX)
                                Case 2
                                    ScaledBitmap.RotateFlip(RotateFlipType.Rotate180FlipNone)
                                Case 3
                                    'Nothing to do: No Rotation and no Flip
                                Case Else
                                    ScaledBitmap.RotateFlip(RotateFlipType.Rotate180FlipX)
                            End Select

                            ' Overlays are drawn after the rotation, so the crosshair and text
                            ' keep their screen position and are never mirrored.
                            GraphicsOnImage(ScaledBitmap)
                            ShowImage(picVideo, ScaledBitmap)
                            'This bitmap is the same size as the target so not disposable!
                        Else 'Variante 2: Schnellere Darstellung bei BMP.Size.Width * BMP.Size.Height < picVideo.Size.Width * picVideo.Size.Height
                            Select Case Rotate180Flip
                                Case 1
                                    BMP.RotateFlip(RotateFlipType.RotateNoneFlipX)
                                Case 2
                                    BMP.RotateFlip(RotateFlipType.Rotate180FlipNone)
                                Case 3
                                    'Nothing to do: No Rotation and no Flip
                                Case Else
                                    BMP.RotateFlip(RotateFlipType.Rotate180FlipX)
                            End Select

                            Dim ScaledBitmap As Bitmap = UnscaledBitmap(BMP, picVideo.Size)
                            GraphicsOnImage(ScaledBitmap)
                            ShowImage(picVideo, ScaledBitmap)
                        End If

                    ' Decoded frames come from CompressedBMP, whose decoders were given
                    ' Rotate180Flip. This branch applies no RotateFlip and keeps the plain offset
                    ' signs, and it scales the focus by the size of CompressedBMP.
                    Case True

                            Dim CHFOCUS As Integer = VideoCHFOCUS * (CompressedBMP.Size.Width / picVideo.Size.Width)
                            Dim CHFOCUSH As Integer = VideoCHFOCUS * (CompressedBMP.Size.Height / picVideo.Size.Height)

                            Dim point As Point
                            point.X = CHXOFFSET * (CompressedBMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((CompressedBMP.Size.Width - CHFOCUS) / 2)
                            point.Y = CHYOFFSET * VideoRatioCorrection * (CompressedBMP.Size.Width / picVideo.Size.Width) + 0.00001 + ((CompressedBMP.Size.Height - CHFOCUSH) / 2)

                            Dim theRectangle As New Rectangle(point.X, point.Y, CHFOCUS, CHFOCUSH)
                            Dim thePixelFormat As System.Drawing.Imaging.PixelFormat = CompressedBMP.PixelFormat

                            'Faktor BMP.Size.Width / picVideo.Size.Width
                            Dim cloneBitmap As Bitmap = CompressedBMP.Clone(theRectangle, thePixelFormat)
                            Dim ZoomBitmap As Bitmap = UnscaledBitmap(cloneBitmap, picMagnify.Size)
                            If ZoomBitmap IsNot cloneBitmap Then cloneBitmap.Dispose()
                            Dim g As Graphics = Graphics.FromImage(ZoomBitmap)
                            Dim point2 As Point
                            point2.X = picMagnify.Width / 2
                            point2.Y = picMagnify.Height / 2
                            Crosshair(g, point2, VideoCHCOLOR, 100, 1, 0)
                            g.Dispose()

                            Dim g2 As Graphics = Graphics.FromImage(ZoomBitmap)
                            Dim X As String = (VideoScale * CHXOFFSET).ToString("#0.0000")
                            If Mid(X, 1, 1) <> "-" Then X = " " & X
                            Dim Y As String = (-1 * VideoScale * CHYOFFSET).ToString("#0.0000")
                            If Mid(Y, 1, 1) <> "-" Then Y = " " & Y
                            Dim display As String = "X " & X & vbNewLine & "Y " & Y
                            DrawString(g2, display, 1, 170, VideoCHCOLOR, 10, "System", FontStyle.Bold)
                            g2.Dispose()
                            '--

                            ShowImage(picMagnify, ZoomBitmap)
                            CHMAGNIFICATION = Math.Round(picMagnify.Width / CHFOCUS, 2)

                            Dim a1 As Integer = picVideo.Size.Width * picVideo.Size.Height
                            Dim a2 As Integer = CompressedBMP.Size.Width * CompressedBMP.Size.Height

                            ' Both branches do the same here, since no rotation has to be placed
                            ' before or after the scaling.
                            If a1 < a2 Then 'Vorteil Speicherbedarf und Rechenzeit für die Verkleinerung des Bildes
                                Dim ScaledBitmap As Bitmap = UnscaledBitmap(CompressedBMP, picVideo.Size) 'picvideo
                                GraphicsOnImage(ScaledBitmap)
                                ShowImage(picVideo, ScaledBitmap)
                            Else
                                Dim ScaledBitmap As Bitmap = UnscaledBitmap(CompressedBMP, picVideo.Size)
                                GraphicsOnImage(ScaledBitmap)
                                ShowImage(picVideo, ScaledBitmap)
                            End If

                    End Select

                    ' Clearing the flag lets FrameGrabber request the next frame. It is reached
                    ' only when the whole frame was drawn without an exception.
                    NewBitmapAvailable = False

                Else 'no work to do. bad as busy waiting
                    ' Polls every 50 ms while waiting for FrameCallBack.
                    Threading.Thread.Sleep(50)
                End If
            Catch
                ' Any failure while processing stops the camera. StopCamera sets CameraDisposed,
                ' so this loop leaves on its next pass.
                lblCameraConnected.Image = CameraOffBMP
                StopCamera()
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Shows the factor that ProcessBitmap last stored in CHMAGNIFICATION, prefixed with "X ".
    ''' </summary>
    Private Sub RefreshMagnification()
        lblMagnification.Text = "X " & CHMAGNIFICATION.ToString
    End Sub

    Private Sub RefreshScale()
        lblScale.Text = VideoScale.ToString
    End Sub

    Private Sub RefreshSteps()
        lblSteps.Text = VideoCHSTEPS.ToString
    End Sub

    Private Delegate Sub dlgShowImage(ByVal Box As PictureBox, ByVal NewImage As Image)

    ''' <summary>
    ''' Invoke waits until the UI thread has swapped the image, so the worker doesn't build the next
    ''' frame while the box is still being set. The old image is disposed unless it is the same
    ''' object as the new one.
    ''' </summary>
    Private Sub ShowImage(ByVal Box As PictureBox, ByVal NewImage As Image)
        ' The picture box is set on the UI thread, and the image it showed before is released.
        If Box.InvokeRequired Then
            Box.Invoke(New dlgShowImage(AddressOf ShowImage), Box, NewImage)
            Exit Sub
        End If
        Dim OldImage As Image = Box.Image
        Box.Image = NewImage
        If OldImage IsNot Nothing AndAlso OldImage IsNot NewImage Then OldImage.Dispose()
    End Sub

    ''' <summary>
    ''' DoWork handler that moves StartCamera onto the UI thread with BeginInvoke, so the handle and
    ''' controls are set there. The worker returns without waiting.
    ''' </summary>
    Private Sub CallStartCamera(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        If Me.InvokeRequired Then
            Dim d As New dlgUpdateUI(AddressOf StartCamera)
            Me.BeginInvoke(d)
        Else
            Call StartCamera()
        End If
    End Sub

    Private Sub CallGrabber(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        'Call the framegrabber method until the dialog is  disposed
        Do While True
            Try
                If CameraDisposed = True Then Exit Do 'just a simple exit if we want to dispose the dialog.
                ' A grab starts only when the view isn't paused and the last grab has finished,
                ' since FrameGrabber resets NewFrameAvailable to 0.
                If CameraPaused = False And NewFrameAvailable = 0 Then FrameGrabber()
                System.Threading.Thread.Sleep(100)  'Don't try to overload the processor.
            Catch
                ' Errors only beep, and the loop keeps running until CameraDisposed is set.
                Beep()
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Requests one frame from the driver and registers FrameCallBack to receive it. Nothing is
    ''' requested while ProcessBitmap still has an unprocessed bitmap, and a pending
    ''' CameraServiceRequest drops the waiting bitmap instead.
    ''' </summary>
    Private Sub FrameGrabber()

        Dim CallBackResult As Integer

        If CameraServiceRequest Then
            NewBitmapAvailable = False
            Exit Sub
        End If

        Try ' Update the Bitmap ...
            If NewBitmapAvailable = False Then
                ' The grab result is kept in the shared NewFrameAvailable, and the frame callback
                ' is registered only when that result equals 1.
                NewFrameAvailable = CameraWin32Api.SendMessageTimeout(w32.GetHandle(), 1084, 0, 0, 2, 15000, 0) 'WM_CAP_GRAB_FRAME

                'Claim the videoheader - frame data etc ...
                If NewFrameAvailable = 1 Then
                    CallBackResult = CameraWin32Api.SendHeaderMessageTimeout(w32.GetHandle(), 1029, 0, delegateFrameCallBack, 2, 15000, 0) 'WM_CAP_SET_CALLBACK_FRAME
                End If
            End If
            ' Success means the two results add up to 2, which after a grab result of 1 needs a
            ' callback result of 1. While a bitmap is still waiting no request was made, so the
            ' icon is left alone.
            If NewFrameAvailable + CallBackResult <> 2 Then
                If NewBitmapAvailable = False Then lblCameraConnected.Image = CameraOffBMP ' No frames received. Could be busy. report device status as offline.
            End If
            ' Reset so that CallGrabber may start the next grab.
            NewFrameAvailable = 0
        Catch ex As Exception
            ' A send that throws ends the session: both loops stop, and the driver connection is
            ' closed here without the menu updates that StopCamera makes.
            lblCameraConnected.Image = CameraOffBMP
            CameraDisposed = True
            w32.DisposeConnection()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Driver callback for a grabbed frame. It reads the current format, sizes the buffer, and
    ''' either wraps the frame as BMP or copies its raw bytes for decoding, then sets
    ''' NewBitmapAvailable for ProcessBitmap. While paused it jumps to the end label and leaves the
    ''' flag as it was.
    ''' </summary>
    Private Sub FrameCallBack(ByVal hwnd As IntPtr, ByRef hdr As CameraWin32Api.VIDEOHEADER)
        If CameraDisposed = True Then Exit Sub
        If CameraPaused = True Then GoTo Bildschwenk
        Try
            MyVideoFormat = w32.GetVideoFormat(w32.GetHandle)
            frameWidth = MyVideoFormat.biWidth
            frameHight = MyVideoFormat.biHeight
            ' Scales Y offsets against a 4:3 frame: 640 × 480 gives 1.0, and 1280 × 720 gives
            ' 0.75.
            VideoRatioCorrection = 1.333333333 * frameHight / frameWidth
            framebitperpixel = MyVideoFormat.biBitCount

            Compression = MyVideoFormat.biCompression
            ' Row length in bytes, rounded up to a multiple of 4. Example: 641 pixels at 24 bits
            ' is 15384 bits; adding 31 and masking gives 15392, and shifting by 3 gives 1924 bytes
            ' instead of 1923.
            stride = ((frameWidth * MyVideoFormat.biBitCount + 31) And Not 31) >> 3
            YUY2bytes = stride * frameHight

            ' The raw buffer is reallocated only when the frame size in bytes changes, so frames
            ' of the same format reuse it.
            If rgbArray.Length <> YUY2bytes Then
                ReDim rgbArray(YUY2bytes - 1)
            End If

            ' 0) Native video modes (BI_RGB RGB24 etc..)
            ' Processes the frame, no decompression required.
            ' The native video mode is the most direct route for retrieving the bitmap - the quickest

            ' 1) YUV based video modes: (Computationally expensive!)
            ' Copies the frame data into the buffer,
            ' then decode the video frame, once the ProcessBitmap subroutine is called.

            If hdr.dwBytesUsed = 0 Then
                ' An empty frame ends the session through StopCamera.
                Beep()
                'no bytes returned, frame data may have been destroyed during processing (ProcessBitmap is the frame decoder)
                StopCamera()
                Exit Sub
            End If

            ' Reset for each frame, so a switch from a YUV format back to RGB takes effect.
            VideoDecode = False

            Select Case Compression
                Case 0 'BI_RGB

                    ' The bit count picks the GDI+ pixel format, and this Bitmap constructor uses
                    ' the memory at hdr.lpData with the computed stride rather than copying it.
                    ' Counts 0, 2, 3, 4 and unlisted values create no bitmap and leave BMP as it
                    ' was.
                    Select Case framebitperpixel

                        Case 0 ' The number of bits per bixel (fBitcount)is specified in this member
                            'Don't care!
                        Case 1 '2 colors, 1 bit per pixel
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format1bppIndexed, hdr.lpData)
                        Case 2 '4 colors
                        Case 3
                        Case 4 '16 colors
                        Case 8 '256 colors per Pixel
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format8bppIndexed, hdr.lpData)
                        Case 16 '16-bit BMP
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format16bppRgb555, hdr.lpData)
                        Case 24 '24-bit BMP RGB888 (Byte 8 Rot, 8 Grün und 8 Blau
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format24bppRgb, hdr.lpData)
                        Case 32 '32-bit, 24 bit + 8 bit alpha channel camera-dependent
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format32bppArgb, hdr.lpData)
                        Case 48 'no test yet. 48 bits per Pixel
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format48bppRgb, hdr.lpData) 'Existiert nicht => Fehler
                        Case 64 'nothing yet. Required alpha channel
                            BMP = New Bitmap(frameWidth, frameHight, stride, Imaging.PixelFormat.Format64bppArgb, hdr.lpData) 'Existiert nicht => Fehler
                        Case Else 'other bitdepths and color palettes based devices
                            'nothing
                    End Select

                ' Any nonzero compression is treated as YUV. The whole stride × height buffer is
                ' copied out so that decoding can run later in ProcessBitmap.
                Case Is <> 0 'YUV formats
                    VideoDecode = True
                    'ProcessBitmap then decodes and displays the frame
                    'which ends up in the YUY2Decoder or other Decoder depending on the format
                    System.Runtime.InteropServices.Marshal.Copy(hdr.lpData, rgbArray, 0, YUY2bytes)

            End Select


            lblResolutionValue.Text = frameWidth.ToString & " x " & frameHight.ToString
            ' Marks the frame as ready. ProcessBitmap clears the flag after drawing, and
            ' FrameGrabber requests nothing new until then.
            NewBitmapAvailable = True

            Exit Sub 'Status is valid

        Catch
            ' A failure only changes the status icon: NewBitmapAvailable is left unchanged and the
            ' loops keep running.
            lblCameraConnected.Image = CameraOffBMP

            Exit Sub 'Status is valid
        End Try

Bildschwenk:
    End Sub


    ''' <summary>
    ''' Draws all overlays on a bitmap sized to picVideo, in picVideo coordinates: the crosshair at
    ''' the box centre plus the offset, the description, the X/Y/Z/A readout, and the scale,
    ''' distance, angle and circle lines. Each helper gets its own Graphics because the helpers
    ''' shown here dispose the Graphics they are given.
    ''' </summary>
    Public Sub GraphicsOnImage(ByVal Source As Image)
        'Graphics all together: Crosshair Magnify Text Scale Strings
        Dim g As Graphics = Graphics.FromImage(Source)
        Dim Point1 As Point
        Point1.X = CHXOFFSET + picVideo.Width / 2
        Point1.Y = CHYOFFSET + picVideo.Height / 2
        Crosshair(g, Point1, VideoCHCOLOR, VideoCHSIZE, VideoCHTHICKNESS, VideoCHISCIRCLE, VideoCHIS120, VideoCHAngle, VideoCHFullScreen)
        g.Dispose()
        '--
        Dim g1 As Graphics = Graphics.FromImage(Source)
        DrawString(g1, strDescription, 30, 10, Color.Yellow, 18, "System", FontStyle.Regular)
        g1.Dispose()
        '--
        VideoValueX = (DisplayValue(VideoChannelAssignmentX + 1) + VideoScale * CHXOFFSET + VideoCameraOffsetX)
        Dim X As String = VideoValueX.ToString("#0.0000")
        If Mid(X, 1, 1) <> "-" Then X = " " & X

        VideoValueY = (DisplayValue(VideoChannelAssignmentY + 1) - VideoScale * CHYOFFSET + VideoCameraOffsetY)
        Dim Y As String = VideoValueY.ToString("#0.0000")
        If Mid(Y, 1, 1) <> "-" Then Y = " " & Y

        Dim Z As String = DisplayValue(VideoChannelAssignmentZ + 1).ToString("#0.0000")
        If Mid(Z, 1, 1) <> "-" Then Z = " " & Z

        Dim A As String = VideoCHAngle.ToString("#0.000°")
        If Mid(A, 1, 1) <> "-" Then A = " " & A

        Dim display As String = "X " & X & vbNewLine & "Y " & Y & vbNewLine & "Z " & Z & vbNewLine & "A " & A
        Dim g2 As Graphics = Graphics.FromImage(Source)
        DrawString(g2, display, 10, 374, VideoCHCOLOR, 16, "System", FontStyle.Bold)
        g2.Dispose()
        '--
        Dim g3 As Graphics = Graphics.FromImage(Source)
        ScaleLine(g3, Color.Yellow, SettingScaleStage, VideoCHTHICKNESS)
        g3.Dispose()
        '--
        Dim g4 As Graphics = Graphics.FromImage(Source)
        DistanceLine(g4, Color.Yellow, SettingDistanceStage, VideoCHTHICKNESS)
        g4.Dispose()
        '--
        Dim g5 As Graphics = Graphics.FromImage(Source)
        AngleLines(g5, Color.Yellow, SettingAngleStage, VideoCHTHICKNESS)
        g5.Dispose()
        '--
        Dim g6 As Graphics = Graphics.FromImage(Source)
        CircleLines(g6, Color.Yellow, SettingCircleStage, VideoCHTHICKNESS)
        g6.Dispose()
    End Sub


    ''' <summary>
    ''' Draws a crosshair centred on Position, turned by Angle degrees, and disposes g when done.
    ''' The lines reach Groesse pixels from the centre, or 1000 in full-screen mode so that they
    ''' cross the whole image. IS120 draws three rays 120° apart instead of a cross, and IsCircle
    ''' adds a circle (1) or a square (2).
    ''' </summary>
    Public Sub Crosshair(ByVal g As Graphics, ByVal Position As Point, ByVal Farbe As System.Drawing.Color, Optional ByVal Groesse As Integer = 10, Optional ByVal Thickness As Integer = 1, Optional ByVal IsCircle As Integer = 1, Optional ByVal IS120 As Boolean = False, Optional ByVal Angle As Double = 0, Optional ByVal CHFullScreen As Boolean = False)
        Const GroesseKonst As Integer = 1000
        Dim Winkel120 As Double = (120 * Math.PI / 180)
        Dim Angle1 As Double = ((Angle * Math.PI / 180))
        Dim Angle2 As Double = ((Angle * Math.PI / 180) + Winkel120)
        Dim Angle3 As Double = ((Angle * Math.PI / 180) + Winkel120 + Winkel120)
        Dim cosAngle1 As Double = Math.Cos(Angle1)
        Dim sinAngle1 As Double = Math.Sin(Angle1)
        Dim cosAngle2 As Double = Math.Cos(Angle2)
        Dim sinAngle2 As Double = Math.Sin(Angle2)
        Dim cosAngle3 As Double = Math.Cos(Angle3)
        Dim sinAngle3 As Double = Math.Sin(Angle3)

        Dim GroesseFaktor As Integer
        If CHFullScreen = True Then
            GroesseFaktor = GroesseKonst
        Else
            GroesseFaktor = Groesse
        End If


        ' Arm offsets rounded to whole pixels. Example: Groesse 10 at Angle 0 gives sine terms of
        ' 0 and cosine terms of 10, so PG–MG is a vertical line of length 20 and LG–RG a
        ' horizontal one.
        Dim FSSINA1 As Integer = GroesseFaktor * sinAngle1
        Dim FSCOSA1 As Integer = GroesseFaktor * cosAngle1
        Dim FSSINA2 As Integer = GroesseFaktor * sinAngle2
        Dim FSCOSA2 As Integer = GroesseFaktor * cosAngle2
        Dim FSSINA3 As Integer = GroesseFaktor * sinAngle3
        Dim FSCOSA3 As Integer = GroesseFaktor * cosAngle3

        Dim MyPen As New Pen(Farbe, Thickness)
        ' The circle sits inside the arms with a gap of 15 % of Groesse, and its box has side 2 ×
        ' (Groesse − Radius), which is 1.7 × Groesse. Example: Groesse 100 gives Radius 15 and a
        ' 170 × 170 box starting at (X − 85, Y − 85). Full-screen mode doesn't enlarge it.
        Dim Radius As Integer = Groesse * 0.15 'Abstand kleiner Kreis zum variben CMROSS
        Dim P As New Point(Position.X, Position.Y + Groesse)
        Dim M As New Point(Position.X, Position.Y - Groesse)
        Dim L As New Point(Position.X - Groesse, Position.Y)
        Dim R As New Point(Position.X + Groesse, Position.Y)

        Dim PG As New Point(Position.X - FSSINA1, Position.Y - FSCOSA1)
        Dim MG As New Point(Position.X + FSSINA1, Position.Y + FSCOSA1)
        Dim LG As New Point(Position.X - FSCOSA1, Position.Y + FSSINA1)
        Dim RG As New Point(Position.X + FSCOSA1, Position.Y - FSSINA1)


        Dim rectKreis As Rectangle = New Rectangle(L.X + Radius, M.Y + Radius, 2 * (Groesse - Radius), 2 * (Groesse - Radius))

        Select Case IS120
            Case False
                g.DrawLine(MyPen, PG, MG)  'senkrechte
                g.DrawLine(MyPen, LG, RG)   'waagrechte
            Case True
                Dim MiM As New Point(Position.X, Position.Y)
                ' Ray ends at Angle + 240° and Angle + 120°. Y is subtracted because screen Y
                ' grows downward, so the rays turn counter-clockwise on screen as the angle grows.
                Dim MP As New Point(Position.X + FSCOSA3, Position.Y - FSSINA3)
                Dim MT As New Point(Position.X + FSCOSA2, Position.Y - FSSINA2)
                g.DrawLine(MyPen, MiM, RG)   'waagrechte
                g.DrawLine(MyPen, MiM, MP)
                g.DrawLine(MyPen, MiM, MT)
        End Select

        Select Case IsCircle
            Case 0 'nothing

            Case 1
                g.DrawEllipse(MyPen, rectKreis)
            Case 2
                g.DrawRectangle(MyPen, rectKreis)
        End Select

        MyPen.Dispose()
        ' This also disposes the caller's Graphics, so it can't be drawn on after this call.
        g.Dispose()

    End Sub


    ''' <summary>
    ''' Draws Text at (X, Y) in the given colour, font name, size and style, then disposes the
    ''' brush, the font and the caller's Graphics.
    ''' </summary>
    Public Sub DrawString(ByVal g As Graphics, ByVal Text As String, ByVal X As Integer, ByVal Y As Integer, ByVal Farbe As Color, Optional ByVal Groesse As Integer = 10, Optional ByVal TextFont As String = "System", Optional ByVal MyFontStyle As FontStyle = FontStyle.Regular)
        Dim MyPoint As New Point(X, Y)
        Dim SB As New SolidBrush(Farbe)
        Dim Form1Font As New Font(TextFont, Groesse, MyFontStyle)
        g.DrawString(Text, Form1Font, SB, MyPoint)
        SB.Dispose()
        Form1Font.Dispose()
        g.Dispose()
    End Sub


    ''' <summary>
    ''' Draws the scale reference line, branching on the shared SettingScaleStage: stage 2 joins the
    ''' crosshair centre to PointSL1, stage 3 joins PointSL1 to PointSL2, and other stages draw
    ''' nothing. The stored points are mapped through UnTransferPoint, and the Graphics is disposed
    ''' after drawing.
    ''' </summary>
    Public Sub ScaleLine(ByVal g As Graphics, ByVal Farbe As Color, ByVal Stage As Integer, Optional ByVal Thickness As Integer = 1)
        Try

            Select Case SettingScaleStage
                Case Is < 2
                    Exit Sub
                Case 2 'Methode 4.00
                    Dim MyPen As New Pen(Farbe, Thickness)
                    ' The crosshair centre in picVideo coordinates, the same point that
                    ' GraphicsOnImage uses.
                    Dim LPoint As New Point(CHXOFFSET + CInt(0.5 * picVideo.Size.Width), CHYOFFSET + CInt(0.5 * picVideo.Size.Height))
                    Dim RPoint As Point = UnTransferPoint(PointSL1)
                    g.DrawLine(MyPen, RPoint, LPoint)
                    MyPen.Dispose()
                    g.Dispose()
                Case 3 'Methode 5.00 Version V0726
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim LPoint As Point = UnTransferPoint(PointSL1)
                    Dim RPoint As Point = UnTransferPoint(PointSL2)

                    g.DrawLine(MyPen, LPoint, RPoint)
                    MyPen.Dispose()
                    g.Dispose()
                Case Is > 3
                    Exit Sub
            End Select
        Catch
            'Fehler wenn die Bilddarstellung mehr als zwei Fache der Bildauflösung beträgt z.B. beim Zoom
        End Try
    End Sub

End Class
