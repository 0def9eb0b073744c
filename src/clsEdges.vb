' Applies in-place edge filters to a bitmap's 24-bit pixel data, one colour byte at a time; an
' offset of 3 reaches the same channel of the neighbouring pixel. Each method clones the bitmap,
' locks both as 24bpp RGB and copies their bytes into p, the output, and p2, an unchanged
' snapshot. It then walks the interior bytes, computing every result only from p2, so earlier
' writes never feed later results. Finally p is copied back into the original bitmap before its
' bits are unlocked, since Scan0 is only valid while locked, and the clone is disposed.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class clsEdges
    ''' <summary>
    ''' Replaces each interior byte with the largest absolute difference across four pairs of
    ''' opposite neighbours (both diagonals, vertical and horizontal), zeroing results below
    ''' threshold. Example: if the vertical pair is 200 and 50 and the other pairs differ less, the
    ''' result is 150; with threshold 30 that 150 is written, while a largest difference of 20 would
    ''' become 0.
    ''' </summary>
    Public Sub EdgeDetectDifference(ByVal b As Bitmap, ByVal threshold As Byte)
        'rozdil od okolnich ctyr pixelu ohodnocenych jako nepotrebne vypocty
        Dim bc As Bitmap = CType(b.Clone, Bitmap)

        ' Both bitmaps have the same size and are locked in the same format, so the stride and
        ' buffer length taken from the clone also fit the original.
        Dim bmData1 As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim bmData2 As BitmapData = bc.LockBits(New Rectangle(0, 0, bc.Width, bc.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim stride As Integer = bmData2.Stride

        Dim Scan0 As System.IntPtr = bmData1.Scan0
        Dim Scan02 As System.IntPtr = bmData2.Scan0

        ' The buffer holds stride bytes for every row, padding included, so a 100x50 image gives
        ' 15000 bytes.
        Dim p((b.Height * stride) - 1) As Byte
        Dim p2((b.Height * stride) - 1) As Byte

        ' p starts as a full copy of the original bytes, so every position the loops never write,
        ' such as the top row, keeps its value when p is copied back.
        Runtime.InteropServices.Marshal.Copy(Scan0, p, 0, b.Height * stride)

        Runtime.InteropServices.Marshal.Copy(Scan02, p2, 0, b.Height * stride)

        ' Bytes of real pixel data per row; stride can be larger because rows are padded to a
        ' multiple of four bytes.
        Dim nOffset As Integer = bc.Width * 3

        Dim A, nDiff As Integer
        ' Moves the positions from the end of one row to the second pixel of the next.
        Dim C As Integer = stride - nOffset + 3

        Dim i, j As Integer
        Dim nPos1, nPos2 As Integer


        Dim nNeighPos1, nNeighPos2, nNeighPos3, nNeighPos4, nNeighPos5, nNeighPos6, nNeighPos7, nNeighPos8 As Integer

        ' Starts at the second pixel of the second row, so the first row and the first pixel of
        ' each row are never written.
        nPos1 = stride + 3
        nPos2 = stride + 3

        For i = 1 To b.Height - 1
            ' Runs nOffset - 3 times, from the first byte of the second pixel to the end of the
            ' pixel data, and C then adds stride - nOffset + 3. Example: width 101 gives nOffset
            ' 303 and stride 304, so C is 4, skipping one padding byte and the first pixel of the
            ' next row.
            For j = 1 To nOffset - 3

                nNeighPos1 = nPos2 - stride + 3
                nNeighPos4 = nPos2 + stride - 3

                nNeighPos5 = nPos2 + stride + 3
                nNeighPos8 = nPos2 - stride - 3

                nNeighPos2 = nPos2 - stride
                nNeighPos6 = nPos2 + stride

                nNeighPos3 = nPos2 - 3
                nNeighPos7 = nPos2 + 3

                ' Proceeds only if every neighbour index lies inside the buffer; on the last row
                ' the lower neighbours pass the end, so the bottom row keeps its original bytes.
                If (((nNeighPos1 <= p2.Length - 1) And nNeighPos1 >= 0) And ((nNeighPos4 <= p2.Length - 1) And nNeighPos4 >= 0) And ((nNeighPos5 <= p2.Length - 1) And nNeighPos5 >= 0) And ((nNeighPos8 <= p2.Length - 1) And nNeighPos8 >= 0) And ((nNeighPos2 <= p2.Length - 1) And nNeighPos2 >= 0) And ((nNeighPos6 <= p2.Length - 1) And nNeighPos6 >= 0) And ((nNeighPos7 <= p2.Length - 1) And nNeighPos7 >= 0) And ((nNeighPos3 <= p2.Length - 1) And nNeighPos3 >= 0) And (nPos1 < p.Length)) Then
                    A = Math.Abs(CInt(p2(nNeighPos1)) - CInt(p2(nNeighPos4)))

                    nDiff = Math.Abs(CInt(p2(nNeighPos5)) - CInt(p2(nNeighPos8)))

                    If nDiff > A Then A = nDiff
                    nDiff = Math.Abs(CInt(p2(nNeighPos2)) - CInt(p2(nNeighPos6)))
                    If nDiff > A Then A = nDiff
                    nDiff = Math.Abs(CInt(p2(nNeighPos7)) - CInt(p2(nNeighPos3)))
                    If nDiff > A Then A = nDiff
                    ' A maximum of differences between two bytes is at most 255, so CByte cannot
                    ' overflow here.
                    If A < threshold Then A = 0
                    p(nPos1) = CByte(A)
                End If

                nPos1 += 1
                nPos2 += 1
            Next
            nPos1 += C
            nPos2 += C
        Next i

        Runtime.InteropServices.Marshal.Copy(p, 0, Scan0, b.Height * stride)

        b.UnlockBits(bmData1)
        bc.UnlockBits(bmData2)
        bc.Dispose()
    End Sub
    ''' <summary>
    ''' Computes the same thresholded four-pair maximum difference as EdgeDetectDifference and
    ''' writes gradient values, not just black or white; only the row walk differs.
    ''' </summary>
    Public Sub ConvertBW(ByVal b As Bitmap, ByVal threshold As Byte)
        'rozdil od okolnich ctyr pixelu ohodnocenych jako nepotrebne vypocty
        Dim bc As Bitmap = CType(b.Clone, Bitmap)

        Dim bmData1 As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim bmData2 As BitmapData = bc.LockBits(New Rectangle(0, 0, bc.Width, bc.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim stride As Integer = bmData2.Stride

        Dim Scan0 As System.IntPtr = bmData1.Scan0
        Dim Scan02 As System.IntPtr = bmData2.Scan0

        Dim p((b.Height * stride) - 1) As Byte
        Dim p2((b.Height * stride) - 1) As Byte

        Runtime.InteropServices.Marshal.Copy(Scan0, p, 0, b.Height * stride)

        Runtime.InteropServices.Marshal.Copy(Scan02, p2, 0, b.Height * stride)

        Dim nOffset As Integer = bc.Width * 3

        Dim A, nDiff As Integer
        Dim C As Integer = stride - nOffset + 1

        Dim i, j As Integer
        Dim nPos1, nPos2 As Integer


        Dim nNeighPos1, nNeighPos2, nNeighPos3, nNeighPos4, nNeighPos5, nNeighPos6, nNeighPos7, nNeighPos8 As Integer

        nPos1 = stride + 3
        nPos2 = stride + 3

        For i = 1 To b.Height - 1
            ' Runs nOffset - 1 times: starting at byte 3 of a row it ends at byte nOffset + 2, and
            ' C = stride - nOffset + 1 then brings it to byte 3 of the next row, the same landing
            ' as the other methods.
            For j = 1 To nOffset - 1

                nNeighPos1 = nPos2 - stride + 3
                nNeighPos4 = nPos2 + stride - 3

                nNeighPos5 = nPos2 + stride + 3
                nNeighPos8 = nPos2 - stride - 3

                nNeighPos2 = nPos2 - stride
                nNeighPos6 = nPos2 + stride

                nNeighPos3 = nPos2 - 3
                nNeighPos7 = nPos2 + 3

                ' Same bounds rule as EdgeDetectDifference, so the bottom row is left unchanged
                ' here too.
                If (((nNeighPos1 <= p2.Length - 1) And nNeighPos1 >= 0) And ((nNeighPos4 <= p2.Length - 1) And nNeighPos4 >= 0) And ((nNeighPos5 <= p2.Length - 1) And nNeighPos5 >= 0) And ((nNeighPos8 <= p2.Length - 1) And nNeighPos8 >= 0) And ((nNeighPos2 <= p2.Length - 1) And nNeighPos2 >= 0) And ((nNeighPos6 <= p2.Length - 1) And nNeighPos6 >= 0) And ((nNeighPos7 <= p2.Length - 1) And nNeighPos7 >= 0) And ((nNeighPos3 <= p2.Length - 1) And nNeighPos3 >= 0) And (nPos1 < p.Length)) Then
                    A = Math.Abs(CInt(p2(nNeighPos1)) - CInt(p2(nNeighPos4)))

                    nDiff = Math.Abs(CInt(p2(nNeighPos5)) - CInt(p2(nNeighPos8)))

                    If nDiff > A Then A = nDiff
                    nDiff = Math.Abs(CInt(p2(nNeighPos2)) - CInt(p2(nNeighPos6)))
                    If nDiff > A Then A = nDiff
                    nDiff = Math.Abs(CInt(p2(nNeighPos7)) - CInt(p2(nNeighPos3)))
                    If nDiff > A Then A = nDiff
                    If A < threshold Then A = 0
                    p(nPos1) = CByte(A)
                End If
                nPos1 += 1
                nPos2 += 1
            Next
            nPos1 += C
            nPos2 += C
        Next i

        Runtime.InteropServices.Marshal.Copy(p, 0, Scan0, b.Height * stride)

        b.UnlockBits(bmData1)
        bc.UnlockBits(bmData2)
        bc.Dispose()
    End Sub

    ''' <summary>
    ''' Sets each byte to the largest absolute difference between it and its eight neighbours, or
    ''' to 0 below threshold.
    ''' </summary>
    Public Sub EdgeDetectHomogenity(ByVal b As System.Drawing.Bitmap, ByVal threshold As Byte)
        'rozdil od osmi okolnich pixelu
        Dim bc As Bitmap = CType(b.Clone, Bitmap)

        Dim bmData1 As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim bmData2 As BitmapData = bc.LockBits(New Rectangle(0, 0, bc.Width, bc.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim stride As Integer = bmData2.Stride

        Dim Scan0 As System.IntPtr = bmData1.Scan0
        Dim Scan02 As System.IntPtr = bmData2.Scan0

        Dim p((b.Height * stride) - 1) As Byte
        Dim p2((b.Height * stride) - 1) As Byte

        Runtime.InteropServices.Marshal.Copy(Scan0, p, 0, b.Height * stride)

        Runtime.InteropServices.Marshal.Copy(Scan02, p2, 0, b.Height * stride)

        Dim nOffset As Integer = bc.Width * 3

        Dim A, nDiff As Integer
        Dim C As Integer = stride - nOffset + 3

        Dim i, j As Integer

        Dim nPos1, nPos2 As Integer


        Dim nNeighPos1, nNeighPos2, nNeighPos3, nNeighPos4, nNeighPos5, nNeighPos6, nNeighPos7, nNeighPos8 As Integer

        nPos1 = stride + 3
        nPos2 = stride + 3

        For i = 1 To b.Height - 1
            For j = 1 To nOffset - 3
                ' Eight neighbours: three in the following row, three in the previous row, left and right.
                nNeighPos1 = nPos2 + stride - 3
                nNeighPos2 = nPos2 + stride
                nNeighPos3 = nPos2 + stride + 3
                nNeighPos4 = nPos2 - stride
                nNeighPos5 = nPos2 - stride - 3
                nNeighPos6 = nPos2 - stride + 3
                nNeighPos7 = nPos2 - 3
                nNeighPos8 = nPos2 + 3


                ' Only the six neighbours above and below are checked, because the left and right
                ' indices lie between those and so are in range whenever they are; on the last row
                ' the lower indices run past the end, so that row is skipped.
                If (nNeighPos1 < p2.Length And nNeighPos1 >= 0 And nNeighPos2 < p2.Length And nNeighPos2 >= 0 And nNeighPos3 < p2.Length And nNeighPos3 >= 0 And nNeighPos4 < p2.Length And nNeighPos4 >= 0 And nNeighPos5 < p2.Length And nNeighPos5 >= 0 And nNeighPos6 < p2.Length And nNeighPos6 >= 0) Then
                    ' Compares the centre byte with each neighbour rather than opposite neighbours
                    ' with each other. Example: a centre of 100 with neighbours ranging from 60 to
                    ' 130 gives a largest difference of 40, so threshold 50 writes 0 and threshold
                    ' 30 writes 40.
                    A = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos1)))

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos2)))
                    If nDiff > A Then A = nDiff

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos3)))
                    If nDiff > A Then A = nDiff

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos4)))
                    If nDiff > A Then A = nDiff

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos7)))
                    If nDiff > A Then A = nDiff

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos5)))
                    If nDiff > A Then A = nDiff

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos8)))
                    If nDiff > A Then A = nDiff

                    nDiff = Math.Abs(CInt(p2(nPos2)) - CInt(p2(nNeighPos6)))
                    If nDiff > A Then A = nDiff

                    If A < threshold Then A = 0
                    p(nPos1) = CByte(A)
                End If
                nPos1 += 1
                nPos2 += 1
            Next
            nPos1 += C
            nPos2 += C
        Next i

        Runtime.InteropServices.Marshal.Copy(p, 0, Scan0, b.Height * stride)

        b.UnlockBits(bmData1)
        bc.UnlockBits(bmData2)
        bc.Dispose()


    End Sub

    ''' <summary>
    ''' Uses the four-pair gradient of EdgeDetectDifference but only ever raises bytes: a byte is
    ''' replaced by the gradient when that exceeds both the threshold and the byte's current value,
    ''' so weak edges and bytes that are already brighter stay as they were. Returns True once the
    ''' bitmap has been written back.
    ''' </summary>
    Public Function EdgeEnhance(ByVal b As Bitmap, ByVal threshold As Byte) As Boolean
        Dim bc As Bitmap = CType(b.Clone, Bitmap)

        Dim bmData1 As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim bmData2 As BitmapData = bc.LockBits(New Rectangle(0, 0, bc.Width, bc.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)
        Dim stride As Integer = bmData2.Stride

        Dim Scan0 As System.IntPtr = bmData1.Scan0
        Dim Scan02 As System.IntPtr = bmData2.Scan0

        Dim p((b.Height * stride) - 1) As Byte
        Dim p2((b.Height * stride) - 1) As Byte

        Runtime.InteropServices.Marshal.Copy(Scan0, p, 0, b.Height * stride)

        Runtime.InteropServices.Marshal.Copy(Scan02, p2, 0, b.Height * stride)

        Dim nOffset As Integer = bc.Width * 3

        Dim A, nDiff As Integer
        Dim C As Integer = stride - nOffset + 3

        Dim i, j As Integer
        Dim nPos1, nPos2 As Integer


        Dim nNeighPos1, nNeighPos2, nNeighPos3, nNeighPos4, nNeighPos5, nNeighPos6, nNeighPos7, nNeighPos8 As Integer

        nPos1 = stride + 3
        nPos2 = stride + 3

        For i = 1 To b.Height - 1
            For j = 1 To nOffset - 3
                nNeighPos1 = nPos2 - stride + 3
                nNeighPos4 = nPos2 + stride - 3

                nNeighPos5 = nPos2 + stride + 3
                nNeighPos8 = nPos2 - stride - 3

                nNeighPos2 = nPos2 - stride
                nNeighPos6 = nPos2 + stride

                nNeighPos3 = nPos2 - 3
                nNeighPos7 = nPos2 + 3

                If (((nNeighPos1 <= p2.Length - 1) And nNeighPos1 >= 0) And ((nNeighPos4 <= p2.Length - 1) And nNeighPos4 >= 0) And ((nNeighPos5 <= p2.Length - 1) And nNeighPos5 >= 0) And ((nNeighPos8 <= p2.Length - 1) And nNeighPos8 >= 0) And ((nNeighPos2 <= p2.Length - 1) And nNeighPos2 >= 0) And ((nNeighPos6 <= p2.Length - 1) And nNeighPos6 >= 0) And ((nNeighPos7 <= p2.Length - 1) And nNeighPos7 >= 0) And ((nNeighPos3 <= p2.Length - 1) And nNeighPos3 >= 0) And (nPos1 < p.Length)) Then

                    ' Reads the same opposite pairs as the nNeighPos values above, indexing by
                    ' offset directly.
                    A = Math.Abs(CInt(p2(nPos2 - stride + 3)) - CInt(p2(nPos2 + stride - 3)))
                    nDiff = Math.Abs(CInt(p2(nPos2 + stride + 3)) - CInt(p2(nPos2 - stride - 3)))
                    If nDiff > A Then A = nDiff
                    nDiff = Math.Abs(CInt(p2(nPos2 - stride)) - CInt(p2(nPos2 + stride)))
                    If nDiff > A Then A = nDiff
                    nDiff = Math.Abs(CInt(p2(nPos2 + 3)) - CInt(p2(nPos2 - 3)))
                    If nDiff > A Then A = nDiff
                    ' Example: a byte of 90 with gradient 120 and threshold 50 becomes 120; a
                    ' gradient of 80 leaves 90, and a gradient equal to the threshold is not
                    ' enough because both tests are strict.
                    If (A > threshold) And (A > p(nPos1)) Then p(nPos1) = CByte(Math.Max(p(nPos1), A))

                End If

                nPos1 += 1
                nPos2 += 1
            Next
            nPos1 += C
            nPos2 += C
        Next i

        Runtime.InteropServices.Marshal.Copy(p, 0, Scan0, b.Height * stride)

        b.UnlockBits(bmData1)
        bc.UnlockBits(bmData2)
        bc.Dispose()

        EdgeEnhance = True

    End Function

End Class
