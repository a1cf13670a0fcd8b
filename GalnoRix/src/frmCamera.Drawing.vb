' Draws measurement overlays onto a supplied Graphics and converts raw camera frame bytes. The
' three draw routines read their progress from the stage fields and map stored points through
' UnTransferPoint. They then draw lines, cross marks or a circle, and dispose both the pen and the
' Graphics, so the caller must pass a Graphics it will not use again. RGBtoBAW turns a packed
' three-byte-per-pixel buffer into gray and logs the CPU time it took, reusing the timing fields
' on each call. I420toRgb unpacks a planar frame (a full-size first plane, then two quarter-size
' planes) into a packed 3-byte buffer, optionally gray and optionally mirrored or rotated.
Partial Public Class frmCamera
    Inherits Form

#Region "Declarations"
    ''' <summary>
    ''' The process handle and CPU times are overwritten by every RGBtoBAW call; elapsed_time holds
    ''' only the last call's measured duration.
    ''' </summary>
    Private proc As Process
    Private start_time As TimeSpan
    Private stop_time As TimeSpan
    Private elapsed_time As TimeSpan
    ''' <summary>
    ''' Stage counters pick which overlay is drawn: values below 2 draw nothing, and each higher
    ''' value adds the next stored point or line.
    ''' </summary>
    Private SettingDistanceStage As Integer
    Private SettingAngleStage As Integer
    Private SettingCircleStage As Integer
    ''' <summary>
    ''' Radius of the circle drawn by CircleLines at stage 4, used directly in the same coordinate
    ''' space as the points returned by UnTransferPoint.
    ''' </summary>
    Private VideoCircleRadiusTrans As Double
    ''' <summary>
    ''' CircleLines draws the center mark and the circle at stage 4 only when this is True.
    ''' </summary>
    Private CircleCenterFound As Boolean
    ''' <summary>
    ''' Pixel shifts added to the center of picVideo to get the free end of a line whose next point
    ''' is not yet stored.
    ''' </summary>
    Private CHXOFFSET As Integer
    Private CHYOFFSET As Integer
#End Region

#Region "Formatting - Draw-Functions"
    ''' <summary>
    ''' Draws the distance line chosen by SettingDistanceStage. At stage 2 it runs from the first
    ''' point to the offset picture center, and at stage 3 between both stored points; any other
    ''' stage draws nothing. The pen and g are disposed after drawing, and any exception just ends
    ''' the method without a message.
    ''' </summary>
    Public Sub DistanceLine(ByVal g As Graphics, ByVal Farbe As Color, _
                            ByVal Stage As Integer, Optional ByVal Thickness As Integer = 1)
        Try
            Select Case SettingDistanceStage
                Case Is < 2
                    Exit Sub
                Case 2
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1 As Point      'in transfer units
                    P1 = UnTransferPoint(PointDL1)
                    ' Center of picVideo shifted by the offsets; for a 640x480 box with offsets 5
                    ' and -3 this is (325, 237).
                    Dim P2 As New Point(CHXOFFSET + CInt(0.5 * picVideo.Size.Width), CHYOFFSET + CInt(0.5 * picVideo.Size.Height))
                    g.DrawLine(MyPen, P1, P2)
                    MyPen.Dispose()
                    g.Dispose()
                Case 3
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1 As Point      'in transfer units
                    Dim P2 As Point      'in transfer units
                    P1 = UnTransferPoint(PointDL1)
                    P2 = UnTransferPoint(PointDL2)
                    g.DrawLine(MyPen, P1, P2)
                    MyPen.Dispose()
                    g.Dispose()
                Case Is > 3
                    Exit Sub
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Draws the angle legs by SettingAngleStage. Stage 2 gives the first point to center, 3 the
    ''' first leg, 4 the first leg plus the third point to center, and 5 both legs; 6 and values
    ''' outside 2 to 5 draw nothing. Like DistanceLine, it disposes g after drawing.
    ''' </summary>
    Public Sub AngleLines(ByVal g As Graphics, ByVal Farbe As Color, _
                            ByVal Stage As Integer, Optional ByVal Thickness As Integer = 1)
        Try
            Select Case SettingAngleStage
                Case Is < 2
                    Exit Sub
                Case 2
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1 As Point      'in transfer units
                    Dim P2 As New Point(CHXOFFSET + CInt(0.5 * picVideo.Size.Width), CHYOFFSET + CInt(0.5 * picVideo.Size.Height))
                    P1 = UnTransferPoint(PointAL1)
                    g.DrawLine(MyPen, P1, P2)
                    MyPen.Dispose()
                    g.Dispose()
                Case 3
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1, P2 As Point      'in transfer units
                    P1 = UnTransferPoint(PointAL1)
                    P2 = UnTransferPoint(PointAL2)
                    g.DrawLine(MyPen, P1, P2)
                    MyPen.Dispose()
                    g.Dispose()
                Case 4
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1, P2, P3 As Point      'in transfer units
                    P1 = UnTransferPoint(PointAL1)
                    P2 = UnTransferPoint(PointAL2)
                    P3 = UnTransferPoint(PointAL3)
                    g.DrawLine(MyPen, P1, P2)
                    ' The second leg's open end follows the offset picture center until the fourth
                    ' point is stored.
                    Dim P4 As New Point(CHXOFFSET + CInt(0.5 * picVideo.Size.Width), CHYOFFSET + CInt(0.5 * picVideo.Size.Height))
                    g.DrawLine(MyPen, P3, P4)
                    MyPen.Dispose()
                    g.Dispose()
                Case 5
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1, P2, P3, P4 As Point      'in transfer units
                    P1 = UnTransferPoint(PointAL1)
                    P2 = UnTransferPoint(PointAL2)
                    P3 = UnTransferPoint(PointAL3)
                    P4 = UnTransferPoint(PointAL4)
                    g.DrawLine(MyPen, P1, P2)
                    g.DrawLine(MyPen, P3, P4)
                    MyPen.Dispose()
                    g.Dispose()
                Case 6
                    Exit Sub
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Marks each stored circle point with a small X, adding one mark per stage from 2 to 4; stage
    ''' 5 and values outside 2 to 4 draw nothing. At stage 4 the center mark and circle are drawn
    ''' only if CircleCenterFound is set.
    ''' </summary>
    Public Sub CircleLines(ByVal g As Graphics, ByVal Farbe As Color, _
                            ByVal Stage As Integer, Optional ByVal Thickness As Integer = 1)
        Try
            ' Half size of each X mark: the diagonals run from (x-3, y-3) to (x+3, y+3), giving a
            ' 6-pixel cross.
            Dim Halb As Integer = 3
            Select Case SettingCircleStage
                Case Is < 2
                    Exit Sub
                Case 2
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1 As Point      'in transfer units
                    P1 = UnTransferPoint(PointC1)
                    g.DrawLine(MyPen, P1.X + Halb, P1.Y + Halb, P1.X - Halb, P1.Y - Halb)
                    g.DrawLine(MyPen, P1.X - Halb, P1.Y + Halb, P1.X + Halb, P1.Y - Halb)
                    MyPen.Dispose()
                    g.Dispose()
                Case 3
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1, P2 As Point      'in transfer units
                    P1 = UnTransferPoint(PointC1)
                    P2 = UnTransferPoint(PointC2)
                    g.DrawLine(MyPen, P1.X + Halb, P1.Y + Halb, P1.X - Halb, P1.Y - Halb)
                    g.DrawLine(MyPen, P1.X - Halb, P1.Y + Halb, P1.X + Halb, P1.Y - Halb)
                    g.DrawLine(MyPen, P2.X + Halb, P2.Y + Halb, P2.X - Halb, P2.Y - Halb)
                    g.DrawLine(MyPen, P2.X - Halb, P2.Y + Halb, P2.X + Halb, P2.Y - Halb)
                    MyPen.Dispose()
                    g.Dispose()
                Case 4
                    Dim MyPen As New Pen(Farbe, Thickness)
                    Dim P1, P2, P3 As Point      'in transfer units
                    P1 = UnTransferPoint(PointC1)
                    P2 = UnTransferPoint(PointC2)
                    P3 = UnTransferPoint(PointC3)
                    g.DrawLine(MyPen, P1.X + Halb, P1.Y + Halb, P1.X - Halb, P1.Y - Halb)
                    g.DrawLine(MyPen, P1.X - Halb, P1.Y + Halb, P1.X + Halb, P1.Y - Halb)
                    g.DrawLine(MyPen, P2.X + Halb, P2.Y + Halb, P2.X - Halb, P2.Y - Halb)
                    g.DrawLine(MyPen, P2.X - Halb, P2.Y + Halb, P2.X + Halb, P2.Y - Halb)
                    g.DrawLine(MyPen, P3.X + Halb, P3.Y + Halb, P3.X - Halb, P3.Y - Halb)
                    g.DrawLine(MyPen, P3.X - Halb, P3.Y + Halb, P3.X + Halb, P3.Y - Halb)
                    If CircleCenterFound Then
                        Dim P4 As Point      'in transfer units
                        P4 = UnTransferPoint(PointCenter)
                        g.DrawLine(MyPen, P4.X + Halb, P4.Y + Halb, P4.X - Halb, P4.Y - Halb)
                        g.DrawLine(MyPen, P4.X - Halb, P4.Y + Halb, P4.X + Halb, P4.Y - Halb)
                        ' Square bounding box centered on the center point; with center (100, 80)
                        ' and radius 25 it is (75, 55, 50, 50). CInt rounds the radius to whole
                        ' pixels.
                        Dim MyRect As New Rectangle(CInt(P4.X - VideoCircleRadiusTrans), CInt(P4.Y - VideoCircleRadiusTrans), CInt(2 * VideoCircleRadiusTrans), CInt(2 * VideoCircleRadiusTrans))
                        g.DrawEllipse(MyPen, MyRect)
                    End If
                    MyPen.Dispose()
                    g.Dispose()
                Case 5
                    Exit Sub
            End Select
        Catch
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns a new buffer of the same length in which each 3-byte group holds the weighted gray
    ''' value three times, and prints the process CPU time used to the console. A null input throws
    ''' before the Try; an empty input returns an empty array.
    ''' </summary>
    Public Function RGBtoBAW(ByVal SourceRGB() As Byte) As Byte()

        Dim Start, Stopp As Integer

        Start = 0
        Stopp = SourceRGB.Length

        'SourceBAW erzeugen
        Dim SourceBAW(SourceRGB.Length - 1) As Byte

        proc = Process.GetCurrentProcess()
        start_time = proc.TotalProcessorTime

        Try
            Dim I As Integer
            Dim Farbwert_rot As Byte
            Dim Farbwert_grün As Byte
            Dim Farbwert_blau As Byte
            Dim Farbwert_grau As Byte

            ' Walks whole triples only; bytes past the last full triple stay 0, for example the
            ' tenth byte of a 10-byte buffer.
            For I = Start To Stopp - 3 Step 3
                Farbwert_rot = SourceRGB(I)
                Farbwert_grün = SourceRGB(I + 1)
                Farbwert_blau = SourceRGB(I + 2)

                ' The weights sum to 1, so the result stays within 0..255 and CByte cannot
                ' overflow; (10, 20, 30) gives 3 + 11.8 + 3.3 = 18.1, stored as 18.
                Farbwert_grau = CByte((0.3 * Farbwert_rot) + (0.59 * Farbwert_grün) + (0.11 * Farbwert_blau))

                SourceBAW(I) = Farbwert_grau
                SourceBAW(I + 1) = Farbwert_grau
                SourceBAW(I + 2) = Farbwert_grau

            Next
        Catch ex As Exception

        End Try
        stop_time = proc.TotalProcessorTime
        elapsed_time = stop_time.Subtract(start_time)
        ' TotalProcessorTime counts the CPU time of all threads in the process, so work done on
        ' other threads during the loop is included in the printed seconds.
        Console.WriteLine(elapsed_time.TotalSeconds.ToString("0.000000"))

        Return SourceBAW

    End Function


    ''' <summary>
    ''' Converts a planar frame into packed 3 bytes per pixel by walking 2x2 luma blocks, pairing
    ''' each block with one sample from each of the two smaller planes. FlipRotate 1 rotates 180
    ''' degrees, 2 mirrors left-right, 3 mirrors top-bottom, and any other value keeps the
    ''' orientation. A null source returns an all-zero buffer of 3 x Width x Height bytes; an
    ''' exception stops the walk and returns what was filled so far.
    ''' </summary>
    Public Function I420toRgb( _
        ByVal SourceBMP As Byte(), _
        ByVal Width As Integer, _
        ByVal Height As Integer, _
        Optional ByVal BlackWhite As Boolean = False, _
        Optional ByVal FlipRotate As Integer = 0) As Byte()

        ' Slots 1 to 4 hold the block's luma bytes in the order top-left, top-right, bottom-left,
        ' bottom-right; slot 0 is never read.
        Dim PixelArray(4) As Int16

        ' Y0 holds the second-plane sample and Y1 the third-plane sample for the current block.
        Dim Y0, Y1 As Int16

        Dim U(4) As Int16
        Dim V(4) As Int16

        Dim m_R(4) As Int16
        Dim m_G(4) As Int16
        Dim m_B(4) As Int16

        ' Pixel counts blocks, so it indexes both quarter-size planes in row order; Y2 is four
        ' times the number of finished row pairs and is used only by FlipRotate 2 and 3.
        Dim I, Y2, Pixel As Integer

        Dim Thumbnail As Integer
        Dim ValueCount As Integer
        Thumbnail = Width * Height
        ValueCount = Thumbnail
        Dim ColorStartOffsetUV As Integer
        ' The third plane starts after the full first plane plus the quarter-size second plane;
        ' for 640x480 that is 307200 + 76800 = 384000.
        ColorStartOffsetUV = CInt(1.25 * Thumbnail)

        'ProofOfConcept - Planar I420 in packed RGB
        Dim RGBOffsetX1, RGBOffsetX2 As Integer
        Dim RGBSize As Integer
        RGBSize = Thumbnail * 3 - 1
        Dim RGB(RGBSize) As Byte

        Try
            'Check SourceBmp
            If SourceBMP Is Nothing Then Return RGB

            'Render Image
            For I = 0 To Thumbnail - 2 Step 2

                'Get Color Values
                PixelArray(1) = SourceBMP(I)
                PixelArray(2) = SourceBMP(I + 1)
                PixelArray(3) = SourceBMP(Width + I)
                PixelArray(4) = SourceBMP(Width + I + 1)

                'Get UV Value for Color Value
                Y0 = SourceBMP(ValueCount + Pixel)
                Y1 = SourceBMP(ColorStartOffsetUV + Pixel)
                Pixel = Pixel + 1

                'Color Range
                If BlackWhite = False Then
                    'Convert Values to RGB
                    Dim n As Integer
                    ' For a luma value L with samples Y0 and Y1: R = L - 256 + 2*Y1, G = L - Y0 +
                    ' 128, B = L - 256 + 2*Y0, each then clamped to 16..235. L = Y0 = Y1 = 128
                    ' yields 128 for all three channels, while L = 200 with Y1 = 200 gives R =
                    ' 344, clamped to 235. Short arithmetic holds the extremes of -256 to 509.
                    For n = 1 To 4
                        U(n) = CShort(PixelArray(n) - 256)
                        m_R(n) = CShort(CShort(U(n) + Y1) + Y1)
                        m_G(n) = CShort(CShort(PixelArray(n) - Y0) + 128)
                        m_B(n) = CShort(CShort(U(n) + Y0) + Y0)
                        If m_R(n) > 235 Then m_R(n) = 235
                        If m_G(n) > 235 Then m_G(n) = 235
                        If m_B(n) > 235 Then m_B(n) = 235
                        If m_R(n) < 16 Then m_R(n) = 16
                        If m_G(n) < 16 Then m_G(n) = 16
                        If m_B(n) < 16 Then m_B(n) = 16
                    Next
                ElseIf BlackWhite = True Then
                    'Black/White
                    m_R = PixelArray
                    ' Together with the line above, this makes all three channel arrays refer to
                    ' the luma array itself, so gray output copies luma unclamped in the range
                    ' 0..255.
                    m_G = PixelArray
                    m_B = PixelArray
                End If

                'Paint
                Select Case FlipRotate
                    Case 1
                        ' Writes each pixel at the mirrored index Width*Height-1-I, filling B, G,
                        ' R downward so the bytes still read R, G, B upward; this rotates the
                        ' frame 180 degrees.
                        RGBOffsetX1 = RGBSize - 3 * I
                        RGBOffsetX2 = (-3 * Width) + RGBOffsetX1
                        RGB(RGBOffsetX1) = CByte(m_B(1))
                        RGB(RGBOffsetX1 - 1) = CByte(m_G(1))
                        RGB(RGBOffsetX1 - 2) = CByte(m_R(1))
                        RGB(RGBOffsetX1 - 3) = CByte(m_B(2))
                        RGB(RGBOffsetX1 - 4) = CByte(m_G(2))
                        RGB(RGBOffsetX1 - 5) = CByte(m_R(2))
                        RGB(RGBOffsetX2) = CByte(m_B(3))
                        RGB(RGBOffsetX2 - 1) = CByte(m_G(3))
                        RGB(RGBOffsetX2 - 2) = CByte(m_R(3))
                        RGB(RGBOffsetX2 - 3) = CByte(m_B(4))
                        RGB(RGBOffsetX2 - 4) = CByte(m_G(4))
                        RGB(RGBOffsetX2 - 5) = CByte(m_R(4))
                        If (I + 2) Mod Width = 0 Then
                            If I <> 0 Then
                                I = I + Width
                            End If
                        End If
                    Case 2
                        ' For block column c in row pair r, this reduces to 3*((2r+1)*Width - c) -
                        ' 1, the last byte of pixel Width-1-c in row 2r, which mirrors the frame
                        ' left-right. With Width 4 and I = 0, the first pixel lands in bytes
                        ' 9..11.
                        RGBOffsetX1 = 3 * (Width - I + Width * Y2) - 1
                        RGBOffsetX2 = RGBOffsetX1 + 3 * Width
                        RGB(RGBOffsetX1) = CByte(m_B(1))
                        RGB(RGBOffsetX1 - 1) = CByte(m_G(1))
                        RGB(RGBOffsetX1 - 2) = CByte(m_R(1))
                        RGB(RGBOffsetX1 - 3) = CByte(m_B(2))
                        RGB(RGBOffsetX1 - 4) = CByte(m_G(2))
                        RGB(RGBOffsetX1 - 5) = CByte(m_R(2))
                        RGB(RGBOffsetX2) = CByte(m_B(3))
                        RGB(RGBOffsetX2 - 1) = CByte(m_G(3))
                        RGB(RGBOffsetX2 - 2) = CByte(m_R(3))
                        RGB(RGBOffsetX2 - 3) = CByte(m_B(4))
                        RGB(RGBOffsetX2 - 4) = CByte(m_G(4))
                        RGB(RGBOffsetX2 - 5) = CByte(m_R(4))
                        If (I + 2) Mod Width = 0 Then
                            If I <> 0 Then
                                I = I + Width
                                Y2 = Y2 + 4
                            End If
                        End If
                    Case 3
                        RGBOffsetX1 = 3 * (Width - I + Width * Y2) - 6
                        ' Subtracting from RGBSize moves the block to row Height-1-2r in the same
                        ' columns. The swapped m_ indexes keep left and right in place, which
                        ' gives a top-bottom mirror.
                        RGBOffsetX1 = RGBSize - RGBOffsetX1
                        RGBOffsetX2 = RGBOffsetX1 - 3 * Width
                        RGB(RGBOffsetX1) = CByte(m_B(2))
                        RGB(RGBOffsetX1 - 1) = CByte(m_G(2))
                        RGB(RGBOffsetX1 - 2) = CByte(m_R(2))
                        RGB(RGBOffsetX1 - 3) = CByte(m_B(1))
                        RGB(RGBOffsetX1 - 4) = CByte(m_G(1))
                        RGB(RGBOffsetX1 - 5) = CByte(m_R(1))
                        RGB(RGBOffsetX2) = CByte(m_B(4))
                        RGB(RGBOffsetX2 - 1) = CByte(m_G(4))
                        RGB(RGBOffsetX2 - 2) = CByte(m_R(4))
                        RGB(RGBOffsetX2 - 3) = CByte(m_B(3))
                        RGB(RGBOffsetX2 - 4) = CByte(m_G(3))
                        RGB(RGBOffsetX2 - 5) = CByte(m_R(3))
                        If (I + 2) Mod Width = 0 Then
                            If I <> 0 Then
                                I = I + Width
                                Y2 = Y2 + 4
                            End If
                        End If
                    Case Else
                        RGBOffsetX1 = 3 * I
                        RGBOffsetX2 = (3 * Width) + RGBOffsetX1
                        RGB(RGBOffsetX1) = CByte(m_R(1))
                        RGB(RGBOffsetX1 + 1) = CByte(m_G(1))
                        RGB(RGBOffsetX1 + 2) = CByte(m_B(1))
                        RGB(RGBOffsetX1 + 3) = CByte(m_R(2))
                        RGB(RGBOffsetX1 + 4) = CByte(m_G(2))
                        RGB(RGBOffsetX1 + 5) = CByte(m_B(2))
                        RGB(RGBOffsetX2) = CByte(m_R(3))
                        RGB(RGBOffsetX2 + 1) = CByte(m_G(3))
                        RGB(RGBOffsetX2 + 2) = CByte(m_B(3))
                        RGB(RGBOffsetX2 + 3) = CByte(m_R(4))
                        RGB(RGBOffsetX2 + 4) = CByte(m_G(4))
                        RGB(RGBOffsetX2 + 5) = CByte(m_B(4))
                        If (I + 2) Mod Width = 0 Then
                            If I <> 0 Then
                                I = I + Width
                            End If
                        End If
                End Select


            Next

        Catch ex As Exception
        End Try

        Return RGB

    End Function

End Class
