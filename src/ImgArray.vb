''' <summary>
''' Gives row and column access to a bitmap's pixels through a byte copy of its locked memory.
''' LinkImage, also run by the Bitmap constructor, locks the whole bitmap for reading and writing,
''' copies its bytes into _Array and records the width, height and bytes per pixel. The indexers,
''' GetMatrix, Discretize and Contour then work only on that copy. Release copies the bytes back,
''' unlocks the bitmap and returns it, so it must follow any edit for the change to reach the image.
''' </summary>
Public Class ImgArray

    ''' <summary>
    ''' These are the byte values GreyVal writes; LaserOff shares Black's 0 and LaserOn shares
    ''' White's 255.
    ''' </summary>
    Public Enum ImgColor
        White = 255
        Black = 0
        LaserOff = 0
        LaserOn = 255
    End Enum

    ''' <summary>
    ''' Bit flags that choose which of the blue, green and red bytes GreyVal reads or writes; Grey
    ''' is 7, all three.
    ''' </summary>
    Public Enum ColorChannel
        Blue = 1
        Green = 2
        Red = 4
        Grey = 1 Or 2 Or 4
        '0 = nominale, 1 = blue, 2 = green, 3 = blue + green, 4 = red, 5 = red + blue, 6 = red + green, 7 = grey
    End Enum

    Private _Width As Integer
    Private _Height As Integer
    Private _Depth As Integer
    ''' <summary>
    ''' Byte copy of the locked bitmap, Abs(Stride) * Height long, indexed by row * Stride + col *
    ''' _Depth; it is Nothing until LinkImage runs.
    ''' </summary>
    Private _Array() As Byte
    Private _Img As Bitmap
    ''' <summary>
    ''' Lock returned by LockBits, kept for its Stride and for the unlock in Release.
    ''' </summary>
    Private _bmpData As System.Drawing.Imaging.BitmapData
    Private _ptr As IntPtr
    Private _Nbytes As Integer

    ''' <summary>
    ''' Reads Black when no image is linked and White for a position outside it; writes to such
    ''' positions are ignored.
    ''' </summary>
    Default Public Property PixColorVal(Row As Integer, Col As Integer) As Color
        Get
            Dim p As Long
            Dim C As Color
            If _Array Is Nothing Then Return Color.Black
            If Row < 0 Or Col < 0 Or Row >= _Height Or Col >= _Width Then Return Color.White

            ' Offset of the pixel's first byte, each row Stride bytes long. Example: stride 400,
            ' depth 4, row 2, col 3 gives 812. The bytes are blue, green, red and, at 32 bits,
            ' alpha.
            p = Row * _bmpData.Stride + Col * _Depth
            C = Color.FromArgb(If(_Depth = 4, _Array(p + 3), CByte(255)), _Array(p + 2), _Array(p + 1), _Array(p))
            Return C
        End Get
        Set(value As Color)
            Dim p As Long
            Dim C As Long
            If _Array Is Nothing Then Return
            If Row < 0 Or Col < 0 Or Row >= _Height Or Col >= _Width Then Return
            p = Row * _bmpData.Stride + Col * _Depth
            ' ToArgb packs alpha, red, green and blue from the high byte to the low one, so the
            ' low byte is blue. Example: Color.FromArgb(255, 10, 20, 30) stores blue 30, green 20,
            ' red 10 and alpha 255.
            C = value.ToArgb
            _Array(p) = CByte(C And 255)
            _Array(p + 1) = CByte((C >> 8) And 255)
            _Array(p + 2) = CByte((C >> 16) And 255)
            If _Depth = 4 Then _Array(p + 3) = CByte((C >> 24) And 255)
        End Set
    End Property


    Public Property GreyVal(Row As Integer, Col As Integer, Optional Channel As ColorChannel = ColorChannel.Grey) As Byte
        Get
            Dim p As Long
            Dim i As Integer
            Dim n As Byte
            If _Array Is Nothing Then Return 0
            If Row < 0 Or Col < 0 Or Row >= _Height Or Col >= _Width Then Return ImgColor.White
            If (Channel And 15) = 0 Then Return 0

            p = Row * _bmpData.Stride + Col * _Depth
            ' Sums the selected bytes and divides by how many were chosen, and CByte rounds the
            ' result. Example: blue 10, green 20 and red 31 with Grey give 61 / 3 = 20.33, read as
            ' 20.
            i = CInt(IIf((Channel And ColorChannel.Blue) = ColorChannel.Blue, _Array(p), 0))
            i += IIf((Channel And ColorChannel.Green) = ColorChannel.Green, _Array(p + 1), 0)
            i += IIf((Channel And ColorChannel.Red) = ColorChannel.Red, _Array(p + 2), 0)
            n = CByte(IIf((Channel And ColorChannel.Blue) = ColorChannel.Blue, 1, 0))
            n += IIf((Channel And ColorChannel.Green) = ColorChannel.Green, 1, 0)
            n += IIf((Channel And ColorChannel.Red) = ColorChannel.Red, 1, 0)

            Return CByte(i / n)
        End Get
        Set(Grey As Byte)
            Dim p As Long
            If _Array Is Nothing Then Return
            If Row < 0 Or Col < 0 Or Row >= _Height Or Col >= _Width Then Return
            If (Channel And 15) = 0 Then Return
            p = Row * _bmpData.Stride + Col * _Depth
            ' Unselected channels are set to 0 and alpha, at 32 bits, to 255; writes outside the
            ' image are ignored.
            _Array(p) = CByte(IIf((Channel And ColorChannel.Blue) = ColorChannel.Blue, Grey, 0))
            _Array(p + 1) = CByte(IIf((Channel And ColorChannel.Green) = ColorChannel.Green, Grey, 0))
            _Array(p + 2) = CByte(IIf((Channel And ColorChannel.Red) = ColorChannel.Red, Grey, 0))
            If _Depth = 4 Then _Array(p + 3) = 255
        End Set
    End Property

    ''' <summary>
    ''' Returns the 3 by 3 block (Small) or the 5 by 5 block of grey averages centred on Row, Col,
    ''' with M(0, 0) as the top-left neighbour. Cells outside the image read 255 through GreyVal, so
    ''' at Row 0, Col 0 the first row and first column of a small block are all 255.
    ''' </summary>
    Public ReadOnly Property GetMatrix(Row As Integer, Col As Integer, Optional Small As Boolean = True) As Byte(,)
        Get
            Dim M(,) As Byte
            Dim rr As Integer
            Dim cc As Integer

            If Small Then
                ReDim M(2, 2)
                For rr = Row - 1 To Row + 1
                    For cc = Col - 1 To Col + 1
                        M(rr - Row + 1, cc - Col + 1) = GreyVal(rr, cc, ColorChannel.Grey)
                    Next
                Next
            Else
                ReDim M(4, 4)
                For rr = Row - 2 To Row + 2
                    For cc = Col - 2 To Col + 2
                        M(rr - Row + 2, cc - Col + 2) = GreyVal(rr, cc, ColorChannel.Grey)
                    Next
                Next
            End If

            Return M
        End Get

    End Property

    Public Sub New()
        _Img = Nothing
        _Array = Nothing
        _Width = 0
        _Height = 0
        _Depth = 0
    End Sub

    Public Sub New(image As Bitmap)
        LinkImage(image)
    End Sub

    Public Sub LinkImage(Img As Bitmap)
        Dim rect As Rectangle
        _Img = Img
        _Width = _Img.Width
        _Height = _Img.Height
        rect = New Rectangle(0, 0, _Img.Width, _Img.Height)
        ' Locks the image in its own pixel format, so the copied bytes keep that format's layout;
        ' the lock is held until Release.
        _bmpData = _Img.LockBits(rect, Imaging.ImageLockMode.ReadWrite, _Img.PixelFormat)
        _ptr = _bmpData.Scan0
        ' Example: a 24-bit image 99 pixels wide has 297 bytes of pixels in a row, padded to a
        ' stride of 300, so 100 rows copy 30000 bytes.
        _Nbytes = Math.Abs(_bmpData.Stride) * _Img.Height
        ReDim _Array(_Nbytes - 1)
        ' Bytes a pixel: 4 at 32 bits, 3 at 24. Rows are padded to whole 4-byte words, so the
        ' stride may hold more than Width * _Depth bytes.
        _Depth = Image.GetPixelFormatSize(_Img.PixelFormat) \ 8

        Runtime.InteropServices.Marshal.Copy(_ptr, _Array, 0, _Nbytes)
    End Sub

    Public Function Release() As Bitmap
        ' Copies the edited bytes back through _ptr, which has to happen before UnlockBits ends
        ' access to that memory.
        Runtime.InteropServices.Marshal.Copy(_Array, 0, _ptr, _Nbytes)
        _Img.UnlockBits(_bmpData)
        Return _Img
    End Function

    ''' <summary>
    ''' Sets each pixel to white if its grey average is above Threshold and to black otherwise,
    ''' writing all three channels. Example: with 127, an average of 128 becomes 255 and an average
    ''' of 127 becomes 0.
    ''' </summary>
    Public Sub Discretize(Optional Threshold As Byte = 127)
        For Row As Integer = 0 To _Height - 1
            For Col As Integer = 0 To _Width - 1
                If GreyVal(Row, Col) > Threshold Then
                    GreyVal(Row, Col) = ImgColor.White
                Else
                    GreyVal(Row, Col) = ImgColor.Black
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns each pixel whose grey average is exactly 0 into white and leaves every other value as
    ''' it is.
    ''' </summary>
    Public Sub Contour()
        For Row As Integer = 0 To _Height - 1
            For Col As Integer = 0 To _Width - 1
                If GreyVal(Row, Col) = ImgColor.Black Then GreyVal(Row, Col) = ImgColor.White
            Next
        Next
    End Sub

End Class
