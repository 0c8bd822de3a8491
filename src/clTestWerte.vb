''' <summary>
''' Stores the values for one task: counts, quality and time figures, a solved flag and a growing
''' text of move times. The solved flag is kept as the integer verg, either 1 or 0, and exposed both
''' as the Boolean isAufgabeGeloest and as the raw erg. The ..._String functions show their Single
''' values only for a solved task and return "-" otherwise. Au_Nr is fixed by the constructor and is
''' the key that the methods of clTest search by.
''' </summary>
Public Class clTestWerte
    Private vid As Integer
    Private vau_nr As Integer
    Private vn_min As Integer
    Private vn_erg As Integer
    Private vn_f1 As Integer
    Private vn_f2 As Integer
    ''' <summary>
    ''' Only ever 0 or 1, because apart from the constructors its only writer is the
    ''' isAufgabeGeloest setter.
    ''' </summary>
    Private verg As Integer
    Private vrs_q As Single
    Private vrs_zeit As Single
    Private vas_q As Single
    Private vas_zeit As Single
    Private vz_q As String
    Private vz_zeit As String
    Private vpr_q As String
    Private vpr_zeit As String
    Private vzugzeiten As String
    Public Sub New(ByVal au_nr As Integer, ByVal n_min As Integer)
        vau_nr = au_nr
        vn_min = n_min
        ' Both constructors start the task unsolved with an empty move-time text, so the ZugZeiten
        ' setter can append to it without a null check.
        verg = 0
        vzugzeiten = ""
    End Sub
    ''' <summary>
    ''' Also used by clTest.getTestWerte to build a placeholder entry with every count given
    ''' explicitly.
    ''' </summary>
    Public Sub New(ByVal au_nr As Integer, ByVal n_min As Integer, ByVal n_erg As Integer, ByVal n_f1 As Integer, ByVal n_f2 As Integer)
        vau_nr = au_nr
        vn_min = n_min
        vn_erg = n_erg
        vn_f1 = n_f1
        vn_f2 = n_f2
        verg = 0
        vzugzeiten = ""
    End Sub
    Public Property isAufgabeGeloest() As Boolean
        Get
            If verg = 1 Then
                Return True
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            If value Then
                verg = 1
            Else
                verg = 0
            End If
        End Set
    End Property
    Public ReadOnly Property erg() As Integer
        Get
            Return verg
        End Get
    End Property
    Public ReadOnly Property Au_Nr() As Integer
        Get
            Return vau_nr
        End Get
    End Property
    Public Property N_Min() As Integer
        Get
            Return vn_min
        End Get
        Set(ByVal value As Integer)
            vn_min = value
        End Set
    End Property
    Public Property N_Erg() As Integer
        Get
            Return vn_erg
        End Get
        Set(ByVal value As Integer)
            vn_erg = value
        End Set
    End Property
    Public Property N_F1() As Integer
        Get
            Return vn_f1
        End Get
        Set(ByVal value As Integer)
            vn_f1 = value
        End Set
    End Property
    Public Property N_F2() As Integer
        Get
            Return vn_f2
        End Get
        Set(ByVal value As Integer)
            vn_f2 = value
        End Set
    End Property
    Public Property RS_Q() As Single
        Get
            Return vrs_q
        End Get
        Set(ByVal value As Single)
            vrs_q = value
        End Set
    End Property
    Public Property AS_Q() As Single
        Get
            Return vas_q
        End Get
        Set(ByVal value As Single)
            vas_q = value
        End Set
    End Property
    Public Property Z_Q() As String
        Get
            Return vz_q
        End Get
        Set(ByVal value As String)
            vz_q = value
        End Set
    End Property
    Public Property PR_Q() As String
        Get
            Return vpr_q
        End Get
        Set(ByVal value As String)
            vpr_q = value
        End Set
    End Property
    Public Property RS_Zeit() As Single
        Get
            Return vrs_zeit
        End Get
        Set(ByVal value As Single)
            vrs_zeit = value
        End Set
    End Property
    Public Property AS_Zeit() As Single
        Get
            Return vas_zeit
        End Get
        Set(ByVal value As Single)
            vas_zeit = value
        End Set
    End Property
    Public Function RS_Q_String() As String
        If isAufgabeGeloest Then 'Nur wenn die Aufgabe geloest wurde wird ein Wert angezeigt
            ' Formats with two decimals and forces a comma separator; vrs_q = 1.5 gives "1,50". An
            ' unsolved task gives "-" whatever value is stored, and the three functions below
            ' follow the same rule.
            Return vrs_q.ToString("0.00").Replace(".", ",")
        End If
        Return "-"
    End Function
    Public Function AS_Q_String() As String
        If isAufgabeGeloest Then
            Return vas_q.ToString("0.00").Replace(".", ",")
        End If
        Return "-"
    End Function
    Public Function RS_Zeit_String() As String
        If isAufgabeGeloest Then
            Return vrs_zeit.ToString("0.00").Replace(".", ",")
        End If
        Return "-"
    End Function

    Public Function AS_Zeit_String() As String
        If isAufgabeGeloest Then
            Return vas_zeit.ToString("0.00").Replace(".", ",")
        End If
        Return "-"
    End Function
    Public Property Z_Zeit() As String
        Get
            Return vz_zeit
        End Get
        Set(ByVal value As String)
            vz_zeit = value
        End Set
    End Property
    Public Property PR_Zeit() As String
        Get
            Return vpr_zeit
        End Get
        Set(ByVal value As String)
            vpr_zeit = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning appends the value followed by two spaces instead of replacing it, and reading
    ''' trims the trailing spaces; assigning "1,23" and then "2,50" reads back as "1,23  2,50". Only
    ''' a new object starts with an empty text again.
    ''' </summary>
    Public Property ZugZeiten() As String
        Get
            Return vzugzeiten.Trim
        End Get
        Set(ByVal value As String)
            'Wenn ZugZeiten eine Fehlermeldung ist, muss die Liste noch ohne
            'Trennzeichen erweitert werden
            vzugzeiten = vzugzeiten & value & "  "
        End Set
    End Property
End Class
