''' <summary>
''' Four integer constants, 1 to 4, each naming one canvas.
''' </summary>
Public Class typSpielflaeche
	Public Const canvasSpiel As Integer = 1
	Public Const canvasZiel As Integer = 2
	Public Const canvasShowSpiel As Integer = 3
	Public Const canvasShowZiel As Integer = 4

End Class
