''' <summary>
''' A combo box item: the text shown (Name), a number (Value) and a code (ItemData).
''' </summary>
Public Class CustomData
    Public Name As String
    Public Value As Integer
    Public ItemData As String

    Public Sub New(Name As String, Value As Integer, ItemData As String)
        Me.Name = Name
        Me.Value = Value
        Me.ItemData = ItemData
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
