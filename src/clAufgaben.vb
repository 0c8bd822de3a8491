''' <summary>
''' Keeps a list of tasks (Aufgaben), each with a serie letter, a number, a zuege count and a start
''' and target clPosition. loadAufgaben fills the list from the table returned by
''' GetSetDbData.loadAufgabenLst, and the read-only properties then search it linearly by serie and
''' number. Tasks of serie "U" are practice tasks, which AnzahlAufgaben and Aufgabe can count or
''' number ahead of a serie's own tasks. AnzahlAufgaben overwrites the field vAufg as scratch state.
''' </summary>
Public Class clAufgaben
    ''' <summary>
    ''' One task as loadAufgaben builds it; a New stcAufgabe with nothing set is what the lookups
    ''' hand back when no task matches, so its positions are Nothing.
    ''' </summary>
    Public Structure stcAufgabe
        Dim serie As Char
        Dim aunr As Integer
        Dim zuege As Integer
        Dim StartPosition As clPosition
        Dim ZielPosition As clPosition
    End Structure

    ''' <summary>
    ''' Scratch copy reused on each pass of AnzahlAufgaben; after a call it just holds the last list
    ''' entry.
    ''' </summary>
    Private vAufg As stcAufgabe
    ''' <summary>
    ''' stcAufgabe values in the order loadAufgaben adds them.
    ''' </summary>
    Private vAufgLst As New ArrayList

    ''' <summary>
    ''' Counts by a linear scan; with 3 tasks of "A" and 2 of "U", ("A") gives 5 and ("A", False)
    ''' gives 3. As the default property it lets the object be indexed directly, as x("A").
    ''' </summary>
    Default Public ReadOnly Property AnzahlAufgaben(ByVal Serie As Char, Optional ByVal mitUebungsAufgaben As Boolean = True) As Integer
        Get
            Dim i As Integer
            Dim rtn As Integer = 0
            For i = 0 To vAufgLst.Count - 1
                vAufg = vAufgLst.Item(i)
                If vAufg.serie = Serie Then
                    rtn += 1
                End If
                If mitUebungsAufgaben And vAufg.serie = "U" Then
                    rtn += 1
                End If
            Next
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' With practice tasks, AuNr runs across both lists: with 2 practice tasks, 1 and 2 are "U"
    ''' tasks and 3 is task 1 of Serie. Without them, AuNr is the serie's own number. A number that
    ''' no task has gives an empty task.
    ''' </summary>
    Public ReadOnly Property Aufgabe(ByVal Serie As Char, ByVal AuNr As Integer, Optional ByVal mitUebungsAufgaben As Boolean = True) As stcAufgabe
        Get
            Dim i As Integer
            Dim AuNrTemp As Integer
            Dim rtn As New stcAufgabe
            AuNrTemp = AuNr
            ' The practice count is taken with False so that only "U" tasks are counted; with 2 of
            ' them, AuNr 2 selects "U" task 2.
            If mitUebungsAufgaben AndAlso AuNrTemp <= AnzahlAufgaben("U", False) Then
                For i = 0 To vAufgLst.Count - 1
                    rtn = vAufgLst.Item(i)
                    If rtn.serie = "U" And rtn.aunr = AuNrTemp Then Exit For
                Next
            Else
                ' Shifts past the practice tasks: with 2 of them, AuNr 5 becomes task 3 of Serie.
                If mitUebungsAufgaben Then AuNrTemp = AuNr - AnzahlAufgaben("U", False)
                For i = 0 To vAufgLst.Count - 1
                    rtn = vAufgLst.Item(i)
                    If rtn.serie = Serie And rtn.aunr = AuNrTemp Then Exit For
                Next
            End If
            ' A For loop that runs to its end leaves i at Count, so i = Count means no Exit For
            ' was reached and the last item read is replaced by an empty task; an empty list also
            ' ends here, with i = 0.
            If i = vAufgLst.Count Then rtn = New stcAufgabe
            Return rtn

        End Get
    End Property
    ''' <summary>
    ''' Looks up by the serie's own number, without the practice offset used by Aufgabe; when no task
    ''' matches the result is Nothing.
    ''' </summary>
    Public ReadOnly Property ZielPosition(ByVal Serie As Char, ByVal AuNr As Integer) As clPosition
        Get
            Dim i As Integer
            Dim rtn As New stcAufgabe
            For i = 0 To vAufgLst.Count - 1
                rtn = vAufgLst.Item(i)
                If rtn.serie = Serie And rtn.aunr = AuNr Then Exit For
            Next
            If i = vAufgLst.Count Then rtn = New stcAufgabe
            Return rtn.ZielPosition
        End Get
    End Property
    ''' <summary>
    ''' Same lookup as ZielPosition but returns the start position, or Nothing when no task of Serie
    ''' has number AuNr.
    ''' </summary>
    Public ReadOnly Property StartPosition(ByVal Serie As Char, ByVal AuNr As Integer) As clPosition
        Get
            Dim i As Integer
            Dim rtn As New stcAufgabe
            For i = 0 To vAufgLst.Count - 1
                rtn = vAufgLst.Item(i)
                If rtn.serie = Serie And rtn.aunr = AuNr Then Exit For
            Next
            If i = vAufgLst.Count Then rtn = New stcAufgabe
            Return rtn.StartPosition
        End Get
    End Property

    ''' <summary>
    ''' The connection is closed before any rows are processed, and the rows are then grouped by
    ''' serie and aunr into tasks appended to vAufgLst. The list is not cleared first, so a second
    ''' call adds every task again.
    ''' </summary>
    Public Sub loadAufgaben()

        Dim PosDt As DataTable

        Dim Aufg As stcAufgabe
        Dim AufgImSpiegel As System.Data.DataView
        Dim AufgenNr As System.Data.DataView
        Dim Startposition As System.Data.DataView
        Dim ZielStartposition As System.Data.DataView

        Dim PosStart As clPosition
        Dim PosZiel As clPosition

        Dim pFarbe As String
        Dim pStabLaenge As Integer
        Dim pKugel As Integer
        Dim pPosition As Integer
        Dim pZielPosition As Integer
        Dim z As Integer

        ' With these start values the first row opens a new serie unless its serie is also "-".
        Dim letzteSerie As Char = "-"
        Dim aktSerie As Char = "-"
        Dim letzteAunr As Integer = -1
        Dim aktAunr As Integer = -1
        Dim letzterTyp As Char = "-"
        Dim aktTyp As Char = "-"

        Dim GSD As New GetSetDbData()
        GSD.Open()
        PosDt = GSD.loadAufgabenLst


        GSD.close()

        For i As Integer = 0 To PosDt.Rows.Count - 1
            aktSerie = CType(PosDt.Rows(i)("serie"), Char)
            '+++++++++++++++++++++++++++++++++++++++++++++++
            '+ new serie
            '+++++++++++++++++++++++++++++++++++++++++++++++
            If aktSerie <> letzteSerie Then
                letzteSerie = aktSerie

                ' Sorting by aunr keeps each task's rows together, which the change test on aunr
                ' below depends on.
                AufgImSpiegel = New System.Data.DataView(PosDt, "serie = '" & aktSerie & "'", "aunr, typ, kugel", DataViewRowState.CurrentRows)

                letzteAunr = -1
                aktAunr = -1
                For j As Integer = 0 To AufgImSpiegel.ToTable.Rows.Count - 1
                    aktAunr = CType(AufgImSpiegel.ToTable.Rows(j)("aunr"), Integer)

                    '+++++++++++++++++++++++++++++++++++++++++++++++
                    '+ neue  aufgabe
                    '+++++++++++++++++++++++++++++++++++++++++++++++
                    If aktAunr <> letzteAunr Then
                        letzteAunr = aktAunr
                        ' Rows of one task sorted by typ and kugel; only the first row's zuege is
                        ' used.
                        AufgenNr = New System.Data.DataView(AufgImSpiegel.ToTable, "aunr = '" & aktAunr.ToString & "'", "typ, kugel", DataViewRowState.CurrentRows)

                        Aufg = New stcAufgabe
                        Aufg.serie = aktSerie
                        Aufg.aunr = aktAunr
                        Aufg.zuege = CType(AufgenNr.ToTable.Rows(0)("zuege"), Integer)
                        ' Start rows (typ S) are taken in kugel order, and each one passes kugel,
                        ' farbe, stab and position to setKugelPosition on a fresh clPosition.
                        Startposition = New System.Data.DataView(AufgenNr.ToTable, "typ = 'S'", "kugel", DataViewRowState.CurrentRows)

                        PosStart = New clPosition
                        For p As Integer = 0 To Startposition.ToTable.Rows.Count - 1
                            pFarbe = CType(Startposition.ToTable.Rows(p)("farbe"), String)
                            pKugel = CType(Startposition.ToTable.Rows(p)("kugel"), Integer)
                            pStabLaenge = CType(Startposition.ToTable.Rows(p)("stab"), Integer)
                            pPosition = CType(Startposition.ToTable.Rows(p)("position"), Integer)
                            PosStart.setKugelPosition(pKugel, pFarbe, pStabLaenge, pPosition)
                        Next
                        Aufg.StartPosition = PosStart


                        ' Target rows (typ Z) fill a separate clPosition the same way; a task
                        ' without Z rows gets an empty clPosition rather than Nothing.
                        ZielStartposition = New System.Data.DataView(AufgenNr.ToTable, "typ = 'Z'", "kugel", DataViewRowState.CurrentRows)
                        PosZiel = New clPosition
                        For z = 0 To ZielStartposition.ToTable.Rows.Count - 1
                            pFarbe = CType(ZielStartposition.ToTable.Rows(z)("farbe"), String)
                            pKugel = CType(ZielStartposition.ToTable.Rows(z)("kugel"), Integer)
                            pStabLaenge = CType(ZielStartposition.ToTable.Rows(z)("stab"), Integer)
                            pZielPosition = CType(ZielStartposition.ToTable.Rows(z)("position"), Integer)
                            PosZiel.setKugelPosition(pKugel, pFarbe, pStabLaenge, pZielPosition)
                        Next
                        Aufg.ZielPosition = PosZiel


                        ' Tasks end up ordered by the first appearance of their serie, then by
                        ' aunr.
                        vAufgLst.Add(Aufg)

                    End If

                Next

            End If

        Next

    End Sub


End Class
