' Moves a crosshair over the live video picture and walks the user through picking points for
' scale, distance, angle and circle measurements. The crosshair position is kept as
' CHXOFFSET/CHYOFFSET, pixel offsets from the centre of picVideo, which the joystick buttons,
' mouse movement and SnapOn all change. Each measurement has its own stage counter, and a click on
' the picture or cmdSetPoint calls every Set* method in turn; each one acts only while its own
' counter is in its picking range. Picked pixel points go through TransferPoint into machine
' coordinates built from the assigned channels' DisplayValue, VideoScale and the camera offset,
' and UnTransferPoint maps them back for drawing. The camera menu items pause capture around
' window messages, and a timer keeps the labels in step with the shared settings.
Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmCamera
    Inherits System.Windows.Forms.Form

#Region "Joystick, Settings"
    Private Sub cmdDL_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmdDL.Click
        GoDownLeft()
    End Sub
    Private Sub cmdDR_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmdDR.Click
        GoDownRight()
    End Sub
    ''' <summary>
    ''' The slider value becomes the step size used by every Go* move, the mouse-wheel rotation and
    ''' the CW/CCW buttons.
    ''' </summary>
    Private Sub trcVelocity_Scroll(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles trcVelocity.Scroll
        GalnoRix.Variable.VideoCHSTEPS = trcVelocity.Value
    End Sub
    ''' <summary>
    ''' The offset is measured from the picture centre, and the limit keeps the crosshair
    ''' 0.85*CHSIZE away from the right edge. With width 640, CHSIZE 40 and STEPS 10, the limit is
    ''' 320-34=286. An offset below 276 gains 10; otherwise it is pinned at CInt(285), one pixel
    ''' inside the limit.
    ''' </summary>
    Private Sub GoRight()
        If CHXOFFSET < 0.5 * picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE - GalnoRix.Variable.VideoCHSTEPS Then
            CHXOFFSET += GalnoRix.Variable.VideoCHSTEPS
        Else
            CHXOFFSET = CInt(0.5 * picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE - 1)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of GoRight. With the same numbers, an offset above -276 loses a step; otherwise it is
    ''' pinned at -285.
    ''' </summary>
    Private Sub GoLeft()
        If CHXOFFSET > -0.5 * picVideo.Size.Width + 0.85 * GalnoRix.Variable.VideoCHSIZE + GalnoRix.Variable.VideoCHSTEPS Then
            CHXOFFSET -= GalnoRix.Variable.VideoCHSTEPS
        Else
            CHXOFFSET = CInt(-0.5 * picVideo.Size.Width + 0.85 * GalnoRix.Variable.VideoCHSIZE + 1)
        End If
    End Sub
    ''' <summary>
    ''' Screen Y grows downward, so moving up decreases CHYOFFSET. The clamp uses the picture height
    ''' in the same way GoLeft uses the width.
    ''' </summary>
    Private Sub GoUp()
        If CHYOFFSET > -0.5 * picVideo.Size.Height + 0.85 * GalnoRix.Variable.VideoCHSIZE + GalnoRix.Variable.VideoCHSTEPS Then
            CHYOFFSET -= GalnoRix.Variable.VideoCHSTEPS
        Else
            CHYOFFSET = CInt(-0.5 * picVideo.Size.Height + 0.85 * GalnoRix.Variable.VideoCHSIZE + 1)
        End If
    End Sub
    Private Sub GoDown()
        If CHYOFFSET < 0.5 * picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE - GalnoRix.Variable.VideoCHSTEPS Then
            CHYOFFSET += GalnoRix.Variable.VideoCHSTEPS
        Else
            CHYOFFSET = CInt(0.5 * picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE - 1)
        End If
    End Sub
    ''' <summary>
    ''' Each diagonal runs the vertical and horizontal clamps independently, so at an edge one axis
    ''' can stop at its limit while the other keeps moving.
    ''' </summary>
    Private Sub GoUpRight()
        If CHYOFFSET > -0.5 * picVideo.Size.Height + 0.85 * GalnoRix.Variable.VideoCHSIZE + GalnoRix.Variable.VideoCHSTEPS Then
            CHYOFFSET -= GalnoRix.Variable.VideoCHSTEPS
        Else
            CHYOFFSET = CInt(-0.5 * picVideo.Size.Height + 0.85 * GalnoRix.Variable.VideoCHSIZE + 1)
        End If

        If CHXOFFSET < 0.5 * picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE - GalnoRix.Variable.VideoCHSTEPS Then
            CHXOFFSET += GalnoRix.Variable.VideoCHSTEPS
        Else
            CHXOFFSET = CInt(0.5 * picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE - 1)
        End If
    End Sub
    Private Sub GoUpLeft()
        If CHYOFFSET > -0.5 * picVideo.Size.Height + 0.85 * GalnoRix.Variable.VideoCHSIZE + GalnoRix.Variable.VideoCHSTEPS Then
            CHYOFFSET -= GalnoRix.Variable.VideoCHSTEPS
        Else
            CHYOFFSET = CInt(-0.5 * picVideo.Size.Height + 0.85 * GalnoRix.Variable.VideoCHSIZE + 1)
        End If

        If CHXOFFSET > -0.5 * picVideo.Size.Width + 0.85 * GalnoRix.Variable.VideoCHSIZE + GalnoRix.Variable.VideoCHSTEPS Then
            CHXOFFSET -= GalnoRix.Variable.VideoCHSTEPS
        Else
            CHXOFFSET = CInt(-0.5 * picVideo.Size.Width + 0.85 * GalnoRix.Variable.VideoCHSIZE + 1)
        End If
    End Sub
    Private Sub GoDownRight()
        If CHYOFFSET < 0.5 * picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE - GalnoRix.Variable.VideoCHSTEPS Then
            CHYOFFSET += GalnoRix.Variable.VideoCHSTEPS
        Else
            CHYOFFSET = CInt(0.5 * picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE - 1)
        End If

        If CHXOFFSET < 0.5 * picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE - GalnoRix.Variable.VideoCHSTEPS Then
            CHXOFFSET += GalnoRix.Variable.VideoCHSTEPS
        Else
            CHXOFFSET = CInt(0.5 * picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE - 1)
        End If
    End Sub
    Private Sub GoDownLeft()
        If CHYOFFSET < 0.5 * picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE - GalnoRix.Variable.VideoCHSTEPS Then
            CHYOFFSET += GalnoRix.Variable.VideoCHSTEPS
        Else
            CHYOFFSET = CInt(0.5 * picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE - 1)
        End If

        If CHXOFFSET > -0.5 * picVideo.Size.Width + 0.85 * GalnoRix.Variable.VideoCHSIZE + GalnoRix.Variable.VideoCHSTEPS Then
            CHXOFFSET -= GalnoRix.Variable.VideoCHSTEPS
        Else
            CHXOFFSET = CInt(-0.5 * picVideo.Size.Width + 0.85 * GalnoRix.Variable.VideoCHSIZE + 1)
        End If
    End Sub
    ''' <summary>
    ''' Each wheel event turns the crosshair by STEPS/30 degrees whatever the size of Delta, e.g.
    ''' STEPS 15 gives 0.5 per notch. A Delta of 0 changes nothing.
    ''' </summary>
    Private Sub frmCamera_MouseWheel(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Select Case e.Delta
            Case Is > 0
                GalnoRix.Variable.VideoCHAngle += GalnoRix.Variable.VideoCHSTEPS / 30
            Case Is < 0
                GalnoRix.Variable.VideoCHAngle -= GalnoRix.Variable.VideoCHSTEPS / 30
        End Select
    End Sub
    ''' <summary>
    ''' Capture is paused while the form is minimised, and CameraPaused is cleared again on any
    ''' resize to a non-minimised state.
    ''' </summary>
    Private Sub frmCamera_Resize(ByVal Sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If WindowState = FormWindowState.Minimized Then
            CameraPaused = True
        Else
            CameraPaused = False
        End If
    End Sub
    ''' <summary>
    ''' CallStartCamera runs on a BackgroundWorker, so opening the camera does not block the form
    ''' from showing. mnuStartCamera_Click reuses this same worker object.
    ''' </summary>
    Private Sub frmCamera_Shown(ByVal Sender As Object, ByVal e As EventArgs) Handles Me.Shown
        StartCameraThread = New BackgroundWorker
        AddHandler StartCameraThread.DoWork, AddressOf CallStartCamera
        If Not StartCameraThread.IsBusy Then
            StartCameraThread.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' A click in the picture sets the point at the crosshair for whichever measurement is active.
    ''' Set* methods whose stage is 0 or finished fall through without effect.
    ''' </summary>
    Private Sub picVideo_MouseClick(ByVal Sender As Object, ByVal e As MouseEventArgs) Handles picVideo.MouseClick
        SetScaleLine()
        SetDistanceLine()
        SetAngleLines()
        SetCircleLines()
    End Sub

    ''' <summary>
    ''' The crosshair follows the mouse while follow-cursor is on, and while a measurement still
    ''' needs points: scale and distance at stages 1–2, angle at 1–4, circle at 1–3. FollowCursor
    ''' may run several times per move with the same input, which gives the same result each time.
    ''' </summary>
    Private Sub picVideo_MouseMove(ByVal Sender As Object, ByVal e As MouseEventArgs) Handles picVideo.MouseMove
        If GalnoRix.Variable.VideoFollowCursor = True Then FollowCursor(e.X, e.Y)

        If SettingScaleStage > 0 Or GalnoRix.Variable.VideoFollowCursor = True Then
            If SettingScaleStage < 3 Or GalnoRix.Variable.VideoFollowCursor = True Then FollowCursor(e.X, e.Y)
        End If

        If SettingDistanceStage > 0 Then
            If SettingDistanceStage < 3 Then FollowCursor(e.X, e.Y)
        End If

        If SettingAngleStage > 0 Then
            If SettingAngleStage < 5 Then FollowCursor(e.X, e.Y)
        End If
        ' While the second line of an angle is being picked (stages 3–4), SnapOn runs after
        ' FollowCursor and can override the crosshair so the new line starts exactly on a point of
        ' the first line.
        If SettingAngleStage > 2 Then
            If SettingAngleStage < 5 Then SnapOn(e.X, e.Y)
        End If

        If SettingCircleStage > 0 Then
            If SettingCircleStage < 4 Then FollowCursor(e.X, e.Y)
        End If
    End Sub
    ''' <summary>
    ''' Uses an open square of ±10 px around each of the first two angle points, and both X and Y
    ''' must fall inside it. Example: with the first point at (200,150), a mouse at (205,158) snaps
    ''' the crosshair to (200,150). If both squares match, the second point wins because it is
    ''' checked last.
    ''' </summary>
    Private Sub SnapOn(ByVal MPX As Integer, ByVal MPY As Integer)
        Dim SnapRange As Integer = 10
        Dim ComparisonCount As Integer = 0
        If MPX > AngleFirstPoint.X - SnapRange And MPX < AngleFirstPoint.X + SnapRange Then _
            ComparisonCount += 1
        If MPY < AngleFirstPoint.Y + SnapRange And MPY > AngleFirstPoint.Y - SnapRange Then _
            ComparisonCount += 1
        If ComparisonCount = 2 Then
            VideoMousePositionX = AngleFirstPoint.X
            VideoMousePositionY = AngleFirstPoint.Y
            CHXOFFSET = VideoMousePositionX - CInt(0.5 * picVideo.Size.Width)
            CHYOFFSET = VideoMousePositionY - CInt(0.5 * picVideo.Size.Height)
        End If
        ComparisonCount = 0
        If MPX > AngleSecondPoint.X - SnapRange And MPX < AngleSecondPoint.X + SnapRange Then _
            ComparisonCount += 1
        If MPY < AngleSecondPoint.Y + SnapRange And MPY > AngleSecondPoint.Y - SnapRange Then _
            ComparisonCount += 1
        If ComparisonCount = 2 Then
            VideoMousePositionX = AngleSecondPoint.X
            VideoMousePositionY = AngleSecondPoint.Y
            CHXOFFSET = VideoMousePositionX - CInt(0.5 * picVideo.Size.Width)
            CHYOFFSET = VideoMousePositionY - CInt(0.5 * picVideo.Size.Height)
        End If
    End Sub
    ''' <summary>
    ''' Each axis is taken from the mouse only while it lies strictly inside the 0.85*CHSIZE margin;
    ''' otherwise the last accepted value stays, so the crosshair halts at the margin on that axis
    ''' only. With width 640 and CHSIZE 40, X is accepted for 34&lt;MPX&lt;606, and MPX 500 gives
    ''' CHXOFFSET 500-320=180.
    ''' </summary>
    Private Sub FollowCursor(ByVal MPX As Integer, ByVal MPY As Integer)
        If MPX < picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE And MPX > 0.85 * GalnoRix.Variable.VideoCHSIZE Then VideoMousePositionX = MPX
        If MPY < picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE And MPY > 0.85 * GalnoRix.Variable.VideoCHSIZE Then VideoMousePositionY = MPY
        ' The stored position is checked again before use because it can come from SnapOn or from
        ' an earlier picture size rather than from this mouse event.
        If VideoMousePositionX < picVideo.Size.Width - 0.85 * GalnoRix.Variable.VideoCHSIZE And VideoMousePositionX > 0.85 * GalnoRix.Variable.VideoCHSIZE Then
            CHXOFFSET = VideoMousePositionX - CInt(0.5 * picVideo.Size.Width)
        End If
        If VideoMousePositionY < picVideo.Size.Height - 0.85 * GalnoRix.Variable.VideoCHSIZE And VideoMousePositionY > 0.85 * GalnoRix.Variable.VideoCHSIZE Then
            CHYOFFSET = VideoMousePositionY - CInt(0.5 * picVideo.Size.Height)
        End If
    End Sub
    ''' <summary>
    ''' Stage 1 is entered from mnuMassstabSetzen_Click. Stages 1 and 2 record pixel points, and
    ''' stage 3 waits for the real length typed into txtSetValue, so clicks at stage 3 and later do
    ''' nothing.
    ''' </summary>
    Private Sub SetScaleLine()
        Select Case SettingScaleStage
            Case 0
            Case 1
                ' The crosshair centre in picture pixels is its offset plus half the picture size,
                ' the reverse of the conversion in FollowCursor.
                ScaleFirstPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                ScaleFirstPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointSL1 = TransferPoint(ScaleFirstPoint)
                SettingScaleStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(57)
            Case 2
                ScaleSecondPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                ScaleSecondPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointSL2 = TransferPoint(ScaleSecondPoint)
                SettingScaleStage += 1
                ' Measured in screen pixels, not through TransferPoint, because the transfer
                ' itself depends on the scale being set. Example: (100,100) to (400,500) gives
                ' sqrt(300²+400²)=500.
                VideoScaleLength = Math.Sqrt((ScaleSecondPoint.X - ScaleFirstPoint.X) ^ 2 + (ScaleSecondPoint.Y - ScaleFirstPoint.Y) ^ 2)
                ' Puts the crosshair back where it was before the procedure started, as saved in
                ' mnuMassstabSetzen_Click.
                CHXOFFSET = RememberCHPosition.X
                CHYOFFSET = RememberCHPosition.Y
                txtSetValue.Visible = True
                cmdKeyboard.Visible = True
                txtSetValue.Focus()
                strDescription = GalnoRix.Variable.strfrmCamera(58)
            Case 3
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same two-click pattern as the scale line. Stage 1 has to be set before the first
    ''' click, and stage 3 is final, so further clicks are ignored.
    ''' </summary>
    Private Sub SetDistanceLine()
        Select Case SettingDistanceStage
            Case 0
            Case 1
                DistanceFirstPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                DistanceFirstPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointDL1 = TransferPoint(DistanceFirstPoint)
                SettingDistanceStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(60)
            Case 2
                DistanceSecondPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                DistanceSecondPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointDL2 = TransferPoint(DistanceSecondPoint)
                SettingDistanceStage += 1
                ' Indexes 1 and 2 are machine X and Y from TransferPoint, so the length is in
                ' scaled units and includes any change in axis DisplayValue between the two
                ' clicks. Example: scale 0.01, 300 px apart horizontally and axes unchanged gives
                ' 3.0000.
                DistanceLength = Math.Sqrt((PointDL2(1) - PointDL1(1)) ^ 2 + (PointDL2(2) - PointDL1(2)) ^ 2)
                CHXOFFSET = RememberCHPosition.X
                CHYOFFSET = RememberCHPosition.Y
                strDescription = GalnoRix.Variable.strfrmCamera(61) & DistanceLength.ToString("0.0000")
            Case 3
        End Select
    End Sub
    ''' <summary>
    ''' Four clicks define two lines, points 1–2 and points 3–4. At stage 4 the angle between them
    ''' is worked out in machine coordinates.
    ''' </summary>
    Private Sub SetAngleLines()
        Select Case SettingAngleStage
            Case 0
            Case 1
                AngleFirstPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                AngleFirstPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointAL1 = TransferPoint(AngleFirstPoint)
                SettingAngleStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(63)

            Case 2
                AngleSecondPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                AngleSecondPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointAL2 = TransferPoint(AngleSecondPoint)
                SettingAngleStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(64)

            Case 3
                AngleThirdPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                AngleThirdPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointAL3 = TransferPoint(AngleThirdPoint)
                SettingAngleStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(65)

            Case 4
                AngleFourthPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                AngleFourthPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointAL4 = TransferPoint(AngleFourthPoint)
                SettingAngleStage += 1
                CHXOFFSET = RememberCHPosition.X
                CHYOFFSET = RememberCHPosition.Y
                Dim MyAngleAlpha As Double, MyAngleBeta As Double
                ' Slopes are Double divisions, so a vertical line gives an infinite slope and Atan
                ' turns it into ±90°.
                MyAngleAlpha = (PointAL2(2) - PointAL1(2)) / (PointAL2(1) - PointAL1(1))
                MyAngleBeta = (PointAL4(2) - PointAL3(2)) / (PointAL4(1) - PointAL3(1))
                MyAngleAlpha = 180 * Math.Atan(MyAngleAlpha) / Math.PI
                MyAngleBeta = 180 * Math.Atan(MyAngleBeta) / Math.PI
                ' Atan gives each line's direction in degrees between -90 and 90, so the
                ' difference lies between 0 and 180. Example: slopes 1 and 0 give 45° and 0°,
                ' gamma 45 and supplement 135, and both are shown.
                AngleGamma = Math.Abs(MyAngleAlpha - MyAngleBeta)
                Dim MyAngleGamma As Double = 180 - AngleGamma
                Dim MyAngleSmall As Double
                If AngleGamma > MyAngleGamma Then MyAngleSmall = MyAngleGamma Else MyAngleSmall = AngleGamma
                ' Only exact matches count. For 0 and 180 (two vertical lines whose slopes came
                ' out with opposite infinite signs) or 90, the supplement adds nothing new, so a
                ' single angle is printed.
                Select Case AngleGamma
                    Case 0
                        strDescription = GalnoRix.Variable.strfrmCamera(66) & MyAngleSmall.ToString("#0.000°") & " " & GalnoRix.Variable.strfrmCamera(67)
                    Case 180
                        strDescription = GalnoRix.Variable.strfrmCamera(66) & MyAngleSmall.ToString("#0.000°") & " " & GalnoRix.Variable.strfrmCamera(67)
                    Case 90
                        strDescription = GalnoRix.Variable.strfrmCamera(66) & MyAngleSmall.ToString("#0.000°") & " " & GalnoRix.Variable.strfrmCamera(67)
                    Case Else
                        strDescription = GalnoRix.Variable.strfrmCamera(66) & MyAngleSmall.ToString("#0.000°") & GalnoRix.Variable.strfrmCamera(68) & (180 - MyAngleSmall).ToString("#0.000°") & GalnoRix.Variable.strfrmCamera(69) & ControlChars.CrLf & GalnoRix.Variable.strfrmCamera(67)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Three clicked points are passed, in machine coordinates, to FindCircleCenter. When it
    ''' returns False, the result is cleared instead of shown.
    ''' </summary>
    Private Sub SetCircleLines()
        Select Case SettingCircleStage

            Case 0
            Case 1
                CircleFirstPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                CircleFirstPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointC1 = TransferPoint(CircleFirstPoint)
                SettingCircleStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(71)

            Case 2
                CircleSecondPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                CircleSecondPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointC2 = TransferPoint(CircleSecondPoint)
                SettingCircleStage += 1
                strDescription = GalnoRix.Variable.strfrmCamera(72)

            Case 3
                CircleThirdPoint.X = CHXOFFSET + CInt(0.5 * picVideo.Size.Width)
                CircleThirdPoint.Y = CHYOFFSET + CInt(0.5 * picVideo.Size.Height)
                PointC3 = TransferPoint(CircleThirdPoint)
                SettingCircleStage += 1
                strDescription = ""
                CHXOFFSET = RememberCHPosition.X
                CHYOFFSET = RememberCHPosition.Y
                If FindCircleCenter(PointC1, PointC2, PointC3, True) Then
                    PointCenter = VideoCircleCenter
                    ' The centre is also kept in picture pixels, and the radius is divided by
                    ' VideoScale to give pixels, e.g. 1.5 / 0.01 = 150 px.
                    VideoCircleCenterTrans = UnTransferPoint(VideoCircleCenter)
                    VideoCircleRadiusTrans = VideoCircleRadius / GalnoRix.Variable.VideoScale
                    CircleCenterFound = True
                    strDescription = GalnoRix.Variable.strfrmCamera(73) & "X " & VideoCircleCenter(1).ToString("0.0000") & "  Y " & VideoCircleCenter(2).ToString("0.0000") & ControlChars.CrLf & "Ø = " & (2 * VideoCircleRadius).ToString("0.0000") & " (R = " & VideoCircleRadius.ToString("0.0000") & ")"
                Else
                    CircleCenterFound = False
                    ClearScreen()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Converts a picture pixel into machine X/Y in slots 1 and 2 of a three-slot array; slot 0 is
    ''' left unused. The value is the assigned axis's DisplayValue plus scale times the distance
    ''' from the picture centre, plus the camera offset. Y is subtracted because screen Y grows
    ''' downward. Example: width 640, X 420, scale 0.01, DisplayValue 10, offset 0 gives
    ''' 10+0.01*100=11.
    ''' </summary>
    Public Function TransferPoint(ByVal InputPoint As Point) As Double()
        Dim MyPoint(2) As Double
        Dim MyX As Double = (InputPoint.X - 0.5 * picVideo.Size.Width)
        Dim MyY As Double = (InputPoint.Y - 0.5 * picVideo.Size.Height)
        ' DisplayValue is indexed one above the channel combo index.
        MyPoint(1) = GalnoRix.Variable.DisplayValue(GalnoRix.Variable.VideoChannelAssignmentX + 1) + GalnoRix.Variable.VideoScale * MyX + GalnoRix.Variable.VideoCameraOffsetX
        MyPoint(2) = GalnoRix.Variable.DisplayValue(GalnoRix.Variable.VideoChannelAssignmentY + 1) - GalnoRix.Variable.VideoScale * MyY + GalnoRix.Variable.VideoCameraOffsetY
        Return MyPoint
    End Function
    ''' <summary>
    ''' Inverse of TransferPoint, rounded to whole pixels by CInt. It divides by VideoScale, which
    ''' txtSetValue_KeyDown never leaves at 0. Example: 11 maps back to (11-10-0)/0.01+320=420.
    ''' </summary>
    Public Function UnTransferPoint(ByVal InputPoint() As Double) As Point
        Dim MyPoint As Point
        MyPoint.X = CInt((InputPoint(1) - GalnoRix.Variable.DisplayValue(GalnoRix.Variable.VideoChannelAssignmentX + 1) - GalnoRix.Variable.VideoCameraOffsetX) / GalnoRix.Variable.VideoScale + 0.5 * picVideo.Size.Width)
        MyPoint.Y = CInt((-InputPoint(2) + GalnoRix.Variable.DisplayValue(GalnoRix.Variable.VideoChannelAssignmentY + 1) + GalnoRix.Variable.VideoCameraOffsetY) / GalnoRix.Variable.VideoScale + 0.5 * picVideo.Size.Height)
        Return MyPoint
    End Function
    ''' <summary>
    ''' Takes focus for the picture box. Any click also ends follow-cursor mode, then FormUpdate is
    ''' called. The point itself is set by picVideo_MouseClick.
    ''' </summary>
    Private Sub picVideo_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles picVideo.Click
        picVideo.Focus()
        If GalnoRix.Variable.VideoFollowCursor = True Then
            GalnoRix.Variable.VideoFollowCursor = False
            FormUpdate()
        End If
    End Sub
    ''' <summary>
    ''' The rotation step grows with the square of the step size: STEPS 10 turns 0.5° per click and
    ''' STEPS 20 turns 2°. Clockwise lowers the angle.
    ''' </summary>
    Private Sub cmdCW_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmdCW.Click
        GalnoRix.Variable.VideoCHAngle -= GalnoRix.Variable.VideoCHSTEPS ^ 2 / 200
    End Sub
    Private Sub cmdCCW_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmdCCW.Click
        GalnoRix.Variable.VideoCHAngle += GalnoRix.Variable.VideoCHSTEPS ^ 2 / 200
    End Sub
    Private Sub cmdAngleZero_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmdAngleZero.Click
        GalnoRix.Variable.VideoCHAngle = 0
    End Sub
    ''' <summary>
    ''' Enter ends scale calibration, setting the scale to the typed real length divided by the
    ''' pixel length from stage 2, e.g. 5 over 500 px gives 0.01 per pixel.
    ''' </summary>
    Private Sub txtSetValue_KeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs) Handles txtSetValue.KeyDown
        If e.KeyCode = Keys.Enter Then
            With txtSetValue
                .Text = STRINGFUNCTIONS.NumericString(.Text)
                If VideoScaleLength = 0 Then
                    GalnoRix.Variable.VideoScale = 0
                Else
                    GalnoRix.Variable.VideoScale = Math.Abs(STRINGFUNCTIONS.ValIP(.Text)) / VideoScaleLength
                End If
                ' A zero pixel length or a zero entry would leave the scale at 0, which
                ' UnTransferPoint and the circle radius divide by, so it falls back to 0.1.
                If GalnoRix.Variable.VideoScale = 0 Then GalnoRix.Variable.VideoScale = 0.1
                .Visible = False
                cmdKeyboard.Visible = False
                ' Moves the stage to 4, which no case in SetScaleLine handles, so clicks are
                ' ignored until mnuMassstabSetzen_Click sets stage 1 again.
                SettingScaleStage += 1
                strDescription = ""
            End With
        End If
    End Sub
    ''' <summary>
    ''' Button version of clicking the picture, which also switches follow-cursor off.
    ''' </summary>
    Private Sub cmdSetPoint_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPoint.Click
        SetScaleLine()
        SetDistanceLine()
        SetAngleLines()
        SetCircleLines()
        If GalnoRix.Variable.VideoFollowCursor = True Then
            GalnoRix.Variable.VideoFollowCursor = False
            FormUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Labels are rewritten only when their text differs from the current value, not on every tick.
    ''' Any exception is turned into a beep instead of leaving the timer handler.
    ''' </summary>
    Private Sub tmrRefresh_Tick(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        Try
            If lblSteps.Text <> GalnoRix.Variable.VideoCHSTEPS.ToString Then RefreshSteps()
            If lblScale.Text <> GalnoRix.Variable.VideoScale.ToString Then RefreshScale()
            If lblMagnification.Text <> "X " & CHMAGNIFICATION.ToString Then RefreshMagnification()
            If VideoDecode <> mnuBlackandWhite.Enabled Then mnuBlackandWhite.Enabled = VideoDecode
        Catch
            Beep()
        End Try
    End Sub
    ''' <summary>
    ''' The IsBusy check stops a second start while the worker from frmCamera_Shown is still
    ''' running.
    ''' </summary>
    Private Sub mnuStartCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartCamera.Click
        If Not StartCameraThread.IsBusy Then
            StartCameraThread.RunWorkerAsync()
        End If
    End Sub
    Private Sub mnuStopCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStopCamera.Click
        StopCamera()
    End Sub
    ''' <summary>
    ''' Runs on the UI thread, so the form is blocked while it waits. It raises CameraServiceRequest
    ''' and polls every 25 ms until NewBitmapAvailable is False, then pauses capture. Next it sends
    ''' message 1066 to this form's own window, waits 300 ms and resumes. The loop stops at once if
    ''' the camera has been disposed.
    ''' </summary>
    Private Sub mnuCameraSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCameraSource.Click
        Do
            If CameraDisposed Then Exit Do
            CameraServiceRequest = True
            If Not NewBitmapAvailable Then
                CameraPaused = True
                If Not CameraDisposed Then
                    Try
                        CameraWin32Api.SendMessage(Me.Handle, 1066, 0, 0)
                        CameraServiceRequest = False
                    Catch
                        Beep()
                    End Try
                End If
                Thread.Sleep(300)
                CameraPaused = False
                Exit Do
            End If
            Thread.Sleep(25)
        Loop
    End Sub
    ''' <summary>
    ''' Same handshake as mnuCameraSource_Click with message 1065, but with an extra 300 ms pause
    ''' before the message and no second CameraDisposed check.
    ''' </summary>
    Private Sub mnuCameraResolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCameraResolution.Click
        Do
            If CameraDisposed Then Exit Do
            CameraServiceRequest = True
            If Not NewBitmapAvailable Then
                CameraPaused = True
                Thread.Sleep(300)
                Try
                    CameraWin32Api.SendMessage(Me.Handle, 1065, 0, 0)
                    CameraServiceRequest = False
                Catch
                    Beep()
                End Try
                Thread.Sleep(300)
                CameraPaused = False
                Exit Do
            End If
            Thread.Sleep(25)
        Loop
    End Sub
    ''' <summary>
    ''' Each toggle item flips its own check mark and copies it into the matching shared video
    ''' setting.
    ''' </summary>
    Private Sub mnuRotate_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        mnuRotate.Checked = Not mnuRotate.Checked
        GalnoRix.Variable.VideoRotate180 = mnuRotate.Checked
    End Sub
    Private Sub mnuFlip_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        mnuFlip.Checked = Not mnuFlip.Checked
        GalnoRix.Variable.VideoFlip = mnuFlip.Checked
    End Sub
    Private Sub mnuBlackandWhite_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        mnuBlackandWhite.Checked = Not mnuBlackandWhite.Checked
        GalnoRix.Variable.VideoBlackAndWhite = mnuBlackandWhite.Checked
    End Sub
    ''' <summary>
    ''' Turning this on also forces circle mode 1 and checks mnuCHCircle. Turning it off leaves the
    ''' circle setting as it was.
    ''' </summary>
    Private Sub mnuChuck_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        mnuChuck.Checked = Not mnuChuck.Checked
        GalnoRix.Variable.VideoCHIS120 = mnuChuck.Checked
        If GalnoRix.Variable.VideoCHIS120 Then
            GalnoRix.Variable.VideoCHISCIRCLE = 1
            mnuCHCircle.Checked = True
        End If
    End Sub
    Private Sub mnuFullScreenCH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        mnuFullScreenCH.Checked = Not mnuFullScreenCH.Checked
        GalnoRix.Variable.VideoCHFullScreen = mnuFullScreenCH.Checked
    End Sub
    Private Sub mnuColor_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        dlgColor.Color = GalnoRix.Variable.VideoCHCOLOR
        dlgColor.ShowDialog()
        GalnoRix.Variable.VideoCHCOLOR = dlgColor.Color
    End Sub
    Private Sub mnuThickness_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        trbThickness.Visible = True
    End Sub
    ''' <summary>
    ''' The circle setting uses 1 for checked and 2 for unchecked, not 0.
    ''' </summary>
    Private Sub mnuCHCircle_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        mnuCHCircle.Checked = Not mnuCHCircle.Checked
        Select Case mnuCHCircle.Checked
            Case True
                GalnoRix.Variable.VideoCHISCIRCLE = 1
            Case False
                GalnoRix.Variable.VideoCHISCIRCLE = 2
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' The three axis combos get the same six entries, 22–27, so a selected index 0–5 means the
    ''' same thing on every axis. Items are appended, so a second call would list them twice. The
    ''' remaining captions come from fixed indexes, and cmdHide and cmdCloseEdgeFinder share entry
    ''' 46.
    ''' </summary>
    Public Sub InsertStrings()
        For I As Byte = 22 To 27
            cmbX.Items.Add(GalnoRix.Variable.strfrmConeCalculator(I))
            cmbY.Items.Add(GalnoRix.Variable.strfrmConeCalculator(I))
            cmbZ.Items.Add(GalnoRix.Variable.strfrmConeCalculator(I))
        Next
        Me.Text = GalnoRix.Variable.strfrmCamera(1)
        mnuKamera.Text = GalnoRix.Variable.strfrmCamera(2)
        mnuStartCamera.Text = GalnoRix.Variable.strfrmCamera(3)
        mnuStopCamera.Text = GalnoRix.Variable.strfrmCamera(4)
        mnuCameraSource.Text = GalnoRix.Variable.strfrmCamera(5)
        mnuCameraResolution.Text = GalnoRix.Variable.strfrmCamera(6)
        mnuRotate.Text = GalnoRix.Variable.strfrmCamera(7)
        mnuFlip.Text = GalnoRix.Variable.strfrmCamera(8)
        mnuBlackandWhite.Text = GalnoRix.Variable.strfrmCamera(9)
        mnuSaveImage.Text = GalnoRix.Variable.strfrmCamera(10)
        mnuClose.Text = GalnoRix.Variable.strfrmCamera(11)
        mnuSettings.Text = GalnoRix.Variable.strfrmCamera(12)
        mnuChuck.Text = GalnoRix.Variable.strfrmCamera(13)
        mnuFullScreenCH.Text = GalnoRix.Variable.strfrmCamera(14)
        mnuCHCircle.Text = GalnoRix.Variable.strfrmCamera(15)
        mnuColor.Text = GalnoRix.Variable.strfrmCamera(16)
        mnuThickness.Text = GalnoRix.Variable.strfrmCamera(17)
        mnuOffset.Text = GalnoRix.Variable.strfrmCamera(18)
        mnuChannelAssignment.Text = GalnoRix.Variable.strfrmCamera(19)
        mnuMessungen.Text = GalnoRix.Variable.strfrmCamera(20)
        mnuDistance.Text = GalnoRix.Variable.strfrmCamera(21)
        mnuAngle.Text = GalnoRix.Variable.strfrmCamera(22)
        mnuCircleCentre.Text = GalnoRix.Variable.strfrmCamera(23)
        mnuEdgeFinder.Text = GalnoRix.Variable.strfrmCamera(24)
        mnuMassstabSetzen.Text = GalnoRix.Variable.strfrmCamera(25)

        lblCamera.Text = GalnoRix.Variable.strfrmCamera(35)
        lblResolution.Text = GalnoRix.Variable.strfrmCamera(36)
        lblMs.Text = GalnoRix.Variable.strfrmCamera(37)

        cmdSetPoint.Text = GalnoRix.Variable.strfrmCamera(40)
        cmdClear.Text = GalnoRix.Variable.strfrmCamera(41)
        chkFollowCursor.Text = GalnoRix.Variable.strfrmCamera(42)
        cmdSet.Text = GalnoRix.Variable.strfrmCamera(45)
        cmdHide.Text = GalnoRix.Variable.strfrmCamera(46)
        cmdCloseEdgeFinder.Text = GalnoRix.Variable.strfrmCamera(46)

        cmdX.Text = GalnoRix.Variable.strfrmCamera(47)
        cmdY.Text = GalnoRix.Variable.strfrmCamera(48)
        cmdXY.Text = GalnoRix.Variable.strfrmCamera(49)
        cmdZero.Text = GalnoRix.Variable.strfrmCamera(50)

    End Sub

    Private Sub cmbX_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        ' While IsInitializing is set, selecting entries in code does not write back to the shared
        ' channel assignment.
        If IsInitializing Then Exit Sub
        GalnoRix.Variable.VideoChannelAssignmentX = cmbX.SelectedIndex
    End Sub

    Private Sub cmbY_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If IsInitializing Then Exit Sub
        GalnoRix.Variable.VideoChannelAssignmentY = cmbY.SelectedIndex
    End Sub

    Private Sub cmbZ_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If IsInitializing Then Exit Sub
        GalnoRix.Variable.VideoChannelAssignmentZ = cmbZ.SelectedIndex
    End Sub

    ''' <summary>
    ''' Toggling the channel-assignment panel clears the current measurement and unchecks the offset
    ''' and edge-finder items, so only one settings panel is marked at a time.
    ''' </summary>
    Private Sub mnuChannelAssignment_Click(ByVal Sender As Object, ByVal e As EventArgs)
        mnuChannelAssignment.Checked = Not mnuChannelAssignment.Checked
        ClearScreen()
        mnuOffset.Checked = False
        mnuEdgeFinder.Checked = False
        cmbX.Visible = mnuChannelAssignment.Checked
        cmbY.Visible = mnuChannelAssignment.Checked
        cmbZ.Visible = mnuChannelAssignment.Checked
        cmdHide.Visible = mnuChannelAssignment.Checked
    End Sub

    ''' <summary>
    ''' Hides both the channel-assignment and the offset controls and unchecks both menu items, so
    ''' one button closes whichever panel is open.
    ''' </summary>
    Private Sub cmdHide_Click(ByVal Sender As Object, ByVal e As EventArgs)
        cmbX.Visible = False
        cmbY.Visible = False
        cmbZ.Visible = False
        cmdHide.Visible = False
        txtOffsetX.Visible = False
        txtOffsetY.Visible = False
        cmdSet.Visible = False
        cmdZero.Visible = False
        cmdKeyboard1.Visible = False
        mnuChannelAssignment.Checked = False
        mnuOffset.Checked = False
    End Sub

    Private Sub chkFollowCursor_CheckedChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If IsInitializing Then Exit Sub
        GalnoRix.Variable.VideoFollowCursor = chkFollowCursor.Checked
    End Sub

    ''' <summary>
    ''' Starts scale calibration. The saved crosshair position is restored when the second point is
    ''' taken, and stage 1 makes the next click record the first point.
    ''' </summary>
    Private Sub mnuMassstabSetzen_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ClearScreen()
        strDescription = GalnoRix.Variable.strfrmCamera(56)
        RememberCHPosition = New Point(CHXOFFSET, CHYOFFSET)
        SettingScaleStage = 1
    End Sub

End Class
