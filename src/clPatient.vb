''' <summary>
''' Represents one patient with personal data and at most one current test, and stores both through
''' GetSetDbData, which each saving or deleting call opens and closes. A vId of −1 marks a patient
''' not yet stored: SavePatient inserts in that case and updates otherwise. SaveImpPatient instead
''' looks the patient up by name, first name and birth date first. Test-related members forward to
''' the held clTest without a null check, so addTest must run before results, tasks, times, status
''' or Id_Test are used. SaveTestErgebnisse and SaveImpPatient then write that test with its results
''' and move times under the current patient id.
''' </summary>
Public Class clPatient
    ''' <summary>
    ''' −1 means not yet stored; SavePatient and the constructors without an id rely on this
    ''' default.
    ''' </summary>
    Private vId As Integer = -1
    Private vName, vVorname, vGeburtsdatum As String
    Private vGeschlecht As Char
    Private vAusbildung, vDiagnose As String
    Private vId_Ausbildung, vId_Diagnose As Integer
    Private vAusbildungsJahre As Integer
    Private vIsDummyPatient As Boolean = False
    ''' <summary>
    ''' The single current test; addTest replaces it, and every forwarding member below dereferences
    ''' it.
    ''' </summary>
    Private vTest As clTest


    Public Sub New()
        vIsDummyPatient = False
        Me.vId = -1
    End Sub
    ''' <summary>
    ''' Constructors without an id keep vId at −1, so the first SavePatient inserts rather than
    ''' updates.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Vorname As String, ByVal Geschlecht As Char, ByVal Geburtsdatum As String, ByVal AusbildungsJahre As Integer)
        Me.vName = Name
        Me.vVorname = Vorname
        Me.vGeschlecht = Geschlecht
        Me.vGeburtsdatum = Geburtsdatum
        Me.vAusbildungsJahre = AusbildungsJahre
        Me.vIsDummyPatient = False
    End Sub
    Public Sub New(ByVal Name As String, ByVal Vorname As String, ByVal Geschlecht As Char, ByVal Geburtsdatum As String, ByVal AusbildungsJahre As Integer, ByVal Id_Ausbildung As Integer, ByVal Id_Diagnose As Integer)
        Me.vName = Name
        Me.vVorname = Vorname
        Me.vGeschlecht = Geschlecht
        Me.vGeburtsdatum = Geburtsdatum
        Me.vId_Ausbildung = Id_Ausbildung
        Me.vId_Diagnose = Id_Diagnose
        Me.vAusbildungsJahre = AusbildungsJahre
        Me.vIsDummyPatient = False
    End Sub

    ''' <summary>
    ''' Sets only the id; the other fields keep their defaults until assigned.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        Me.vId = id
        Me.vIsDummyPatient = False
    End Sub
    Public Sub New(ByVal id As Integer, ByVal Name As String, ByVal Vorname As String, ByVal Geburtsdatum As String)
        Me.vId = id
        Me.vName = Name
        Me.vVorname = Vorname
        Me.vGeburtsdatum = Geburtsdatum
        Me.vIsDummyPatient = False
    End Sub
    Public Sub New(ByVal id As Integer, ByVal Name As String, ByVal Vorname As String, ByVal Geschlecht As Char, ByVal Geburtsdatum As String, ByVal AusbildungsJahre As Integer, ByVal Id_Ausbildung As Integer, ByVal Id_Diagnose As Integer)
        Me.vId = id
        Me.vName = Name
        Me.vVorname = Vorname
        Me.vGeschlecht = Geschlecht
        Me.vGeburtsdatum = Geburtsdatum
        Me.vId_Ausbildung = Id_Ausbildung
        Me.vId_Diagnose = Id_Diagnose
        Me.vAusbildungsJahre = AusbildungsJahre
        Me.vIsDummyPatient = False
    End Sub

    ''' <summary>
    ''' Removes move times, test values and tests for this patient id before the patient row itself,
    ''' so the data that refers to the patient is removed first.
    ''' </summary>
    Public Sub Delete()
        Dim db As New Planungstest.GetSetDbData
        db.Open()
        db.deleteTestZeiten(Me.vId)
        db.deleteTestWerte(Me.vId)
        db.deleteTest(Me.vId)
        db.deletePatData(Me.vId)
        db.close()
    End Sub
    ''' <summary>
    ''' Scoped to the current test through the two-argument overloads, so the patient's other tests
    ''' remain; without a test, nothing is opened or deleted.
    ''' </summary>
    Public Sub DeleteTestDaten()
        Dim db As New Planungstest.GetSetDbData
        If Not Me.vTest Is Nothing Then
            db.Open()
            db.deleteTestZeiten(Me.vId, Me.vTest.id)
            db.deleteTestWerte(Me.vId, Me.vTest.id)
            db.deleteTest(Me.vId, Me.vTest.id)
            db.close()
        End If
    End Sub
    ''' <summary>
    ''' Replaces any previous test object, which discards the results and times it held in memory.
    ''' </summary>
    Public Sub addTest(ByVal TestDatum As String, ByVal AufgabenSerie As String, ByVal TestStatus As String)
        Me.vTest = New clTest(TestDatum, AufgabenSerie, TestStatus)
    End Sub
    Public Sub addTest(ByVal id_Test As Integer, ByVal TestDatum As String, ByVal AufgabenSerie As String, ByVal TestStatus As String)
        Me.vTest = New clTest(TestDatum, AufgabenSerie, TestStatus)
        Me.vTest.id = id_Test
    End Sub
    ''' <summary>
    ''' Writes the overall results onto the current test; the result and total counts are converted
    ''' to strings, and the other values are passed through as given.
    ''' </summary>
    Public Sub addErgebnisTest(ByVal vNMinGes As Integer, vNRichtigeGes As Integer, vNFehlerGes As Integer, vNErgGes As Integer, vQGes As String, vZRichtigeGes As String, vZFehlerGes As String, vZQGes As String, vPRRichtigeGes As String, vPRFehlerGes As String, vPRQGes As String)
        Me.vTest.NErgGes = vNErgGes.ToString
        Me.vTest.NMinGes = vNMinGes.ToString
        Me.vTest.QGes = vQGes
        Me.vTest.ZQGes = vZQGes
        Me.vTest.PRQGes = vPRQGes
        Me.vTest.NRichtigeGes = vNRichtigeGes
        Me.vTest.ZRichtigeGes = vZRichtigeGes
        Me.vTest.PRRichtigeGes = vPRRichtigeGes
        Me.vTest.NFehlerGes = vNFehlerGes
        Me.vTest.ZFehlerGes = vZFehlerGes
        Me.vTest.PRFehlerGes = vPRFehlerGes
    End Sub
    ''' <summary>
    ''' String variant that also sets the RS and AS quality, correct and error fields; every value
    ''' is stored as given, without parsing.
    ''' </summary>
    Public Sub addErgebnisTest(ByVal vNMinGes As String, ByVal vNErgGes As String, ByVal vNRichtigeGes As String, ByVal vNFehlerGes As String, ByVal vQGes As String, ByVal vRSQGes As String, ByVal vASQGes As String, ByVal vZQGes As String, ByVal vPRQGes As String, ByVal vRSRichtigeGes As String, vASRichtigeGes As String, vZRichtigeGes As String, vPRRichtigeGes As String, vRSFehlerGes As String, vASFehlerGes As String, vZFehlerGes As String, vPRFehlerGes As String)
        Me.vTest.NMinGes = vNMinGes
        Me.vTest.NErgGes = vNErgGes
        Me.vTest.NRichtigeGes = vNRichtigeGes
        Me.vTest.NFehlerGes = vNFehlerGes
        Me.vTest.QGes = vQGes

        Me.vTest.RSQGes = vRSQGes
        Me.vTest.ASQGes = vASQGes
        Me.vTest.ZQGes = vZQGes
        Me.vTest.PRQGes = vPRQGes

        Me.vTest.RSRichtigeGes = vRSRichtigeGes
        Me.vTest.ASRichtigeGes = vASRichtigeGes
        Me.vTest.ZRichtigeGes = vZRichtigeGes
        Me.vTest.PRRichtigeGes = vPRRichtigeGes

        Me.vTest.RSFehlerGes = vRSFehlerGes
        Me.vTest.ASFehlerGes = vASFehlerGes
        Me.vTest.ZFehlerGes = vZFehlerGes
        Me.vTest.PRFehlerGes = vPRFehlerGes
    End Sub

    Public Sub deleteAufgaben()
        Me.vTest.deleteAufgaben()
    End Sub

    ''' <summary>
    ''' These members pass through to the current test unchanged; they throw a
    ''' NullReferenceException if addTest has not run.
    ''' </summary>
    Public Sub addAufgabe(ByVal au_nr As Integer, ByVal n_min As Integer)
        Me.vTest.addAufgabe(au_nr, n_min)
    End Sub
    Public Sub addErgebnisAufgabe(ByVal au_nr As Integer, ByVal n_erg As Integer, ByVal n_f1 As Integer, ByVal n_f2 As Integer, ByVal isAufgabeGeloest As Boolean)
        Me.vTest.addErgebnisAufgabe(au_nr, n_erg, n_f1, n_f2, isAufgabeGeloest)
    End Sub
    Public Sub addQualitaetAufgabe(ByVal au_nr As Integer, ByVal rs_q_au As Single, ByVal as_q_au As Single, ByVal rs_zeit_au As Single, ByVal as_zeit_au As Single, ByVal z_q_au As String, ByVal z_zeit_au As String, ByVal pr_q_au As String, ByVal pr_zeit_au As String)
        Me.vTest.addQualitaetAufgabe(au_nr, rs_q_au, as_q_au, rs_zeit_au, as_zeit_au, z_q_au, z_zeit_au, pr_q_au, pr_zeit_au)
    End Sub
    Public Sub addZugZeiten(ByVal au_nr As Integer, ByVal zug_nr As Integer, ByVal ZugZeit As Integer, ByVal Kugel_Nr As Integer, ByVal ZugZiel As Integer)
        Me.vTest.addZeitenAufgabe(au_nr, zug_nr, ZugZeit, Kugel_Nr, ZugZiel)
    End Sub
    ''' <summary>
    ''' Looks up the stored values for task Au_Nr and returns their solved flag.
    ''' </summary>
    Public Function ist_Aufgabe_Geloest(ByVal Au_Nr As Integer) As Boolean
        Dim t As clTestWerte = Me.vTest.getTestWerte(Au_Nr)
        Return t.isAufgabeGeloest
    End Function

    Public Function getTest() As Planungstest.clTest
        Return Me.vTest
    End Function

    Public Property Id() As Integer
        Get
            Return Me.vId
        End Get
        Set(ByVal value As Integer)
            Me.vId = value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes the id of the current test, not of the patient.
    ''' </summary>
    Public Property Id_Test() As Integer
        Get
            Return Me.vTest.id
        End Get
        Set(ByVal value As Integer)
            Me.vTest.id = value
        End Set
    End Property
    Public Property isDummyPatient As Boolean
        Get
            Return Me.vIsDummyPatient
        End Get
        Set(ByVal value As Boolean)
            Me.vIsDummyPatient = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Me.vName
        End Get
        Set(ByVal value As String)
            Me.vName = value
        End Set
    End Property
    Public Property Vorname() As String
        Get
            Return Me.vVorname
        End Get
        Set(ByVal value As String)
            Me.vVorname = value
        End Set
    End Property
    Public Property Geburtsdatum() As String
        Get
            Return Me.vGeburtsdatum
        End Get
        Set(ByVal value As String)
            Me.vGeburtsdatum = value
        End Set
    End Property
    ''' <summary>
    ''' Converts the birth date string to Date, which throws if it cannot be parsed under the
    ''' current culture. It then measures age up to the test date or, when there is no test, up to
    ''' now.
    ''' </summary>
    Public ReadOnly Property LebensAlterBeiTestDurchführung As Integer
        Get
            Dim geb As Date = vGeburtsdatum
            Dim age As Integer = 0
            Dim TestDatum As Date
            If Not Me.vTest Is Nothing Then
                TestDatum = Me.vTest.TestDatum
                age = Planungstest.ExactAge(geb, TestDatum)
            Else
                TestDatum = Now
                age = Planungstest.ExactAge(Me.Geburtsdatum, Now)
            End If
            Return age
        End Get
    End Property
    Public Property Geschlecht() As Char
        Get
            Return Me.vGeschlecht
        End Get
        Set(ByVal value As Char)
            Me.vGeschlecht = value
        End Set
    End Property
    Public Property Id_Ausbildung() As Integer
        Get
            Return Me.vId_Ausbildung
        End Get
        Set(ByVal value As Integer)
            Me.vId_Ausbildung = value
        End Set
    End Property
    Public Property Ausbildung() As String
        Get
            Return Me.vAusbildung
        End Get
        Set(ByVal value As String)
            Me.vAusbildung = value
        End Set
    End Property
    Public Property Id_Diagnose() As Integer
        Get
            Return Me.vId_Diagnose
        End Get
        Set(ByVal value As Integer)
            Me.vId_Diagnose = value
        End Set
    End Property
    Public Property Diagnose() As String
        Get
            Return Me.vDiagnose
        End Get
        Set(ByVal value As String)
            Me.vDiagnose = value
        End Set
    End Property
    Public Property AusbildungsJahre() As Integer
        Get
            Return Me.vAusbildungsJahre
        End Get
        Set(ByVal value As Integer)
            Me.vAusbildungsJahre = Value
        End Set
    End Property
    ''' <summary>
    ''' Shows 0 years as "-".
    ''' </summary>
    Public ReadOnly Property AusbildungsJahreStr As String
        Get
            If Me.vAusbildungsJahre = 0 Then
                Return "-"
            Else
                Return vAusbildungsJahre.ToString
            End If
        End Get
    End Property
    Public ReadOnly Property AufgabenSerie As Char
        Get
            Return Me.vTest.AufgabenSerie
        End Get
    End Property
    Public Sub Set_StartZeitpunkt(ByVal TestStartZeitpunkt As String)
        Me.vTest.TestStartZeitpunkt = TestStartZeitpunkt
    End Sub
    Public Sub Set_EndZeitpunkt(ByVal TestEndZeitpunkt As String)
        Me.vTest.TestEndZeitpunkt = TestEndZeitpunkt
    End Sub
    Public Sub Set_Status(ByVal Status As String)
        Me.vTest.Status = Status
    End Sub
    ''' <summary>
    ''' Saves only when the name is non-empty; Nothing also compares equal to "" in VB. Otherwise it
    ''' returns False without touching the database. A new patient takes the id returned by
    ''' insertPatData. A returned −1 is reported as failure and leaves vId at −1, so the next call
    ''' tries to insert again.
    ''' </summary>
    Public Function SavePatient() As Boolean
        Dim retVal As Boolean = False
        If Not Me.vName = "" Then
            Dim db As New GetSetDbData
            db.Open()
            If Me.vId = -1 Then
                Me.vId = db.insertPatData(Me.vName, Me.vVorname, Me.vGeschlecht, Me.vGeburtsdatum, Me.vAusbildungsJahre, Me.vId_Ausbildung, Me.vId_Diagnose)
                If Me.vId = -1 Then
                    retVal = False
                Else
                    retVal = True
                End If
            Else
                retVal = db.updatePatData(Me.vId, Me.vName, Me.vVorname, Me.vGeschlecht, Me.vGeburtsdatum, Me.vAusbildungsJahre, Me.vId_Ausbildung, Me.vId_Diagnose)
            End If
            db.close()
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Import save. Education and diagnosis texts are first resolved to ids. Then an existing
    ''' patient matching name, first name and birth date is updated, or a new one is inserted. Only
    ''' after that succeeds is the test written, with all results and move times and their task
    ''' numbers unchanged. Any exception yields False, and Finally closes the connection in every
    ''' case.
    ''' </summary>
    Public Function SaveImpPatient() As Boolean
        Dim db As New GetSetDbData
        Dim retVal As Boolean = False
        Dim i As Integer
        Dim idTest As Integer = -1

        Try
            db.Open()

            Me.vId_Ausbildung = db.getIdAusbildung(Me.vAusbildung)
            Me.vId_Diagnose = db.getIdDiagnose(Me.vDiagnose)

            Me.vId = db.getIdPatient(Me.vName, Me.vVorname, Me.vGeburtsdatum)
            ' Any id above 0 counts as found; otherwise the patient is inserted.
            If Me.vId > 0 Then
                retVal = db.updatePatData(Me.vId, Me.vName, Me.vVorname, Me.vGeschlecht, Me.vGeburtsdatum, Me.vAusbildungsJahre, Me.vId_Ausbildung, Me.vId_Diagnose)
            Else
                Me.vId = db.insertPatData(Me.vName, Me.vVorname, Me.vGeschlecht, Me.vGeburtsdatum, Me.vAusbildungsJahre, Me.vId_Ausbildung, Me.vId_Diagnose)
                If Me.vId = -1 Then
                    retVal = False
                Else
                    retVal = True
                End If
            End If
            If retVal And (Not Me.vTest Is Nothing) Then

                idTest = db.insertTest(Me.vId, Me.vTest.AufgabenSerie, Me.vTest.TestDatum, Me.vTest.TestStartZeitpunkt, Me.vTest.TestEndZeitpunkt, Me.vTest.Status, Me.vTest.TestStatus)

                ' Each result and move time is linked to the new test id returned by insertTest.
                For i = 0 To Me.vTest.TestErgebnisse.Count - 1
                    Dim erg As clTestWerte = Me.vTest.TestErgebnisse(i)
                    db.insertTestWerte(Me.vId, idTest, erg.Au_Nr, erg.N_Min, erg.N_Erg, erg.N_F1, erg.N_F2, erg.erg)
                Next

                For i = 0 To Me.vTest.ZugZeiten.Count - 1
                    Dim zz As clZugZeiten = Me.vTest.ZugZeiten(i)
                    db.insertTestZeiten(Me.vId, idTest, zz.Au_Nr, zz.Zug_Nr, zz.ZugZeit, zz.KugelNr, zz.KugelZiel)
                Next
                retVal = True
            End If
        Catch ex As Exception
            retVal = False
        Finally
            db.close()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Writes the current test under vId and returns no result; without a test, nothing happens.
    ''' </summary>
    Public Sub SaveTestErgebnisse()
        Dim idTest As Integer = -1
        If Not Me.vTest Is Nothing Then
            Dim db As New GetSetDbData
            db.Open()
            idTest = db.insertTest(Me.vId, Me.vTest.AufgabenSerie, Me.vTest.TestDatum, Me.vTest.TestStartZeitpunkt, Me.vTest.TestEndZeitpunkt, Me.vTest.Status, Me.vTest.TestStatus)
            Dim i As Integer
            For i = 0 To Me.vTest.TestErgebnisse.Count - 1
                Dim erg As clTestWerte = Me.vTest.TestErgebnisse(i)
                If erg.Au_Nr > 2 Then  'auslassen der Tutorial Aufgaben 1 und 2
                    ' Task numbers are shifted down by two, so task 3 is stored as 1 and task 4 as
                    ' 2.
                    db.insertTestWerte(Me.vId, idTest, erg.Au_Nr - 2, erg.N_Min, erg.N_Erg, erg.N_F1, erg.N_F2, erg.erg)
                End If
            Next
            ' Move times use the same skip and shift, which keeps them aligned with the stored
            ' task numbers.
            For i = 0 To Me.vTest.ZugZeiten.Count - 1
                Dim zz As clZugZeiten = Me.vTest.ZugZeiten(i)
                If zz.Au_Nr > 2 Then  'auslassen der Tutorial Aufgaben 1 und 2
                    db.insertTestZeiten(Me.vId, idTest, zz.Au_Nr - 2, zz.Zug_Nr, zz.ZugZeit, zz.KugelNr, zz.KugelZiel)
                End If
            Next
            db.close()
        End If
    End Sub


End Class
