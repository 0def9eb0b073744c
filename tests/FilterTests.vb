Imports System.Drawing.Imaging

Public Class FilterTests
    Private Edges As New clsEdges

    ''' <summary>
    ''' A 24-bit picture whose gray values are given row by row, Values(y, x).
    ''' </summary>
    Private Shared Function Gray(ByVal Values(,) As Integer) As Bitmap
        Dim b As New Bitmap(Values.GetLength(1), Values.GetLength(0), PixelFormat.Format24bppRgb)
        For y As Integer = 0 To Values.GetLength(0) - 1
            For x As Integer = 0 To Values.GetLength(1) - 1
                b.SetPixel(x, y, Color.FromArgb(Values(y, x), Values(y, x), Values(y, x)))
            Next
        Next
        Return b
    End Function

    ''' <summary>
    ''' Runs the filter on a 4x3 picture whose pixel (1,1) has the opposite neighbour pairs
    ''' 200/50, 90/80, 10/10 and 0/40, and returns that pixel afterwards.
    ''' </summary>
    Private Shared Function PairsAround(ByVal Centre As Integer, ByVal Filter As Action(Of Bitmap, Byte), ByVal Threshold As Byte) As Color
        ' Around pixel (1,1) the opposite pairs differ by 150, 10, 0 and 40.
        Dim b As Bitmap = Gray({{80, 10, 200, 0}, {0, Centre, 40, 0}, {50, 10, 90, 0}})
        Filter(b, Threshold)
        Return b.GetPixel(1, 1)
    End Function

    Private Shared Sub CheckLargestPairDifference(ByVal Filter As Action(Of Bitmap, Byte))
        ' The largest of the four pair differences, 200 against 50, gives 150 on all three
        ' channels.
        Assert.Equal(Color.FromArgb(150, 150, 150).ToArgb, PairsAround(0, Filter, 40).ToArgb)
        ' A threshold of 151 is above every difference and blanks the pixel, while 150 keeps it,
        ' so a difference equal to the threshold still counts.
        Assert.Equal(0, PairsAround(0, Filter, 151).R)
        Assert.Equal(150, PairsAround(0, Filter, 150).R)
    End Sub

    <Fact>
    Public Sub EdgeDetectDifferenceKeepsLargestPairDifference()
        CheckLargestPairDifference(AddressOf Edges.EdgeDetectDifference)
    End Sub

    <Fact>
    Public Sub ConvertBWKeepsLargestPairDifference()
        CheckLargestPairDifference(AddressOf Edges.ConvertBW)
    End Sub

    <Fact>
    Public Sub EdgeEnhanceOnlyBrightens()
        Dim Result As Boolean
        ' The lambda fits EdgeEnhance into the Action that PairsAround takes while keeping its
        ' Boolean result.
        Dim Enhance As Action(Of Bitmap, Byte) = Sub(b, t) Result = Edges.EdgeEnhance(b, t)
        ' The centre of 80 is raised to the largest difference, 150, because that is brighter.
        Assert.Equal(150, PairsAround(80, Enhance, 40).R)
        Assert.True(Result)
        ' Here the only non-zero pair is 0 against 30, a difference below both the threshold of 40
        ' and the centre of 80.
        Dim Weak As Bitmap = Gray({{0, 0, 0, 0}, {0, 80, 30, 0}, {0, 0, 0, 0}})
        Edges.EdgeEnhance(Weak, 40)
        Assert.Equal(80, Weak.GetPixel(1, 1).R)
    End Sub

    <Fact>
    Public Sub EdgeDetectHomogenityLightsAllEightNeighbours()
        ' Values(7, 7) is an 8x8 grid of zeros; only (3,3) is white.
        Dim Values(7, 7) As Integer
        Values(3, 3) = 255
        Dim b As Bitmap = Gray(Values)
        Edges.EdgeDetectHomogenity(b, 10)
        For y As Integer = 0 To 7
            For x As Integer = 0 To 7
                ' The white pixel and each of its eight neighbours see a 255 difference, and every
                ' other pixel, border included, sees none.
                Assert.Equal(If(Math.Abs(x - 3) <= 1 And Math.Abs(y - 3) <= 1, 255, 0), CInt(b.GetPixel(x, y).R))
            Next
        Next
    End Sub
End Class
