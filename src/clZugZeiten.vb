''' <summary>
''' Read-only record of a single move: task number, move number, the raw time value and the Kugel_Nr
''' and KugelZiel integers, all fixed by the constructor. clTest keeps these records in its move
''' list, searches them by task and move number, and divides ZugZeit by 1000 when it formats the
''' time.
''' </summary>
Public Class clZugZeiten
    Private vau_nr As Integer
    Private vzug_nr As Integer
    Private vZugZeit As Integer
    Private vKugel_Nr As Integer
    Private vKugelZiel As Integer
    Public Sub New(ByVal au_nr As Integer, ByVal zug_nr As Integer, ByVal ZugZeit As Integer, ByVal Kugel_Nr As Integer, ByVal KugelZiel As Integer)
        vau_nr = au_nr
        vzug_nr = zug_nr

        vZugZeit = ZugZeit
        vKugel_Nr = Kugel_Nr
        vKugelZiel = KugelZiel

    End Sub
    Public ReadOnly Property Au_Nr() As Integer
        Get
            Return vau_nr
        End Get
    End Property
    Public ReadOnly Property Zug_Nr() As Integer
        Get
            Return vzug_nr
        End Get
    End Property
    ''' <summary>
    ''' Kept as the raw integer; the conversion to a two-decimal string with a comma happens in
    ''' clTest.
    ''' </summary>
    Public ReadOnly Property ZugZeit() As Integer
        Get
            Return vZugZeit
        End Get
    End Property
    Public ReadOnly Property KugelNr() As Integer
        Get
            Return vKugel_Nr
        End Get
    End Property
    Public ReadOnly Property KugelZiel() As Integer
        Get
            Return vKugelZiel
        End Get
    End Property
End Class
