' Measuring tools and image saving for the camera form. Each tool handler (distance, angle, circle
' centre) first calls ClearScreen, which hides every tool control and zeroes all stage counters,
' and only then sets its own stage to 1. The offset panel edits and zeroes the camera offsets, and
' the edge finder turns the crosshair position into axis values for frmProzessor. FindCircleCenter
' computes a circle through three points and stores the result in the shared VideoCircleCenter and
' VideoCircleRadius fields.
Imports System
Imports System.Windows.Forms
Imports System.IO
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class frmCamera
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to 0 by ClearScreen together with the other tool stage counters.
    ''' </summary>
    Private SettingScaleStage As Integer
    ''' <summary>
    ''' Instruction text for the active tool; ClearScreen empties it and each tool handler sets it
    ''' afterwards.
    ''' </summary>
    Private strDescription As String

    'Edgefinder
    Friend VideoCircleCenter() As Double
    ''' <summary>
    ''' Distance from Point1 to the centre found by FindCircleCenter; VideoCircleCenter uses indices
    ''' 1 (x) and 2 (y), and index 0 stays unused.
    ''' </summary>
    Friend VideoCircleRadius As Double
    ''' <summary>
    ''' Crosshair offsets (CHXOFFSET, CHYOFFSET) captured at the moment a distance, angle or circle
    ''' tool starts.
    ''' </summary>
    Private RememberCHPosition As Drawing.Point
    'Offsets crosshair

    Friend WithEvents mnuChannelAssignment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbX As System.Windows.Forms.ComboBox
    Friend WithEvents cmbY As System.Windows.Forms.ComboBox
    Friend WithEvents cmbZ As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHide As System.Windows.Forms.Button
    Friend WithEvents chkFollowCursor As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuOffset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdSet As System.Windows.Forms.Button
    Friend WithEvents txtOffsetX As System.Windows.Forms.TextBox
    Friend WithEvents txtOffsetY As System.Windows.Forms.TextBox
    Friend WithEvents cmdZero As System.Windows.Forms.Button
    Friend WithEvents cmdKeyboard As System.Windows.Forms.Button
    Friend WithEvents cmdKeyboard1 As System.Windows.Forms.Button
    Friend WithEvents mnuEdgeFinder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents cmdY As System.Windows.Forms.Button
    Friend WithEvents cmdXY As System.Windows.Forms.Button
    Friend WithEvents cmdCloseEdgeFinder As System.Windows.Forms.Button

    'used for video-menu
    Public Class SaveImageToFile
        Private _filename As String
        Private _img As System.Drawing.Image

        ''' <summary>
        ''' With an empty name or a Nothing image the constructor returns early and leaves the
        ''' fields unset, so a later SaveImage lands in its Catch and returns False.
        ''' </summary>
        Public Sub New(ByVal Filename As String, ByVal img As System.Drawing.Image)
            If Not String.IsNullOrEmpty(Filename) Then
                _filename = Filename
                If img IsNot Nothing Then
                    _img = img
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End Sub
        ''' <summary>
        ''' ImgFormat codes are 1 Bmp, 2 Jpeg (default), 3 Gif and 4 Tiff; the image is copied into
        ''' a new Bitmap before saving.
        ''' </summary>
        Public Function SaveImage(Optional ByVal ImgFormat As Integer = 2) As Boolean
            Try
                Using camimg As New Bitmap(_img)
                'Bitmap
                If ImgFormat = 1 Then camimg.Save(_filename, System.Drawing.Imaging.ImageFormat.Bmp)
                'jpg
                If ImgFormat = 2 Then camimg.Save(_filename, System.Drawing.Imaging.ImageFormat.Jpeg)
                'GIF
                If ImgFormat = 3 Then camimg.Save(_filename, System.Drawing.Imaging.ImageFormat.Gif)
                'TIFF
                If ImgFormat = 4 Then camimg.Save(_filename, System.Drawing.Imaging.ImageFormat.Tiff)

                ' Success is judged only by the file existing afterwards; for a code outside 1 to
                ' 4 nothing is saved, so the result only reflects whether a file was already at
                ' that path.
                If File.Exists(_filename) Then
                    Return True
                Else
                    Return False
                End If
                End Using
            Catch ex As Exception
                ' Any failure, including a missing image, shows its message and falls through to
                ' Return False.
                MessageBox.Show(ex.Message.ToString, "Info")
            End Try
            Return False
        End Function
    End Class
    'end used for video-menu

    Private Delegate Sub dlgUpdateUI()

    Private Sub mnuSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With SaveFileDialog1
            .Title = strfrmCamera(76)
            .RestoreDirectory = True
            .Filter = strfrmCamera(77)
            .ShowHelp = False
            .AddExtension = True
            ' Default name is the prefix plus the unpadded time, e.g. at 14:05:09 it ends in
            ' "14_5_9".
            .FileName = strfrmCamera(78) + DateAndTime.Now.Hour.ToString + "_" + DateAndTime.Now.Minute.ToString + "_" + DateAndTime.Now.Second.ToString
        End With

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim ImgSaver As New SaveImageToFile(SaveFileDialog1.FileName, picVideo.Image)
            ' FilterIndex is 1-based and is passed straight through as the format code, so the
            ' filter entries in strfrmCamera(77) must be in the order Bmp, Jpeg, Gif, Tiff; the
            ' boolean result is ignored.
            If ImgSaver.SaveImage(SaveFileDialog1.FilterIndex) <> True Then
            End If
        Else
        End If
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub mnuDistance_Click(ByVal sender As Object, _
                                  ByVal e As System.EventArgs)
        ClearScreen()
        strDescription = strfrmCamera(59)
        ' The crosshair position is captured before the tool starts.
        RememberCHPosition = New Drawing.Point(CHXOFFSET, CHYOFFSET)

        mnuChannelAssignment.Checked = False
        mnuEdgeFinder.Checked = False
        mnuOffset.Checked = False
        ' Must come after ClearScreen, which would otherwise reset the stage to 0.
        SettingDistanceStage = 1
    End Sub
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClearScreen()
    End Sub

    Private Sub ClearScreen()
        'clears the drawing on the screen and the buttons

        strDescription = ""

        ' Menu check marks are left alone here; each caller clears them itself.
        txtSetValue.Visible = False
        cmdKeyboard.Visible = False
        cmdX.Visible = False
        cmdY.Visible = False
        cmdXY.Visible = False
        cmdCloseEdgeFinder.Visible = False
        cmbX.Visible = False
        cmbY.Visible = False
        cmbZ.Visible = False
        cmdHide.Visible = False

        txtOffsetX.Visible = False
        txtOffsetY.Visible = False
        cmdSet.Visible = False
        cmdZero.Visible = False
        cmdKeyboard1.Visible = False


        txtOffsetX.Visible = False
        txtOffsetY.Visible = False
        cmdSet.Visible = False
        cmdZero.Visible = False
        cmdKeyboard1.Visible = False


        ' Zeroing every stage counter ends any measurement in progress, so at most one tool is
        ' active after a handler sets its own stage.
        SettingDistanceStage = 0
        SettingScaleStage = 0
        SettingAngleStage = 0
        SettingCircleStage = 0
        CircleCenterFound = False
    End Sub
    Private Sub mnuOffset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The check is toggled before ClearScreen, and the visibility lines below follow the new
        ' state, so a second click hides the panel again.
        mnuOffset.Checked = Not mnuOffset.Checked
        ClearScreen()
        mnuChannelAssignment.Checked = False
        mnuEdgeFinder.Checked = False
        txtOffsetX.Visible = mnuOffset.Checked
        txtOffsetY.Visible = mnuOffset.Checked

        ' The boxes are refilled with the current offsets even when the panel is being hidden.
        txtOffsetX.Text = VideoCameraOffsetX.ToString
        txtOffsetY.Text = VideoCameraOffsetY.ToString

        cmdSet.Visible = mnuOffset.Checked
        cmdHide.Visible = mnuOffset.Checked
        cmdZero.Visible = mnuOffset.Checked
        cmdKeyboard1.Visible = mnuOffset.Checked
    End Sub

    Private Sub txtOffsetX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            With txtOffsetX
                ' Pressing Enter commits the value: the box is rewritten with the NumericString
                ' result, and that same text is what ValIP converts.
                .Text = NumericString(.Text)
                VideoCameraOffsetX = ValIP(.Text)
            End With
        End If
    End Sub

    Private Sub txtOffsetY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            With txtOffsetY
                .Text = NumericString(.Text)
                VideoCameraOffsetY = ValIP(.Text)
            End With
        End If
    End Sub

    Private Sub cmdKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmKeyboard.Show()
        ' Focus goes back to txtSetValue once the keyboard form is shown.
        txtSetValue.Focus()
    End Sub

    Private Sub cmdKeyboard1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        frmKeyboard.Show()
        ' Only the X box gets focus; the Y box has to be selected by hand.
        txtOffsetX.Focus()
    End Sub


    ''' <summary>
    ''' Commits both boxes at once, the same as pressing Enter in each.
    ''' </summary>
    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With txtOffsetX
            .Text = NumericString(.Text)
            VideoCameraOffsetX = ValIP(.Text)
        End With

        With txtOffsetY
            .Text = NumericString(.Text)
            VideoCameraOffsetY = ValIP(.Text)
        End With
    End Sub
    Private Sub cmdZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each offset becomes the negated current display value of its assigned channel; channel
        ' assignments are indexed from 0 and DisplayValue from 1. Example: assignment 0 with
        ' DisplayValue(1) = 12.5 gives VideoCameraOffsetX = -12.5.
        VideoCameraOffsetX = -DisplayValue(VideoChannelAssignmentX + 1)
        VideoCameraOffsetY = -DisplayValue(VideoChannelAssignmentY + 1)
        txtOffsetX.Text = VideoCameraOffsetX.ToString
        txtOffsetY.Text = VideoCameraOffsetY.ToString
    End Sub

    Private Sub mnuEdgeFinder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnuEdgeFinder.Checked = Not mnuEdgeFinder.Checked
        ClearScreen()
        mnuChannelAssignment.Checked = False
        mnuOffset.Checked = False
        If mnuEdgeFinder.Checked Then
            ' Turning the edge finder on also forces cursor following on; turning it off leaves
            ' that setting unchanged.
            chkFollowCursor.Checked = True
            VideoFollowCursor = chkFollowCursor.Checked
        End If
        cmdX.Visible = mnuEdgeFinder.Checked
        cmdY.Visible = mnuEdgeFinder.Checked
        cmdXY.Visible = mnuEdgeFinder.Checked
        cmdCloseEdgeFinder.Visible = mnuEdgeFinder.Checked
        ' The two instruction strings are joined with CR LF so they show on two lines.
        If mnuEdgeFinder.Checked Then strDescription = strfrmCamera(54) + Chr(13) + Chr(10) + strfrmCamera(55)
    End Sub

    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Example: VideoScale 0.01, CHXOFFSET 200 and offset -12.5 give -(2 - 12.5) = 10.5, which
        ' is written to the X channel; frmOffsets is then refreshed.
        Dim X As Decimal = -(VideoScale * CHXOFFSET + VideoCameraOffsetX)
        frmProzessor.SetValue(VideoChannelAssignmentX + 1, X)
        frmOffsets.FormUpdate()
    End Sub

    Private Sub cmdCloseEdgeFinder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the edge-finder controls are hidden here; ClearScreen is not called, so the stage
        ' counters keep their values.
        strDescription = ""
        cmdX.Visible = False
        cmdY.Visible = False
        cmdXY.Visible = False
        cmdCloseEdgeFinder.Visible = False
        mnuEdgeFinder.Checked = False
    End Sub

    Private Sub cmdY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Unlike X, the result is not negated and the offset is subtracted. Example: VideoScale
        ' 0.01, CHYOFFSET 150 and offset -3 give 1.5 + 3 = 4.5.
        Dim Y As Decimal = (CDec(VideoScale * CHYOFFSET - VideoCameraOffsetY))
        frmProzessor.SetValue(VideoChannelAssignmentY + 1, Y)
        frmOffsets.FormUpdate()
    End Sub

    ''' <summary>
    ''' Writes both axes with the same formulas as cmdX and cmdY, then refreshes frmOffsets once.
    ''' </summary>
    Private Sub cmdXY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim X As Decimal = -(VideoScale * CHXOFFSET + VideoCameraOffsetX)
        frmProzessor.SetValue(VideoChannelAssignmentX + 1, X)
        Dim Y As Decimal = (CDec(VideoScale * CHYOFFSET - VideoCameraOffsetY))
        frmProzessor.SetValue(VideoChannelAssignmentY + 1, Y)
        frmOffsets.FormUpdate()

    End Sub

    Private Sub mnuAngle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClearScreen()
        strDescription = strfrmCamera(62)
        RememberCHPosition = New Drawing.Point(CHXOFFSET, CHYOFFSET)

        mnuChannelAssignment.Checked = False
        mnuEdgeFinder.Checked = False
        mnuOffset.Checked = False
        ' Set after ClearScreen for the same reason as in the distance tool.
        SettingAngleStage = 1
    End Sub


    ''' <summary>
    ''' Points use index 1 for x and 2 for y. The centre is where the perpendicular bisectors of
    ''' chords P1P2 and P1P3 meet, each written as y = a*x + b. Any failure resets
    ''' SettingCircleStage to 0 and returns False; success leaves the stage unchanged.
    ''' </summary>
    Friend Function FindCircleCenter(ByVal Point1() As Double, ByVal Point2() As Double, ByVal Point3() As Double, Optional ByVal withwarning As Boolean = True) As Boolean
        Dim a1 As Double, b1 As Double, a2 As Double, b2 As Double
        Dim IsHorizontalLine As Boolean = False
        Dim SlopeProblem As Boolean = False
        ' ReDim without Preserve clears the previous centre, so on every failure path the centre
        ' reads as zeros.
        ReDim VideoCircleCenter(2)
        Try
            'first check for slope problems
            If Point1(1) = Point2(1) And Point1(2) = Point2(2) Then
                If withwarning = True Then
                    MsgBox(strfrmCircleCenterFinder(38), MsgBoxStyle.OkOnly)
                End If
                SettingCircleStage = 0
                Return False
            End If
            If Point1(1) = Point3(1) And Point1(2) = Point3(2) Then
                If withwarning = True Then
                    MsgBox(strfrmCircleCenterFinder(39), MsgBoxStyle.OkOnly)
                End If
                SettingCircleStage = 0
                Return False
            End If

            'first find the perpendicular bisectors - and check for horizontal lines
            If Point1(2) = Point2(2) Then
                ' A horizontal chord has a vertical bisector that y = a*x + b cannot express, so a
                ' = 0 and b = y1 are placeholders and the flag sends the intersection to the
                ' branch below.
                a1 = 0
                b1 = Point1(2)
                IsHorizontalLine = True
            Else
                ' Slope is -(x2-x1)/(y2-y1) and b = midY - a*midX, rearranged to the form below.
                a1 = (Point1(1) - Point2(1)) / (Point2(2) - Point1(2))
                b1 = 0.5 * (Point1(2) + Point2(2) + (Point2(1) ^ 2 - Point1(1) ^ 2) / (Point2(2) - Point1(2)))
            End If

            If Point1(2) = Point3(2) Then
                a2 = 0
                b2 = Point1(2)
                IsHorizontalLine = True
            Else
                a2 = (Point1(1) - Point3(1)) / (Point3(2) - Point1(2))
                b2 = 0.5 * (Point1(2) + Point3(2) + (Point3(1) ^ 2 - Point1(1) ^ 2) / (Point3(2) - Point1(2)))
            End If

            ' Fails when both chords are horizontal, or when neither is and the bisectors have the
            ' same slope; either way the three points lie on one line.
            If (Point1(2) = Point2(2)) = (Point1(2) = Point3(2)) AndAlso a1 = a2 Then
                If withwarning = True Then
                    MsgBox(strfrmCircleCenterFinder(40), MsgBoxStyle.OkOnly)
                End If
                SettingCircleStage = 0
                Return False
            End If

            'Se we have the linear equations for these lines The X value for all on these lines =0
            'Y1=a1*X+b1, Y2=a2*X+b2
            'Now find the circle center for these lines
            'Just take care for a=0 lines, parallel to the x-axis

            If IsHorizontalLine Then
                If Point1(2) = Point2(2) Then
                    ' Example: P1(0,0), P2(2,0), P3(0,2) give a2 = 0 and b2 = 1, so the centre is
                    ' (1, 1) and the radius is about 1.414.
                    VideoCircleCenter(1) = (Point1(1) + Point2(1)) / 2
                    VideoCircleCenter(2) = a2 * VideoCircleCenter(1) + b2
                End If
                If Point1(2) = Point3(2) Then
                    VideoCircleCenter(1) = (Point1(1) + Point3(1)) / 2
                    VideoCircleCenter(2) = a1 * VideoCircleCenter(1) + b1
                End If
            Else
                ' Example: P1(0,0), P2(2,2), P3(2,-2) give a1 = -1, b1 = 2, a2 = 1, b2 = -2, so x
                ' = -4/-2 = 2 and y = 2 - 2 = 0, which makes the radius 2.
                VideoCircleCenter(1) = (b2 - b1) / (a1 - a2)
                VideoCircleCenter(2) = b1 - a1 * ((b1 - b2) / (a1 - a2))
            End If

            ' The radius is measured to Point1; any of the three points gives the same value.
            VideoCircleRadius = Math.Sqrt((Point1(2) - VideoCircleCenter(2)) ^ 2 + (Point1(1) - VideoCircleCenter(1)) ^ 2)
            Return True
        Catch
            SettingCircleStage = 0
            Return False
        End Try
    End Function

    Private Sub mnuCircleCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ClearScreen()
        strDescription = strfrmCamera(70)
        RememberCHPosition = New Drawing.Point(CHXOFFSET, CHYOFFSET)
        mnuChannelAssignment.Checked = False
        mnuEdgeFinder.Checked = False
        mnuOffset.Checked = False
        ' The circle tool starts at stage 1 after the reset, matching the distance and angle
        ' tools.
        SettingCircleStage = 1
    End Sub
End Class
