''' <summary>
''' Holds a filled circle of one colour and radius. It is either drawn straight onto a Graphics,
''' centred at a given point, or drawn once at construction into a bitmap with a transparent
''' background. Both constructors create the brush before calling createKugelBmp, which paints with
''' it.
''' </summary>
Public Class clKugel
    Private vNr As Integer
    Private vFarbe As Color
    Private vRadius As Integer
    Private vKugelBmp As Bitmap
    Private vBrush As SolidBrush

    Public Sub New(ByVal nr As Integer, ByVal Farbe As String, ByVal Radius As Integer)
        vNr = nr
        If Farbe = "rot" Then
            vFarbe = Color.Red
        ElseIf Farbe = "blau" Then
            vFarbe = color.Blue
        ElseIf Farbe = "gelb" Then
            vFarbe = Color.Yellow
        End If

        vRadius = Radius
        vBrush = New SolidBrush(vFarbe)
        createKugelBmp()
    End Sub

    Public Sub New(ByVal Farbe As Color, ByVal Radius As Integer, ByVal Position As Point)

        vFarbe = Farbe
        vRadius = Radius
        vBrush = New SolidBrush(vFarbe)
        createKugelBmp()
    End Sub

    Public ReadOnly Property KugelNr As Integer
        Get
            KugelNr = vNr
        End Get
    End Property

    Public ReadOnly Property radius As Integer
        Get
            radius = vRadius
        End Get
    End Property

    Public ReadOnly Property KugelBmp As Bitmap
        Get
            KugelBmp = vKugelBmp
        End Get

    End Property

    Public Sub paint(ByVal g As Graphics, ByVal PosX As Integer, ByVal PosY As Integer)
        g.FillEllipse(vBrush, PosX - vRadius, PosY - vRadius, vRadius * 2, vRadius * 2)
    End Sub

    Private Sub createKugelBmp()
        ' The bitmap is two pixels wider than the diameter and the circle starts at 1, leaving a
        ' one-pixel margin. A radius of 10 gives a 22 by 22 bitmap with the circle spanning 1 to
        ' 21.
        vKugelBmp = New Bitmap(vRadius * 2 + 2, vRadius * 2 + 2)
        vKugelBmp.MakeTransparent()
        Dim g As System.Drawing.Graphics

        g = System.Drawing.Graphics.FromImage(vKugelBmp)
        g.FillEllipse(vBrush, 1, 1, vRadius * 2, vRadius * 2)
        g.Dispose()
    End Sub

End Class
