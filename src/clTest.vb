''' <summary>
''' Holds one test session: header data passed to the constructor, a list of per-task clTestWerte
''' entries in vTestWerte, a flat list of clZugZeiten move records in vZugZeiten, and overall totals
''' kept as strings. addAufgabe must create a task entry before addErgebnisAufgabe,
''' addQualitaetAufgabe or addErfolgAufgabe can change it, because those look the task up by number
''' and do nothing when it is absent. addZeitenAufgabe records each move in vZugZeiten and also
''' appends its formatted time to the matching task's ZugZeiten text. getTestWerte and getZugZeit
''' read values back by task number (and move number), and deleteAufgaben empties both lists while
''' leaving the header values in place.
''' </summary>
Public Class clTest
    Private vid As Integer = 0
    Private vTestDatum As String
    Private vTestStartZeitpunkt As String
    Private vTestEndZeitpunkt As String
    Private vTestStatus As String
    Private vStatus As String
    ''' <summary>
    ''' Holds a single character; the constructor keeps only the first character of the string it is
    ''' given.
    ''' </summary>
    Private vAufgabenSerie As Char
    ''' <summary>
    ''' Each item is expected to be a clTestWerte; every method here casts items with CType, so an
    ''' item of another type makes those methods throw.
    ''' </summary>
    Private vTestWerte As ArrayList
    ''' <summary>
    ''' Every move record added by addZeitenAufgabe, in arrival order and possibly several per task;
    ''' getZugZeit searches it by task and move number.
    ''' </summary>
    Private vZugZeiten As ArrayList
    Private vRSQGes As String
    Private vASQGes As String
    Private vQGes As String
    Private vZQGes As String
    Private vPRQGes As String
    Private vRSRichtigeGes As String
    Private vASRichtigeGes As String
    Private vNRichtigeGes As String
    Private vZRichtigeGes As String
    Private vPRRichtigeGes As String
    Private vRSFehlerGes As String
    Private vASFehlerGes As String
    Private vNFehlerGes As String
    Private vZFehlerGes As String
    Private vPRFehlerGes As String
    Private vNMinGes As String
    Private vNErgGes As String
    Public Sub New(ByVal TestDatum As String, ByVal AufgabenSerie As String, ByVal TestStatus As String)
        vTestDatum = TestDatum
        ' CChar on a string keeps only its first character, so a longer series string is cut to
        ' one letter.
        vAufgabenSerie = CChar(AufgabenSerie)
        vTestStatus = TestStatus
        ' Both lists start empty, so the add and lookup methods can loop over them without null
        ' checks.
        vTestWerte = New ArrayList
        vZugZeiten = New ArrayList
    End Sub
    Public Property id() As Integer
        Get
            Return vid
        End Get
        Set(ByVal value As Integer)
            vid = value
        End Set
    End Property
    Public Property AufgabenSerie() As Char
        Get
            Return vAufgabenSerie
        End Get
        Set(ByVal value As Char)
            vAufgabenSerie = value
        End Set
    End Property
    Public Property TestDatum() As String
        Get
            Return vTestDatum
        End Get
        Set(ByVal value As String)
            vTestDatum = value
        End Set
    End Property
    Public ReadOnly Property TestDatumTag() As String
        Get
            ' Takes the first ten characters with no fallback, unlike TestDatumZeit, so a null
            ' TestDatum or one shorter than ten characters throws here.
            Return vTestDatum.Substring(0, 10)
        End Get
    End Property
    Public ReadOnly Property TestDatumZeit() As String
        Get
            Dim vZeit As String

            ' Takes five characters from index 11; if TestDatum is null or shorter than 16
            ' characters, Substring throws and the fixed value "12:00" is returned instead.
            Try
                vZeit = vTestDatum.Substring(11, 5)
            Catch ex As Exception
                vZeit = "12:00"
            End Try
            Return vZeit
        End Get
    End Property
    Public Property TestStartZeitpunkt() As String
        Get
            ' The setter stores the full string but the getter returns only the eight characters
            ' from index 11, so reading before a value is set, or when the stored string has fewer
            ' than 19 characters, throws.
            Return vTestStartZeitpunkt.Substring(11, 8)
        End Get
        Set(ByVal value As String)
            vTestStartZeitpunkt = value
        End Set
    End Property
    Public Property TestEndZeitpunkt() As String
        Get
            ' Same slicing as TestStartZeitpunkt: eight characters from index 11, with no
            ' fallback.
            Return vTestEndZeitpunkt.Substring(11, 8)
        End Get
        Set(ByVal value As String)
            vTestEndZeitpunkt = value
        End Set
    End Property
    ''' <summary>
    ''' Independent of TestStatus; the constructor sets only TestStatus, so Status stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Public Property Status() As String
        Get
            Return vStatus
        End Get
        Set(ByVal value As String)
            vStatus = value
        End Set
    End Property
    Public Property TestStatus() As String
        Get
            Return vTestStatus
        End Get
        Set(ByVal value As String)
            vTestStatus = value
        End Set
    End Property
#Region "Quantität und Qualität"
    ''' <summary>
    ''' The totals in this region are held as strings exactly as assigned; nothing in this class
    ''' computes or checks them.
    ''' </summary>
    Public Property QGes() As String
        Get
            Return vQGes
        End Get
        Set(ByVal value As String)
            vQGes = value
        End Set
    End Property
    Public Property RSQGes() As String
        Get
            Return vRSQGes
        End Get
        Set(ByVal value As String)
            vRSQGes = value
        End Set
    End Property
    Public Property ASQGes() As String
        Get
            Return vASQGes
        End Get
        Set(ByVal value As String)
            vASQGes = value
        End Set
    End Property
    Public Property ZQGes() As String
        Get
            Return vZQGes
        End Get
        Set(ByVal value As String)
            vZQGes = value
        End Set
    End Property
    Public Property PRQGes() As String
        Get
            Return vPRQGes
        End Get
        Set(ByVal value As String)
            vPRQGes = value
        End Set
    End Property
    '-----------------------------
    Public Property RSRichtigeGes() As String
        Get
            Return vRSRichtigeGes
        End Get
        Set(ByVal value As String)
            vRSRichtigeGes = value
        End Set
    End Property
    Public Property ASRichtigeGes() As String
        Get
            Return vASRichtigeGes
        End Get
        Set(ByVal value As String)
            vASRichtigeGes = value
        End Set
    End Property
    Public Property NRichtigeGes() As String
        Get
            Return vNRichtigeGes
        End Get
        Set(ByVal value As String)
            vNRichtigeGes = value
        End Set
    End Property
    Public Property ZRichtigeGes() As String
        Get
            Return vZRichtigeGes
        End Get
        Set(ByVal value As String)
            vZRichtigeGes = value
        End Set
    End Property
    Public Property PRRichtigeGes() As String
        Get
            Return vPRRichtigeGes
        End Get
        Set(ByVal value As String)
            vPRRichtigeGes = value
        End Set
    End Property
    '-----------------------------
    Public Property RSFehlerGes() As String
        Get
            Return vRSFehlerGes
        End Get
        Set(ByVal value As String)
            vRSFehlerGes = value
        End Set
    End Property
    Public Property ASFehlerGes() As String
        Get
            Return vASFehlerGes
        End Get
        Set(ByVal value As String)
            vASFehlerGes = value
        End Set
    End Property
    Public Property NFehlerGes() As String
        Get
            Return vNFehlerGes
        End Get
        Set(ByVal value As String)
            vNFehlerGes = value
        End Set
    End Property
    Public Property ZFehlerGes() As String
        Get
            Return vZFehlerGes
        End Get
        Set(ByVal value As String)
            vZFehlerGes = value
        End Set
    End Property
    Public Property PRFehlerGes() As String
        Get
            Return vPRFehlerGes
        End Get
        Set(ByVal value As String)
            vPRFehlerGes = value
        End Set
    End Property
    '-----------------------------
    Public Property NMinGes() As String
        Get
            Return vNMinGes
        End Get
        Set(ByVal value As String)
            vNMinGes = value
        End Set
    End Property
    Public Property NErgGes() As String
        Get
            Return vNErgGes
        End Get
        Set(ByVal value As String)
            vNErgGes = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Returns the live list rather than a copy, so callers that add or remove items change what
    ''' the add and lookup methods see; assigning replaces the list they all work on.
    ''' </summary>
    Public Property TestErgebnisse() As ArrayList
        Get
            Return vTestWerte
        End Get
        Set(ByVal value As ArrayList)
            vTestWerte = value
        End Set
    End Property
    Public Property ZugZeiten() As ArrayList
        Get
            Return vZugZeiten
        End Get
        Set(ByVal value As ArrayList)
            vZugZeiten = value
        End Set
    End Property
    ''' <summary>
    ''' Clears the task and move lists of this object only; entries added afterwards start from
    ''' scratch, while the header and total properties keep their values.
    ''' </summary>
    Public Sub deleteAufgaben()
        vTestWerte.Clear()
        vZugZeiten.Clear()
    End Sub
    ''' <summary>
    ''' Inserts or updates: if a task with au_nr is already listed, only its N_Min is replaced and
    ''' the method returns at once, so adding through here never creates two entries with the same
    ''' number. Example: addAufgabe(3, 5) followed by addAufgabe(3, 7) leaves one entry for task 3
    ''' with N_Min 7.
    ''' </summary>
    Public Sub addAufgabe(ByVal au_nr As Integer, ByVal n_min As Integer)
        Dim neueAufgabe As Boolean = False
        Dim vTestWert As clTestWerte
        For i As Integer = 0 To vTestWerte.Count - 1
            vTestWert = CType(vTestWerte(i), clTestWerte)

            If vTestWert.Au_Nr = au_nr Then
                vTestWert.N_Min = n_min
                neueAufgabe = True
                Exit Sub
            End If
        Next
        If Not neueAufgabe Then
            ' Reached only when no existing entry matched; the new entry starts unsolved with an
            ' empty move-time text.
            vTestWert = New clTestWerte(au_nr, n_min)
            vTestWerte.Add(vTestWert)
        End If
    End Sub
    Public Sub addErgebnisAufgabe(ByVal au_nr As Integer, ByVal n_erg As Integer, ByVal n_f1 As Integer, ByVal n_f2 As Integer, ByVal isAufgabeGeloest As Boolean)
        'Wg. Ändern in der Nachkontrolle
        ' Only updates a task already added with addAufgabe; an unknown task number is silently
        ' ignored.
        For i As Integer = 0 To vTestWerte.Count - 1
            Dim myTestWert As clTestWerte = CType(vTestWerte(i), clTestWerte)
            If myTestWert.Au_Nr = au_nr Then
                myTestWert.N_Erg = n_erg
                myTestWert.N_F1 = n_f1
                myTestWert.N_F2 = n_f2
                ' Goes through the property setter, which stores 1 or 0 in erg; getTestWerte later
                ' treats erg = 0 as an unsolved task.
                myTestWert.isAufgabeGeloest = isAufgabeGeloest
                Exit For
            End If
        Next

    End Sub
    Public Sub addQualitaetAufgabe(ByVal au_nr As Integer, ByVal rs_q_au As Single, ByVal as_q_au As Single, ByVal rs_zeit_au As Single, ByVal as_zeit_au As Single, ByVal z_q_au As String, ByVal z_zeit_au As String, ByVal pr_q_au As String, ByVal pr_zeit_au As String)
        'Wg. Ändern in der Nachkontrolle
        ' Like addErgebnisAufgabe, nothing happens when no task with this number exists.
        For i As Integer = 0 To vTestWerte.Count - 1
            Dim myTestWert As clTestWerte = CType(vTestWerte(i), clTestWerte)
            If myTestWert.Au_Nr = au_nr Then
                ' The first four values arrive as Single, while the Z and PR values arrive as
                ' strings and are stored unchanged; only the first entry with this number is
                ' updated.
                myTestWert.RS_Q = rs_q_au
                myTestWert.AS_Q = as_q_au
                myTestWert.RS_Zeit = rs_zeit_au
                myTestWert.AS_Zeit = as_zeit_au
                myTestWert.Z_Q = z_q_au
                myTestWert.Z_Zeit = z_zeit_au
                myTestWert.PR_Q = pr_q_au
                myTestWert.PR_Zeit = pr_zeit_au
                Exit For
            End If
        Next


    End Sub
    ''' <summary>
    ''' Changes only the solved flag of the first entry with this number; an unknown number is
    ''' ignored.
    ''' </summary>
    Public Sub addErfolgAufgabe(ByVal au_nr As Integer, ByVal isAufgabeGeloest As Boolean)
        'Wg. Ändern in der Nachkontrolle
        For i As Integer = 0 To vTestWerte.Count - 1
            Dim myTestWert As clTestWerte = CType(vTestWerte(i), clTestWerte)
            If myTestWert.Au_Nr = au_nr Then
                myTestWert.isAufgabeGeloest = isAufgabeGeloest
                Exit For
            End If
        Next
    End Sub
    Public Sub addZeitenAufgabe(ByVal au_nr As Integer, ByVal zug_nr As Integer, ByVal ZugZeit As Integer, ByVal Kugel_Nr As Integer, ByVal KugelZiel As Integer)
        ' The move record is built and added whether or not the task exists, so vZugZeiten can
        ' hold moves for tasks that are not in vTestWerte.
        Dim myZugZeiten As clZugZeiten = New clZugZeiten(au_nr, zug_nr, ZugZeit, Kugel_Nr, KugelZiel)

        For i As Integer = 0 To vTestWerte.Count - 1
            If CType(vTestWerte(i), clTestWerte).Au_Nr = au_nr Then
                ' Dividing the integer by 1000 gives a Double, which is formatted with two
                ' decimals and given a comma separator whatever the current culture; ZugZeit 1234
                ' becomes "1,23". Because the ZugZeiten setter appends rather than replaces,
                ' successive moves build a text such as "1,23  2,50".
                CType(vTestWerte(i), clTestWerte).ZugZeiten = (ZugZeit / 1000).ToString("0.00").Replace(".", ",")
                Exit For
            End If
        Next
        vZugZeiten.Add(myZugZeiten)

    End Sub
    ''' <summary>
    ''' Finds the first entry for au_nr and returns the stored object itself, so the marking below
    ''' changes the list entry. If the task is unsolved (erg 0) and its ZugZeiten text does not yet
    ''' contain Status_AufgabeAbbruch, that value is appended once; later calls find it there and
    ''' add nothing more.
    ''' </summary>
    Public Function getTestWerte(ByVal au_nr As Integer) As clTestWerte
        Dim myTestWerte As clTestWerte = Nothing
        For i As Integer = 0 To vTestWerte.Count - 1
            If CType(vTestWerte(i), clTestWerte).Au_Nr = au_nr Then
                myTestWerte = CType(vTestWerte(i), clTestWerte)
                If myTestWerte.erg = 0 And myTestWerte.ZugZeiten.IndexOf(Status_AufgabeAbbruch) < 0 Then
                    'Wenn die Aufgabe abgebrochen wurde, darf der Text nicht überschrieben werden
                    myTestWerte.ZugZeiten = Status_AufgabeAbbruch
                End If
                Exit For
            End If
        Next
        ' When no entry exists, a placeholder with zero counts, marked unsolved and with
        ' Status_AufgabeAbbruch as its text, is returned; it is not added to vTestWerte, so each
        ' such call builds a fresh object.
        If myTestWerte Is Nothing Then
            myTestWerte = New clTestWerte(au_nr, 0, 0, 0, 0)
            myTestWerte.isAufgabeGeloest = False
            myTestWerte.ZugZeiten = Status_AufgabeAbbruch

        End If
        Return myTestWerte
    End Function
    ''' <summary>
    ''' Returns the time of the first move matching both numbers, formatted as in addZeitenAufgabe
    ''' (2500 becomes "2,50"), or an empty string when no move matches.
    ''' </summary>
    Public Function getZugZeit(ByVal au_nr As Integer, ByVal zug_Nr As Integer) As String
        Dim ZeitString As String = ""
        For i As Integer = 0 To vZugZeiten.Count - 1
            If CType(vZugZeiten(i), clZugZeiten).Au_Nr = au_nr And CType(vZugZeiten(i), clZugZeiten).Zug_Nr = zug_Nr Then
                ZeitString = (CType(vZugZeiten(i), clZugZeiten).ZugZeit / 1000).ToString("0.00").Replace(".", ",")
                Exit For
            End If
        Next
        Return ZeitString

    End Function
End Class
