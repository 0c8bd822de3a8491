''' <summary>
''' Plain holder pairing a Typ string and a Value string with an id.
''' </summary>
Public Class scrTypeValue
    Public Typ As String
    Public Value As String
    Public id As Integer


End Class
