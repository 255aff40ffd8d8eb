''' <summary>
''' Floyd–Steinberg error diffusion: each pixel takes the nearest colour of the palette and its
''' error is spread to the right (7/16), lower left (3/16), lower (5/16) and lower right (1/16) pixels.
''' </summary>
Public Class FloydSteinbergDither

    Public Shared Function Process(Image As Bitmap, Palette() As Color) As Bitmap
        Dim W As Integer = Image.Width, H As Integer = Image.Height
        ' Working RGB values, three Singles per pixel in row order, starting as the image's
        ' colours; diffused error can push them outside 0 to 255.
        Dim Err(W * H * 3 - 1) As Single
        For Y As Integer = 0 To H - 1
            For X As Integer = 0 To W - 1
                Dim C As Color = Image.GetPixel(X, Y)
                Err((Y * W + X) * 3) = C.R
                Err((Y * W + X) * 3 + 1) = C.G
                Err((Y * W + X) * 3 + 2) = C.B
            Next
        Next
        Dim Out As New Bitmap(W, H)
        For Y As Integer = 0 To H - 1
            For X As Integer = 0 To W - 1
                Dim I As Integer = (Y * W + X) * 3
                Dim Best As Color = Palette(0)
                Dim BestD As Single = Single.MaxValue
                For Each P As Color In Palette
                    ' Squared RGB distance; on a tie the earlier palette colour stays, and Palette
                    ' needs at least one entry.
                    Dim D As Single = (Err(I) - P.R) ^ 2 + (Err(I + 1) - P.G) ^ 2 + (Err(I + 2) - P.B) ^ 2
                    If D < BestD Then
                        BestD = D
                        Best = P
                    End If
                Next
                Out.SetPixel(X, Y, Best)
                Dim E() As Single = {Err(I) - Best.R, Err(I + 1) - Best.G, Err(I + 2) - Best.B}
                ' E.g. a red error of 32 adds 14, 6, 10 and 2 to the four neighbours.
                Spread(Err, W, H, X + 1, Y, E, 7 / 16)
                Spread(Err, W, H, X - 1, Y + 1, E, 3 / 16)
                Spread(Err, W, H, X, Y + 1, E, 5 / 16)
                Spread(Err, W, H, X + 1, Y + 1, E, 1 / 16)
            Next
        Next
        Return Out
    End Function

    Private Shared Sub Spread(Err() As Single, W As Integer, H As Integer, X As Integer, Y As Integer, E() As Single, Part As Single)
        ' Targets lie only to the right or below, so only those edges are checked, and pixels
        ' already chosen never change.
        If X < 0 OrElse X >= W OrElse Y >= H Then Return
        For K As Integer = 0 To 2
            Err((Y * W + X) * 3 + K) += E(K) * Part
        Next
    End Sub

End Class
