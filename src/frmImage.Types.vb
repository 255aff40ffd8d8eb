' Nested types for frmImage: VectorType holds a linked list of VectPoint entries with coordinates,
' a colour, a byte and a Last flag. Transition encodes a direction as -1, 0 or 1.
#Region "Imports"
Imports System.Collections.Generic
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Net.Sockets
Imports System.Drawing.Drawing2D

#End Region


Partial Public Class frmImage
    Inherits System.Windows.Forms.Form
#Region "Variabili"

    Structure VectPoint
        Dim X As Integer
        Dim Y As Integer
        Dim C As System.Drawing.Color
        Dim G As Byte
        Dim Last As Boolean
    End Structure
    Structure VectorType
        Dim Point As LinkedList(Of VectPoint)
        Dim service As Integer
    End Structure

    Private Enum Transition
        BW = -1
        NO = 0
        WB = 1
    End Enum
    Private Enum Rotations
        Rot0 = 0
        Rot90 = 90
        Rot180 = 180
        Rot270 = 270
        ''' <summary>
        ''' Rot360 has the same value as Rot0, so the two compare as equal.
        ''' </summary>
        Rot360 = 0
    End Enum

#End Region

End Class
