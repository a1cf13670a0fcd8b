' Converts raw camera frame bytes into flat 3-bytes-per-pixel buffers from three YUV layouts:
' planar YVU9 with one chroma pair per 4x4 block, and the packed 4:2:2 YUY2 and UYVY pairs. A
' grayscale path copies luma into all three channels, and a FlipRotate code remaps pixel positions
' as they are written. Each converter allocates the full output first, walks the source once and,
' on any exception, returns what it has filled so far. A helper draws a bitmap onto a canvas of a
' requested size, and the remaining handlers drive the trackbars, the VideoCH and
' CHXOFFSET/CHYOFFSET values and the direction buttons.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Imaging

Partial Public Class frmCamera
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' convert YVU9 to RGB
    ''' </summary>
    ''' <param name="SourceBMP">Source YVU9</param>
    ''' <param name="Width">YVU9 Source Image Width (Must be rounded to 4)</param>
    ''' <param name="Height">YVU9 Source Image Height (Must be rounded to 4)</param>
    ''' <returns>output BGR bitmap raw data</returns>
    Public Function YVU9toRgb(ByVal SourceBMP() As Byte, ByVal Width As Integer, ByVal Height As Integer, _
                       Optional ByVal BlackWhite As Boolean = False, Optional ByVal FlipRotate As Integer = 0) As Byte()
        ' RawBuf holds the 16 luma bytes of one 4x4 block at indexes 1 to 16, so index 0 stays
        ' unused; slots 1-4 are the block's top row, 5-8 the next row, and so on down.
        Dim RawBuf(16) As Short
        Dim y As Short, u As Short, v As Short
        ' R, G, B and D use the same 1-to-16 block indexing as RawBuf, so entry j of each belongs
        ' to the same pixel.
        Dim R(16) As Short, G(16) As Short, B(16) As Short, D(16) As Short
        Dim I As Integer, [IS] As Integer, IP As Integer, j As Integer
        Dim Loc1 As Integer, Loc2 As Integer, Loc3 As Integer, Loc4 As Integer
        Dim NewRGB() As Byte, YMax As Integer, UVMax As Integer
        Dim RevBGR As Integer, ReturnByte As Integer

        ' The source is read as three planes: YMax luma bytes, then YMax/16 bytes starting at YMax
        ' that feed u, then YMax/16 bytes starting at UVMax that feed v, one byte of each per 4x4
        ' block.
        YMax = Width * Height
        ' 1.0625 * YMax equals YMax + YMax/16; for 640x480 YMax is 307200, the v plane starts at
        ' 326400, and SourceBMP needs at least 345600 bytes.
        UVMax = 1.0625 * YMax
        RevBGR = YMax
        ' IS counts blocks converted so far and indexes both chroma planes; IP is advanced only by
        ' the two rotate cases.
        IP = 0 : [IS] = 0
        ' Output is three bytes per pixel with a row stride of 3*Width and no row padding;
        ' ReturnByte is the last valid index, so the array holds exactly YMax*3 bytes.
        ReturnByte = YMax * 3 - 1
        ReDim NewRGB(ReturnByte)
        Try
            ' The buffer is allocated before this check, so a Nothing source yields a full-size
            ' all-zero frame rather than Nothing.
            If SourceBMP Is Nothing Then Return NewRGB
            For I = 0 To YMax - 4 Step 4
                ' Each group of four reads one source row of the block at offsets 0..3 past I,
                ' adding Width per row, so Height must be a multiple of 4 for the last block row
                ' to stay inside the luma plane.
                RawBuf(1) = SourceBMP(I)
                RawBuf(2) = SourceBMP(I + 1)
                RawBuf(3) = SourceBMP(I + 2)
                RawBuf(4) = SourceBMP(I + 3)

                RawBuf(5) = SourceBMP(Width + I)
                RawBuf(6) = SourceBMP(Width + I + 1)
                RawBuf(7) = SourceBMP(Width + I + 2)
                RawBuf(8) = SourceBMP(Width + I + 3)

                RawBuf(9) = SourceBMP(2 * Width + I)
                RawBuf(10) = SourceBMP(2 * Width + I + 1)
                RawBuf(11) = SourceBMP(2 * Width + I + 2)
                RawBuf(12) = SourceBMP(2 * Width + I + 3)

                RawBuf(13) = SourceBMP(3 * Width + I)
                RawBuf(14) = SourceBMP(3 * Width + I + 1)
                RawBuf(15) = SourceBMP(3 * Width + I + 2)
                RawBuf(16) = SourceBMP(3 * Width + I + 3)

                'get uv
                v = SourceBMP(UVMax + [IS])
                ' One v byte and one u byte serve the whole block, both at block index IS; blocks
                ' are counted in the same left-to-right, top-to-bottom order the loop walks, so
                ' block n reads byte n of each plane.
                u = SourceBMP(RevBGR + [IS])
                [IS] = [IS] + 1

                If BlackWhite = False Then
                    ' Red adds 2v and blue adds 2u to luma minus 240, while green subtracts v and
                    ' adds 112: with Y=128, u=128, v=128, D is -112, R and B are 144 and G is 112.
                    ' The arithmetic runs in Short, so results outside 0..255 are possible before
                    ' the clamp.
                    For j = 1 To 16
                        'get YCbCr
                        D(j) = RawBuf(j) - 240

                        'translate add chromaticity on luminance effect
                        R(j) = D(j) + v + v
                        G(j) = RawBuf(j) - v + 112
                        B(j) = D(j) + u + u

                        'Sanity fix
                        If R(j) > 235 Then R(j) = 235
                        ' With the red line above, these clamps hold every channel to 16..235, so
                        ' the later Short-to-Byte stores cannot overflow; a result of 300 becomes
                        ' 235 and -50 becomes 16.
                        If G(j) > 235 Then G(j) = 235
                        If B(j) > 235 Then B(j) = 235
                        If R(j) < 16 Then R(j) = 16
                        If G(j) < 16 Then G(j) = 16
                        If B(j) < 16 Then B(j) = 16
                    Next
                ElseIf BlackWhite = True Then
                    ' Grayscale skips the formula: R, G and B are all made to refer to the RawBuf
                    ' array itself, so each channel gets raw unclamped luma 0..255, which still
                    ' fits in Byte. BlackWhite is fixed for the whole call, so the names never
                    ' need to point back at their own arrays.
                    R = RawBuf
                    G = RawBuf
                    B = RawBuf
                End If

                'flip/rotate switch
                Select Case FlipRotate
                    ' Case 1 writes source pixel index p at output pixel index YMax-1-p, reversing
                    ' the whole pixel sequence: the first row becomes the last, read right to
                    ' left. Loc1 is the last byte of the destination of the block's top-left pixel
                    ' and the writes move downward through memory.
                    Case 1  'flip horizontal
                        Loc1 = (ReturnByte - (3 * I))
                        ' Each lower source row of the block lands one output row (3*Width bytes)
                        ' earlier than the row above it.
                        Loc2 = Loc1 - (3 * Width)
                        Loc3 = Loc1 - (6 * Width)
                        Loc4 = Loc1 - (9 * Width)

                        ' Within each pixel the stores go B, G, R at descending offsets, so memory
                        ' still holds red at the lowest of the three bytes, the same order the
                        ' unflipped case produces.
                        NewRGB(Loc1) = B(1)
                        NewRGB(Loc1 - 1) = G(1)
                        NewRGB(Loc1 - 2) = R(1)
                        NewRGB(Loc1 - 3) = B(2)
                        NewRGB(Loc1 - 4) = G(2)
                        NewRGB(Loc1 - 5) = R(2)
                        NewRGB(Loc1 - 6) = B(3)
                        NewRGB(Loc1 - 7) = G(3)
                        NewRGB(Loc1 - 8) = R(3)
                        NewRGB(Loc1 - 9) = B(4)
                        NewRGB(Loc1 - 10) = G(4)
                        NewRGB(Loc1 - 11) = R(4)

                        NewRGB(Loc2) = B(5)
                        NewRGB(Loc2 - 1) = G(5)
                        NewRGB(Loc2 - 2) = R(5)
                        NewRGB(Loc2 - 3) = B(6)
                        NewRGB(Loc2 - 4) = G(6)
                        NewRGB(Loc2 - 5) = R(6)
                        NewRGB(Loc2 - 6) = B(7)
                        NewRGB(Loc2 - 7) = G(7)
                        NewRGB(Loc2 - 8) = R(7)
                        NewRGB(Loc2 - 9) = B(8)
                        NewRGB(Loc2 - 10) = G(8)
                        NewRGB(Loc2 - 11) = R(8)

                        NewRGB(Loc3) = B(9)
                        NewRGB(Loc3 - 1) = G(9)
                        NewRGB(Loc3 - 2) = R(9)
                        NewRGB(Loc3 - 3) = B(10)
                        NewRGB(Loc3 - 4) = G(10)
                        NewRGB(Loc3 - 5) = R(10)
                        NewRGB(Loc3 - 6) = B(11)
                        NewRGB(Loc3 - 7) = G(11)
                        NewRGB(Loc3 - 8) = R(11)
                        NewRGB(Loc3 - 9) = B(12)
                        NewRGB(Loc3 - 10) = G(12)
                        NewRGB(Loc3 - 11) = R(12)

                        NewRGB(Loc4) = B(13)
                        NewRGB(Loc4 - 1) = G(13)
                        NewRGB(Loc4 - 2) = R(13)
                        NewRGB(Loc4 - 3) = B(14)
                        NewRGB(Loc4 - 4) = G(14)
                        NewRGB(Loc4 - 5) = R(14)
                        NewRGB(Loc4 - 6) = B(15)
                        NewRGB(Loc4 - 7) = G(15)
                        NewRGB(Loc4 - 8) = R(15)
                        NewRGB(Loc4 - 9) = B(16)
                        NewRGB(Loc4 - 10) = G(16)
                        NewRGB(Loc4 - 11) = R(16)

                        If (I + 4) Mod Width = 0 Then
                            If I <> 0 Then I = I + (3 * Width)
                        End If
                    Case 2  'rotate 90
                        ' Case 2 keeps rows in place and mirrors each one left to right. For block
                        ' row b and column c (I = 4*Width*b + c, IP = 8b) the expression reduces
                        ' to 3*Width*(4b+1) - 3c - 1, the last byte of pixel (row 4b, column
                        ' Width-1-c); the block's pixels are then written right to left from
                        ' there.
                        Loc1 = 3 * (Width - I + Width * IP) - 1
                        ' Loc2..Loc4 step forward one output row each, so block rows 2-4 stay in
                        ' their own rows.
                        Loc2 = (Loc1 + (3 * Width))
                        Loc3 = (Loc1 + (6 * Width))
                        Loc4 = (Loc1 + (9 * Width))

                        NewRGB(Loc1) = B(1)
                        NewRGB(Loc1 - 1) = G(1)
                        NewRGB(Loc1 - 2) = R(1)
                        NewRGB(Loc1 - 3) = B(2)
                        NewRGB(Loc1 - 4) = G(2)
                        NewRGB(Loc1 - 5) = R(2)
                        NewRGB(Loc1 - 6) = B(3)
                        NewRGB(Loc1 - 7) = G(3)
                        NewRGB(Loc1 - 8) = R(3)
                        NewRGB(Loc1 - 9) = B(4)
                        NewRGB(Loc1 - 10) = G(4)
                        NewRGB(Loc1 - 11) = R(4)

                        NewRGB(Loc2) = B(5)
                        NewRGB(Loc2 - 1) = G(5)
                        NewRGB(Loc2 - 2) = R(5)
                        NewRGB(Loc2 - 3) = B(6)
                        NewRGB(Loc2 - 4) = G(6)
                        NewRGB(Loc2 - 5) = R(6)
                        NewRGB(Loc2 - 6) = B(7)
                        NewRGB(Loc2 - 7) = G(7)
                        NewRGB(Loc2 - 8) = R(7)
                        NewRGB(Loc2 - 9) = B(8)
                        NewRGB(Loc2 - 10) = G(8)
                        NewRGB(Loc2 - 11) = R(8)

                        NewRGB(Loc3) = B(9)
                        NewRGB(Loc3 - 1) = G(9)
                        NewRGB(Loc3 - 2) = R(9)
                        NewRGB(Loc3 - 3) = B(10)
                        NewRGB(Loc3 - 4) = G(10)
                        NewRGB(Loc3 - 5) = R(10)
                        NewRGB(Loc3 - 6) = B(11)
                        NewRGB(Loc3 - 7) = G(11)
                        NewRGB(Loc3 - 8) = R(11)
                        NewRGB(Loc3 - 9) = B(12)
                        NewRGB(Loc3 - 10) = G(12)
                        NewRGB(Loc3 - 11) = R(12)

                        NewRGB(Loc4) = B(13)
                        NewRGB(Loc4 - 1) = G(13)
                        NewRGB(Loc4 - 2) = R(13)
                        NewRGB(Loc4 - 3) = B(14)
                        NewRGB(Loc4 - 4) = G(14)
                        NewRGB(Loc4 - 5) = R(14)
                        NewRGB(Loc4 - 6) = B(15)
                        NewRGB(Loc4 - 7) = G(15)
                        NewRGB(Loc4 - 8) = R(15)
                        NewRGB(Loc4 - 9) = B(16)
                        NewRGB(Loc4 - 10) = G(16)
                        NewRGB(Loc4 - 11) = R(16)

                        If (I + 4) Mod Width = 0 Then
                            If I <> 0 Then 'Width=width, not height
                                I = I + (3 * Width)
                                IP = IP + (8)
                            End If
                        End If
                    Case 3  'rotate 270
                        ' Case 3 keeps columns and reverses row order. For block row b and column
                        ' c the two lines give Loc1 = 3*(Width*(Height-1-4b) + c + 3) + 2, the
                        ' last byte of pixel (row Height-1-4b, column c+3); with Loc2..Loc4
                        ' stepping back one row each, source row r ends up in output row
                        ' Height-1-r.
                        Loc1 = 3 * (Width - I + Width * IP) - 12
                        Loc1 = ReturnByte - Loc1
                        Loc2 = Loc1 - (3 * Width)
                        Loc3 = Loc2 - (3 * Width)
                        Loc4 = Loc3 - (3 * Width)

                        ' Writing pixels 4, 3, 2, 1 at descending offsets puts pixel 1 at the
                        ' lowest address, so left-to-right order within the row is preserved.
                        NewRGB(Loc1) = B(4)
                        NewRGB(Loc1 - 1) = G(4)
                        NewRGB(Loc1 - 2) = R(4)
                        NewRGB(Loc1 - 3) = B(3)
                        NewRGB(Loc1 - 4) = G(3)
                        NewRGB(Loc1 - 5) = R(3)
                        NewRGB(Loc1 - 6) = B(2)
                        NewRGB(Loc1 - 7) = G(2)
                        NewRGB(Loc1 - 8) = R(2)
                        NewRGB(Loc1 - 9) = B(1)
                        NewRGB(Loc1 - 10) = G(1)
                        NewRGB(Loc1 - 11) = R(1)

                        NewRGB(Loc2) = B(8)
                        NewRGB(Loc2 - 1) = G(8)
                        NewRGB(Loc2 - 2) = R(8)
                        NewRGB(Loc2 - 3) = B(7)
                        NewRGB(Loc2 - 4) = G(7)
                        NewRGB(Loc2 - 5) = R(7)
                        NewRGB(Loc2 - 6) = B(6)
                        NewRGB(Loc2 - 7) = G(6)
                        NewRGB(Loc2 - 8) = R(6)
                        NewRGB(Loc2 - 9) = B(5)
                        NewRGB(Loc2 - 10) = G(5)
                        NewRGB(Loc2 - 11) = R(5)

                        NewRGB(Loc3) = B(12)
                        NewRGB(Loc3 - 1) = G(12)
                        NewRGB(Loc3 - 2) = R(12)
                        NewRGB(Loc3 - 3) = B(11)
                        NewRGB(Loc3 - 4) = G(11)
                        NewRGB(Loc3 - 5) = R(11)
                        NewRGB(Loc3 - 6) = B(10)
                        NewRGB(Loc3 - 7) = G(10)
                        NewRGB(Loc3 - 8) = R(10)
                        NewRGB(Loc3 - 9) = B(9)
                        NewRGB(Loc3 - 10) = G(9)
                        NewRGB(Loc3 - 11) = R(9)

                        NewRGB(Loc4) = B(16)
                        NewRGB(Loc4 - 1) = G(16)
                        NewRGB(Loc4 - 2) = R(16)
                        NewRGB(Loc4 - 3) = B(15)
                        NewRGB(Loc4 - 4) = G(15)
                        NewRGB(Loc4 - 5) = R(15)
                        NewRGB(Loc4 - 6) = B(14)
                        NewRGB(Loc4 - 7) = G(14)
                        NewRGB(Loc4 - 8) = R(14)
                        NewRGB(Loc4 - 9) = B(13)
                        NewRGB(Loc4 - 10) = G(13)
                        NewRGB(Loc4 - 11) = R(13)

                        If (I + 4) Mod Width = 0 Then
                            If I <> 0 Then
                                I = I + (3 * Width)
                                ' Same IP bookkeeping as the rotate-90 case; here the larger IP
                                ' moves Loc1 back by four output rows.
                                IP = IP + (8)
                            End If
                        End If
                    Case Else 'No flip/rotate
                        Loc1 = (3 * I)
                        Loc2 = ((3 * Width) + Loc1)
                        Loc3 = ((6 * Width) + Loc1)
                        Loc4 = ((9 * Width) + Loc1)

                        NewRGB(Loc1) = R(1)
                        NewRGB(Loc1 + 1) = G(1)
                        NewRGB(Loc1 + 2) = B(1)
                        NewRGB(Loc1 + 3) = R(2)
                        NewRGB(Loc1 + 4) = G(2)
                        NewRGB(Loc1 + 5) = B(2)
                        NewRGB(Loc1 + 6) = R(3)
                        NewRGB(Loc1 + 7) = G(3)
                        NewRGB(Loc1 + 8) = B(3)
                        NewRGB(Loc1 + 9) = R(4)
                        NewRGB(Loc1 + 10) = G(4)
                        NewRGB(Loc1 + 11) = B(4)

                        NewRGB(Loc2) = R(5)
                        NewRGB(Loc2 + 1) = G(5)
                        NewRGB(Loc2 + 2) = B(5)
                        NewRGB(Loc2 + 3) = R(6)
                        NewRGB(Loc2 + 4) = G(6)
                        NewRGB(Loc2 + 5) = B(6)
                        NewRGB(Loc2 + 6) = R(7)
                        NewRGB(Loc2 + 7) = G(7)
                        NewRGB(Loc2 + 8) = B(7)
                        NewRGB(Loc2 + 9) = R(8)
                        NewRGB(Loc2 + 10) = G(8)
                        NewRGB(Loc2 + 11) = B(8)

                        NewRGB(Loc3) = R(9)
                        NewRGB(Loc3 + 1) = G(9)
                        NewRGB(Loc3 + 2) = B(9)
                        NewRGB(Loc3 + 3) = R(10)
                        NewRGB(Loc3 + 4) = G(10)
                        NewRGB(Loc3 + 5) = B(10)
                        NewRGB(Loc3 + 6) = R(11)
                        NewRGB(Loc3 + 7) = G(11)
                        NewRGB(Loc3 + 8) = B(11)
                        NewRGB(Loc3 + 9) = R(12)
                        NewRGB(Loc3 + 10) = G(12)
                        NewRGB(Loc3 + 11) = B(12)

                        NewRGB(Loc4) = R(13)
                        NewRGB(Loc4 + 1) = G(13)
                        NewRGB(Loc4 + 2) = B(13)
                        NewRGB(Loc4 + 3) = R(14)
                        NewRGB(Loc4 + 4) = G(14)
                        NewRGB(Loc4 + 5) = B(14)
                        NewRGB(Loc4 + 6) = R(15)
                        NewRGB(Loc4 + 7) = G(15)
                        NewRGB(Loc4 + 8) = B(15)
                        NewRGB(Loc4 + 9) = R(16)
                        NewRGB(Loc4 + 10) = G(16)
                        NewRGB(Loc4 + 11) = B(16)

                        If (I + 4) Mod Width = 0 Then
                            If I <> 0 Then I = I + (3 * Width)
                        End If
                End Select
            Next
        Catch ex As Exception

        End Try
        ' The Catch above is empty, so an index past either array, from a short source or sizes
        ' off the multiple-of-4 rule, ends conversion silently and the partly written, otherwise
        ' zero buffer is returned.
        Return NewRGB
    End Function

    ''' <summary>
    ''' convert YUY2 to RGB 4:2:2 
    ''' </summary>
    ''' <param name="SourceBMP">Source YUY2/YVY2</param>
    ''' <param name="Width">YUY2 Source Image Width (Should be rounded to 4)</param>
    ''' <param name="Height">YUY2 Source Image Height</param>
    ''' <returns>output BGR bitmap raw data</returns>
    ''' <remarks>YUY2 == YVY2 in deep 24bits BMP</remarks>
    Public Function YUY2toRgb(ByVal SourceBMP() As Byte, ByVal Width As Integer, ByVal Height As Integer, _
                       Optional ByVal BlackWhite As Boolean = False, Optional ByVal FlipRotate As Integer = 0) As Byte()
        Dim y As Short, u As Short, v As Short, R As Short, G As Short, B As Short, D As Short, E As Short
        Dim I As Integer, j As Integer, k As Integer, JOld As Integer, Loc As Integer
        Dim NewRGB() As Byte
        Dim Pic_Width As Integer = Width 'YUYV pic width
        Dim Pic_Height As Integer = Height 'YUYV pic height
        Dim LinePad As Integer, PicSize As Integer, ReturnByte As Integer
        Dim RowWidth As Integer, SrcRowWidth As Integer, Loc2 As Integer
        'determine output size
        RowWidth = Pic_Width * 3
        ' Output is 3 bytes per pixel, RowWidth bytes per row with no padding; for 640x480 that is
        ' 1920-byte rows and 921600 bytes in all, while the source holds 2 bytes per pixel.
        PicSize = RowWidth * Pic_Height
        ReturnByte = PicSize - 1
        ReDim NewRGB(ReturnByte) 'buffer

        Try
            SrcRowWidth = Pic_Width * 2 'set the starting point to local var

            'Get start pos for flip/rotate
            If FlipRotate = 1 Then 'for Flip
                ' k is the output write cursor: flip mode fills from the last byte backwards, the
                ' rotate modes reset it per row further down, and the straight copy advances it
                ' from 0.
                k = ReturnByte
            Else
                k = 0
            End If
            ' Checked after allocation, so a Nothing source returns a zero-filled buffer of full
            ' size.
            If SourceBMP Is Nothing Then Return NewRGB
            For j = 0 To Pic_Height - 1
                For I = 0 To SrcRowWidth - 2 Step 2
                    Loc = ((j * SrcRowWidth) + I)
                    'if stream LSB
                    If I Mod 4 = 0 Then
                        ' First pixel of a pair: luma at the pair start, u one byte on, v three
                        ' bytes on.
                        y = SourceBMP(Loc)
                        u = SourceBMP(Loc + 1)
                        v = SourceBMP(Loc + 3)
                    Else
                        ' Second pixel: Loc is the pair start plus 2, so u is one back, v one on
                        ' and y the pixel's own byte; both pixels of the pair share u and v.
                        u = SourceBMP(Loc - 1)
                        v = SourceBMP(Loc + 1)
                        y = SourceBMP(Loc)
                    End If

                    'is black/white?
                    If BlackWhite = False Then
                        ' Here u feeds red and v feeds blue; with y=200, u=100, v=150: D is -40, R
                        ' is 160, G is 212 and B is 260, which the clamp lowers to 235.
                        D = y - 240

                        R = D + u + u
                        G = y - u + 112
                        B = D + v + v

                        ' Clamping to 16..235 keeps each Short within Byte range for the stores
                        ' below; grayscale luma 0..255 fits without it.
                        If R > 235 Then R = 235
                        If G > 235 Then G = 235
                        If B > 235 Then B = 235
                        If R < 16 Then R = 16
                        If G < 16 Then G = 16
                        If B < 16 Then B = 16
                    ElseIf BlackWhite = True Then
                        R = y : G = y : B = y
                    End If

                    Select Case FlipRotate
                        ' Flip mode writes pixel p at pixel index Width*Height-1-p, reversing the
                        ' frame in both directions; R still lands at the lowest of its three
                        ' bytes.
                        Case 1 'flip horizontal
                            NewRGB(k - 2) = R
                            NewRGB(k - 1) = G
                            NewRGB(k - 0) = B
                            k = k - 3
                        Case 2  'rotate 90
                            ' Rotate 90 restarts k at each new source row and fills that output
                            ' row from its right end leftward, so rows are mirrored left to right
                            ' and keep their order. JOld starts at 0, matching j's first value, so
                            ' row 0 uses the k=0 set before the loops.
                            If JOld <> j Then k = 0 : JOld = j

                            ' For j=0, k=0 and Width 640, Loc2 is 1919, the last byte of output
                            ' row 0, so the first pixel takes bytes 1917..1919.
                            Loc2 = (j + 1) * RowWidth - k - 1
                            NewRGB(Loc2 - 2) = R
                            NewRGB(Loc2 - 1) = G
                            NewRGB(Loc2 - 0) = B

                            k = k + 3
                        Case 3  'rotate 270
                            ' Rotate 270 also resets k per row but writes forward from the start
                            ' of output row Height-1-j, since ReturnByte - (j+1)*RowWidth + 1
                            ' equals (Height-1-j)*RowWidth; rows are reversed top to bottom and
                            ' columns keep their order.
                            If JOld <> j Then k = 0 : JOld = j
                            Loc2 = ReturnByte - (j + 1) * RowWidth + k + 1
                            NewRGB(Loc2) = R
                            NewRGB(Loc2 + 1) = G
                            NewRGB(Loc2 + 2) = B
                            k = k + 3
                        Case Else 'No flip/rotate
                            ' Straight copy: output pixel order matches the input, three bytes
                            ' each, red first.
                            NewRGB(k) = R
                            NewRGB(k + 1) = G
                            NewRGB(k + 2) = B
                            k = k + 3
                    End Select
                Next
            Next
        Catch ex As Exception

        End Try

        ' Any exception, such as a source shorter than 2*Width*Height bytes, is swallowed above
        ' and the buffer is returned as far as it got.
        Return NewRGB
    End Function

    ''' <summary>
    ''' convert UYVY to RGB 4:2:2 
    ''' </summary>
    ''' <param name="SourceBMP">Source YUY2/YVY2</param>
    ''' <param name="Width">YUY2 Source Image Width (Should be rounded to 4)</param>
    ''' <param name="Height">YUY2 Source Image Height</param>
    ''' <returns>output BGR bitmap raw data</returns>
    ''' <remarks>UYVY can be encountered as BI_RGB 16 bits BMP</remarks>    
    Public Function UYVYtoRgb(ByVal SourceBMP() As Byte, ByVal Width As Integer, ByVal Height As Integer, _
                       Optional ByVal BlackWhite As Boolean = False, Optional ByVal FlipRotate As Integer = 0) As Byte()
        Dim y As Short, u As Short, v As Short, R As Short, G As Short, B As Short, D As Short, E As Short
        Dim I As Integer, j As Integer, k As Integer, JOld As Integer, Loc As Integer
        Dim NewRGB() As Byte
        Dim Pic_Width As Integer = Width 'YUYV pic width
        Dim Pic_Height As Integer = Height 'YUYV pic height
        Dim LinePad As Integer, PicSize As Integer, ReturnByte As Integer
        Dim RowWidth As Integer, SrcRowWidth As Integer, Loc2 As Integer
        'determine output size
        RowWidth = Pic_Width * 3
        PicSize = RowWidth * Pic_Height
        ReturnByte = PicSize - 1
        ReDim NewRGB(ReturnByte) 'buffer

        Try
            ' Same 2-bytes-per-pixel walk and output layout as YUY2toRgb; only the byte positions
            ' inside each four-byte pair differ.
            SrcRowWidth = Pic_Width * 2 'set the starting point to local var

            'Get start pos for flip/rotate
            If FlipRotate = 1 Then 'for Flip
                k = ReturnByte
            Else
                k = 0
            End If
            If SourceBMP Is Nothing Then Return NewRGB
            For j = 0 To Pic_Height - 1
                For I = 0 To SrcRowWidth - 2 Step 2
                    Loc = ((j * SrcRowWidth) + I)
                    'if stream LSB
                    If I Mod 4 = 0 Then
                        ' In this layout a pair is U Y0 V Y1: the first pixel's luma is one byte
                        ' in, u at the pair start and v two bytes in.
                        y = SourceBMP(Loc + 1)
                        u = SourceBMP(Loc)
                        v = SourceBMP(Loc + 2)
                    Else
                        ' Second pixel: Loc is the pair start plus 2, so u is two back, v at Loc
                        ' and luma one on; both pixels share the pair's u and v.
                        u = SourceBMP(Loc - 2)
                        v = SourceBMP(Loc)
                        y = SourceBMP(Loc + 1)
                    End If

                    'is black/white?
                    If BlackWhite = False Then
                        ' Same formula and 16..235 clamp as YUY2toRgb, with u feeding red and v
                        ' feeding blue.
                        D = y - 240

                        R = D + u + u
                        G = y - u + 112
                        B = D + v + v

                        If R > 235 Then R = 235
                        If G > 235 Then G = 235
                        If B > 235 Then B = 235
                        If R < 16 Then R = 16
                        If G < 16 Then G = 16
                        If B < 16 Then B = 16
                    ElseIf BlackWhite = True Then
                        R = y : G = y : B = y
                    End If

                    Select Case FlipRotate
                        ' The four cases repeat YUY2toRgb's mappings: whole-frame reversal,
                        ' per-row left-right mirror, row-order reversal, and identity.
                        Case 1 'flip horizontal
                            NewRGB(k - 2) = R
                            NewRGB(k - 1) = G
                            NewRGB(k - 0) = B
                            k = k - 3
                        Case 2  'rotate 90
                            If JOld <> j Then k = 0 : JOld = j

                            Loc2 = (j + 1) * RowWidth - k - 1
                            NewRGB(Loc2 - 2) = R
                            NewRGB(Loc2 - 1) = G
                            NewRGB(Loc2 - 0) = B

                            k = k + 3
                        Case 3  'rotate 270
                            If JOld <> j Then k = 0 : JOld = j
                            Loc2 = ReturnByte - (j + 1) * RowWidth + k + 1
                            NewRGB(Loc2) = R
                            NewRGB(Loc2 + 1) = G
                            NewRGB(Loc2 + 2) = B
                            k = k + 3
                        Case Else 'No flip/rotate
                            NewRGB(k) = R
                            NewRGB(k + 1) = G
                            NewRGB(k + 2) = B
                            k = k + 3
                    End Select
                Next
            Next
        Catch ex As Exception

        End Try

        ' Exceptions are swallowed above, so a short source yields a partly filled buffer.
        Return NewRGB
    End Function

    ''' <summary>
    ''' force image to stick to size
    ''' </summary>
    ''' <param name="Input">Input bitmap</param>
    ''' <param name="TargetSize">Input target size</param>
    Public Function UnscaledBitmap(ByVal Input As Bitmap, ByVal TargetSize As Size) As Bitmap
        ' The canvas has the target size; Input is only read, and the caller owns the returned
        ' bitmap.
        Dim UnscaledImage As New Bitmap(TargetSize.Width, TargetSize.Height)

        'get overrun component
        Dim WidthDiff As Integer = Math.Round(TargetSize.Width / Input.Size.Width, 0)
        ' Each Diff is the target-to-input size ratio rounded to a whole number, added to the
        ' drawn size as extra pixels: a 320-wide input on a 640-wide target gives 2, so the image
        ' is drawn 642 wide and the canvas cuts the overrun. Math.Round rounds halves to even, so
        ' 2.5 gives 2.
        Dim HeightDiff As Integer = Math.Round(TargetSize.Height / Input.Size.Height, 0)

        ' When a dimension already matches, its extra is zero and that side is drawn at exactly
        ' the target size.
        If TargetSize.Width = Input.Size.Width Then WidthDiff = 0
        If TargetSize.Height = Input.Size.Height Then HeightDiff = 0

        Using GraphicsContext As Graphics = Graphics.FromImage(UnscaledImage)
            ' DoEvents lets queued window messages, and so other handlers of this form, run before
            ' drawing starts.
            Application.DoEvents()
            GraphicsContext.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            ' DrawImage scales Input into a rectangle at the canvas origin; anything past the
            ' target size falls outside the canvas and is cut off.
            GraphicsContext.DrawImage(Input, 0, 0, TargetSize.Width + WidthDiff, TargetSize.Height + HeightDiff)
            GraphicsContext.Dispose()
        End Using

        Return UnscaledImage
    End Function

    Private Sub trbThickness_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trbThickness.MouseUp
        ' Releasing the mouse hides the thickness slider once Scroll has applied the value.
        trbThickness.Visible = False
    End Sub

    Private Sub trbThickness_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbThickness.Scroll
        ' Thickness is applied on every scroll step, limited only by the trackbar's own range.
        VideoCHTHICKNESS = trbThickness.Value
    End Sub

    Private Sub trbSize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trbSize.MouseUp
        ' On release the slider snaps back to VideoCHSIZE, so if Scroll refused the last value the
        ' slider shows the size actually in use.
        trbSize.Value = VideoCHSIZE
        trbSize.Refresh()
    End Sub

    Private Sub trbSize_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbSize.Scroll
        ' A size is accepted only if each offset stays under half the picture box dimension minus
        ' 0.85 times the size, i.e. a span of 1.7 times the size centred on the offset fits in
        ' picVideo. For a 640x480 box and size 100 the limits are 235 and 155; with CHYOFFSET 100,
        ' size 200 (limit 70) is refused.
        If (Math.Abs(CHXOFFSET) < 0.5 * picVideo.Size.Width - 0.85 * trbSize.Value) And _
            (Math.Abs(CHYOFFSET) < 0.5 * picVideo.Size.Height - 0.85 * trbSize.Value) Then
            VideoCHSIZE = trbSize.Value
            ' VideoCHFOCUS is recomputed as 1.7 times the accepted size, the factor the bound
            ' above uses; size 100 gives 170.
            VideoCHFOCUS = 1.7 * VideoCHSIZE
        End If
    End Sub

    Private Sub cmdLeft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeft.MouseDown
        ' Each direction button cycles through three shades of its colour set: MD while pressed,
        ' ME while the pointer is over it, ML when it leaves. Left, down and stop use the red set,
        ' up and right the green set, and the four diagonal buttons the blue set.
        cmdLeft.BackColor = clrRedMD
    End Sub

    Private Sub cmdLeft_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeft.MouseEnter
        cmdLeft.BackColor = clrRedME
    End Sub

    Private Sub cmdLeft_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeft.MouseLeave
        cmdLeft.BackColor = clrRedML
    End Sub

    Private Sub cmdLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLeft.MouseUp
        ' MouseUp returns to the hover shade, not the idle one, because the pointer is still over
        ' the button when released.
        cmdLeft.BackColor = clrRedME
    End Sub

    Private Sub cmdDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDown.MouseDown
        cmdDown.BackColor = clrRedMD
    End Sub

    Private Sub cmdDown_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.MouseEnter
        cmdDown.BackColor = clrRedME
    End Sub

    Private Sub cmdDown_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.MouseLeave
        cmdDown.BackColor = clrRedML
    End Sub

    Private Sub cmdDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDown.MouseUp
        cmdDown.BackColor = clrRedME
    End Sub

    Private Sub cmdUp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdUp.MouseDown
        cmdUp.BackColor = clrGreenMD
    End Sub

    Private Sub cmdUp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.MouseEnter
        cmdUp.BackColor = clrGreenME
    End Sub

    Private Sub cmdUp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.MouseLeave
        cmdUp.BackColor = clrGreenML
    End Sub

    Private Sub cmdUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdUp.MouseUp
        cmdUp.BackColor = clrGreenME
    End Sub

    Private Sub cmdRight_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRight.MouseDown
        cmdRight.BackColor = clrGreenMD
    End Sub

    Private Sub cmdRight_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRight.MouseEnter
        cmdRight.BackColor = clrGreenME
    End Sub

    Private Sub cmdRight_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRight.MouseLeave
        cmdRight.BackColor = clrGreenML
    End Sub

    Private Sub cmdRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRight.MouseUp
        cmdRight.BackColor = clrGreenME
    End Sub

    Private Sub cmdStop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdStop.MouseDown
        cmdStop.BackColor = clrRedMD
    End Sub

    Private Sub cmdStop_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.MouseEnter
        cmdStop.BackColor = clrRedME
    End Sub

    Private Sub cmdStop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.MouseLeave
        cmdStop.BackColor = clrRedML
    End Sub

    Private Sub cmdStop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdStop.MouseUp
        cmdStop.BackColor = clrRedME
    End Sub

    Private Sub cmdUR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdUR.MouseDown
        cmdUR.BackColor = clrBlueMD
    End Sub

    Private Sub cmdUR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUR.MouseEnter
        cmdUR.BackColor = clrBlueME
    End Sub

    Private Sub cmdUR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUR.MouseLeave
        cmdUR.BackColor = clrBlueML
    End Sub

    Private Sub cmdUR_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdUR.MouseUp
        cmdUR.BackColor = clrBlueME
    End Sub

    Private Sub cmdUL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdUL.MouseDown
        cmdUL.BackColor = clrBlueMD
    End Sub

    Private Sub cmdUL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUL.MouseEnter
        cmdUL.BackColor = clrBlueME
    End Sub

    Private Sub cmdUL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUL.MouseLeave
        cmdUL.BackColor = clrBlueML
    End Sub

    Private Sub cmdUL_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdUL.MouseUp
        cmdUL.BackColor = clrBlueME
    End Sub

    Private Sub cmdDL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDL.MouseDown
        cmdDL.BackColor = clrBlueMD
    End Sub

    Private Sub cmdDL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDL.MouseEnter
        cmdDL.BackColor = clrBlueME
    End Sub

    Private Sub cmdDL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDL.MouseLeave
        cmdDL.BackColor = clrBlueML
    End Sub

    Private Sub cmdDL_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDL.MouseUp
        cmdDL.BackColor = clrBlueME
    End Sub

    Private Sub cmdDR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDR.MouseDown
        cmdDR.BackColor = clrBlueMD
    End Sub

    Private Sub cmdDR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDR.MouseEnter
        cmdDR.BackColor = clrBlueME
    End Sub

    Private Sub cmdDR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDR.MouseLeave
        cmdDR.BackColor = clrBlueML
    End Sub

    Private Sub cmdDR_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDR.MouseUp
        cmdDR.BackColor = clrBlueME
    End Sub

    Private Sub cmdRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRight.Click
        ' Click handlers only forward to the movement routines; colour changes come from the mouse
        ' handlers above.
        GoRight()
    End Sub

    Private Sub cmdLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLeft.Click
        GoLeft()
    End Sub

    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        ' Stop zeroes both offsets directly, after which the size slider accepts any size below
        ' the picture box's smaller dimension divided by 1.7, about 282 for a 480-high box.
        CHXOFFSET = 0 : CHYOFFSET = 0
    End Sub

    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        GoUp()
    End Sub

    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        GoDown()
    End Sub

    Private Sub cmdUR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUR.Click
        ' The diagonal buttons forward to their combined-direction routines in the same way as the
        ' single-direction ones.
        GoUpRight()
    End Sub

    Private Sub cmdUL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUL.Click
        GoUpLeft()
    End Sub

End Class
