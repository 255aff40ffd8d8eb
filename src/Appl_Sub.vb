Imports System.Text.RegularExpressions

''' <summary>A point of a G-code line; -1 marks a word that is absent.</summary>
Public Structure GCPoint
    Dim X As Single
    Dim Y As Single
    Dim S As Integer
    Dim F As Integer
    Dim Z As Integer
    Dim GMode As Integer
End Structure

''' <summary>Direction of a move, Sx/Dx left/right, Lo/Hi low/high.</summary>
Public Enum Direction
    None = 0
    SxDx
    DxSx
    LoHi
    HiLo
    SxLoDxHi
    SxHiDxLo
    DxHiSxLo
    DxLoSxHi
End Enum

Public Module Appl_Sub

    ''' <summary>Removes surrounding spaces, tabs and line ends.</summary>
    Public Function Strip(Line As String) As String
        Return Line.Trim(" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf)
    End Function

    ''' <summary>A number written with a decimal comma gets a decimal point.</summary>
    Public Function Normalize(Number As String) As String
        Return Number.Replace(",", ".")
    End Function

    ''' <summary>
    ''' The area (in mm) that the G0/G1 moves of Code reach, and the lowest and highest S found.
    ''' </summary>
    Public Function FindDrawArea(Code As List(Of String)) As ApplConst.GCodeLimit
        Dim Ret As ApplConst.GCodeLimit
        Dim MinX, MinY As Single, MaxX, MaxY As Single
        Dim X, Y As Single, First As Boolean = True
        Ret.Power = New Integer() {Integer.MaxValue, 0}
        For Each Line As String In Code
            Dim L As String = Line.ToUpper
            If L.StartsWith(";") OrElse L.StartsWith("(") Then Continue For
            Dim M As Match = Regex.Match(L, "S(\d+)")
            If M.Success Then
                Ret.Power(0) = Math.Min(Ret.Power(0), CInt(M.Groups(1).Value))
                Ret.Power(1) = Math.Max(Ret.Power(1), CInt(M.Groups(1).Value))
            End If
            If Regex.IsMatch(L, "^\s*G0?[01](\D|$)") Then
                M = Regex.Match(L, "X(-?[\d.]+)")
                If M.Success Then X = Val(M.Groups(1).Value)
                M = Regex.Match(L, "Y(-?[\d.]+)")
                If M.Success Then Y = Val(M.Groups(1).Value)
                If First Then
                    MinX = X
                    MaxX = X
                    MinY = Y
                    MaxY = Y
                    First = False
                End If
                MinX = Math.Min(MinX, X)
                MaxX = Math.Max(MaxX, X)
                MinY = Math.Min(MinY, Y)
                MaxY = Math.Max(MaxY, Y)
            End If
        Next
        If Ret.Power(0) = Integer.MaxValue Then Ret.Power(0) = 0
        Ret.Area = New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
        Return Ret
    End Function

End Module
