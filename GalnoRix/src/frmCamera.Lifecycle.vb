Imports System.ComponentModel

Partial Public Class frmCamera
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents lblMs As System.Windows.Forms.Label
    ''' <summary>
    ''' These menu items get their Click handlers only from the AddHandler lines in frmCamera_Load,
    ''' because the handler subs have no Handles clause.
    ''' </summary>
    Friend WithEvents mnuAngle, mnuBlackandWhite, mnuCHCircle, mnuChuck, mnuCircleCentre, mnuClose, mnuColor, _
        mnuDistance, mnuFlip, mnuFullScreenCH, mnuMassstabSetzen, mnuMessungen, mnuRotate, mnuSaveImage, _
        mnuSettings, mnuThickness As System.Windows.Forms.ToolStripMenuItem

#Region "Camera state"
    'Handle of the capture window (GetCaptureHandle); SendMessage(Me.Handle, ...) talks to it
    Private Shadows Handle As IntPtr
    Private MyVideoFormat As CameraWin32Api.BITMAPINFOHEADER
    Private bmpData As System.Drawing.Imaging.BitmapData
    Private delegateFrameCallBack As CameraWin32Api.CallBackDelegate
    Private GrabberThread, VideoThread, StartCameraThread As BackgroundWorker

    Private frameWidth, frameHight, framebitperpixel, Compression, stride, YUY2bytes As Integer
    Private NewFrameAvailable, Rotate180Flip As Integer
    ''' <summary>
    ''' CameraDisposed is set to True in frmCamera_FormClosed, and only after StopCamera has
    ''' returned.
    ''' </summary>
    Private CameraDisposed, CameraPaused, CameraServiceRequest, NewBitmapAvailable, VideoDecode As Boolean
    Private VideoRatioCorrection, CHMAGNIFICATION, VideoValueX, VideoValueY As Double
#End Region

#Region "Measuring state"
    Private VideoMousePositionX, VideoMousePositionY As Integer
    ''' <summary>
    ''' ClearScreen sets the measuring stages back to 0 but leaves these points as they are, so
    ''' after a reset they keep their old coordinates until a new measurement writes them.
    ''' </summary>
    Private ScaleFirstPoint, ScaleSecondPoint, DistanceFirstPoint, DistanceSecondPoint As Point
    Private AngleFirstPoint, AngleSecondPoint, AngleThirdPoint, AngleFourthPoint As Point
    ''' <summary>
    ''' FindCircleCenter stores its result in the Double array VideoCircleCenter (index 1 = X, 2 =
    ''' Y) and in VideoCircleRadius, not in VideoCircleCenterTrans.
    ''' </summary>
    Private CircleFirstPoint, CircleSecondPoint, CircleThirdPoint, VideoCircleCenterTrans As Point
    Private VideoScaleLength, DistanceLength, AngleGamma As Double
#End Region

    'Beim Laden die Ereignisse der Menüs und Bedienelemente (frmCamera.Joystick, frmCamera.MeasureTools) einmal verbinden,
    'dann die Texte und die gespeicherten Einstellungen zeigen
    Private Sub frmCamera_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' This is the only wiring for these controls, and Load runs once per form instance, so
        ' each event calls its handler once. Deleting a line here leaves that control with no
        ' action, and adding a Handles clause to a handler as well would make it run twice.
        AddHandler mnuRotate.Click, AddressOf mnuRotate_Click
        AddHandler mnuFlip.Click, AddressOf mnuFlip_Click
        AddHandler mnuBlackandWhite.Click, AddressOf mnuBlackandWhite_Click
        AddHandler mnuChuck.Click, AddressOf mnuChuck_Click
        AddHandler mnuFullScreenCH.Click, AddressOf mnuFullScreenCH_Click
        AddHandler mnuColor.Click, AddressOf mnuColor_Click
        AddHandler mnuThickness.Click, AddressOf mnuThickness_Click
        AddHandler mnuCHCircle.Click, AddressOf mnuCHCircle_Click
        AddHandler mnuChannelAssignment.Click, AddressOf mnuChannelAssignment_Click
        AddHandler mnuMassstabSetzen.Click, AddressOf mnuMassstabSetzen_Click
        AddHandler mnuSaveImage.Click, AddressOf mnuSaveImage_Click
        AddHandler mnuClose.Click, AddressOf mnuClose_Click
        AddHandler mnuDistance.Click, AddressOf mnuDistance_Click
        AddHandler mnuOffset.Click, AddressOf mnuOffset_Click
        AddHandler mnuEdgeFinder.Click, AddressOf mnuEdgeFinder_Click
        AddHandler mnuAngle.Click, AddressOf mnuAngle_Click
        AddHandler mnuCircleCentre.Click, AddressOf mnuCircleCentre_Click
        AddHandler cmdHide.Click, AddressOf cmdHide_Click
        AddHandler cmdClear.Click, AddressOf cmdClear_Click
        AddHandler cmdKeyboard.Click, AddressOf cmdKeyboard_Click
        AddHandler cmdKeyboard1.Click, AddressOf cmdKeyboard1_Click
        AddHandler cmdSet.Click, AddressOf cmdSet_Click
        AddHandler cmdZero.Click, AddressOf cmdZero_Click
        AddHandler cmdX.Click, AddressOf cmdX_Click
        AddHandler cmdY.Click, AddressOf cmdY_Click
        AddHandler cmdXY.Click, AddressOf cmdXY_Click
        AddHandler cmdCloseEdgeFinder.Click, AddressOf cmdCloseEdgeFinder_Click
        AddHandler cmbX.SelectedIndexChanged, AddressOf cmbX_SelectedIndexChanged
        AddHandler cmbY.SelectedIndexChanged, AddressOf cmbY_SelectedIndexChanged
        AddHandler cmbZ.SelectedIndexChanged, AddressOf cmbZ_SelectedIndexChanged
        AddHandler chkFollowCursor.CheckedChanged, AddressOf chkFollowCursor_CheckedChanged
        AddHandler txtOffsetX.KeyDown, AddressOf txtOffsetX_KeyDown
        AddHandler txtOffsetY.KeyDown, AddressOf txtOffsetY_KeyDown
        ' The flag is set before InsertStrings and FormUpdate run and is cleared as the last step
        ' of frmCamera_FormClosed, so it is True for the whole time from load to close.
        IsfrmCameraLoaded = True
        InsertStrings()
        FormUpdate()
    End Sub

    'Kamera anhalten, die Threads (CallGrabber, ProcessBitmap) beenden und die Bilder freigeben
    Private Sub frmCamera_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        StopCamera()
        CameraDisposed = True
        ' BMP and CompressedBMP can still be Nothing if the form closes before any frame was
        ' turned into a bitmap, and the check avoids a NullReferenceException in that case.
        If BMP IsNot Nothing Then BMP.Dispose()
        If CompressedBMP IsNot Nothing Then CompressedBMP.Dispose()
        IsfrmCameraLoaded = False
    End Sub

End Class
