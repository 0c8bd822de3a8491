''' <summary>Configuration, tasks and patients in the database.</summary>
Public Class DatabaseTests
    Inherits TestBase

    <Fact>
    Public Sub SeededSettingsLoadAndAChangeSurvivesSaving()
        ' These values come from the seeded test database, which TestBase provides.
        Assert.Equal("j", configData.TestOhnePatientOK)
        Assert.Equal("A", configData.AufgabenSerie)
        Assert.Equal("j", configData.KugelBewegungZeigen)
        Assert.Equal(10, configData.KugelGeschwindigkeit)
        configData.AufgabenSerie = "B"
        configData.KugelGeschwindigkeit = 4
        configData.saveConfigData()

        ' A fresh clConfig reads the saved values back from the database, not from configData.
        Dim reloaded As New clConfig()
        reloaded.loadConfigData()
        Assert.Equal("B", reloaded.AufgabenSerie)
        Assert.Equal(4, reloaded.KugelGeschwindigkeit)
        ' A setting the test did not touch keeps its seeded "n" through the save.
        Assert.Equal("n", reloaded.EnablePatientLoeschenOK)
    End Sub

    <Fact>
    Public Sub TasksLoadWithPracticeTasksInFrontOfEachSerie()
        Dim a As New clAufgaben()
        a.loadAufgaben()
        ' Serie A counts 8 with the two practice tasks. Passing False counts the serie's own tasks
        ' only: 6 for B and 2 for practice serie U.
        Assert.Equal(8, a.AnzahlAufgaben("A"c))
        Assert.Equal(6, a.AnzahlAufgaben("B"c, False))
        Assert.Equal(2, a.AnzahlAufgaben("U"c, False))
        ' With practice tasks in front, number 2 is the second U task, which has 3 moves. Without
        ' them, number 2 is B's own second task, which has 4.
        Dim uebung As clAufgaben.stcAufgabe = a.Aufgabe("B"c, 2)
        Assert.Equal("U"c, uebung.serie)
        Assert.Equal(3, uebung.zuege)
        ' Without practice tasks the number is the serie's own.
        Dim ohne As clAufgaben.stcAufgabe = a.Aufgabe("B"c, 2, False)
        Assert.Equal("B"c, ohne.serie)
        Assert.Equal(4, ohne.zuege)
        ' Number n + 2 maps to serie task n with n + 2 moves in both series, and no start is
        ' already the target.
        For n As Integer = 1 To 6
            Dim t As clAufgaben.stcAufgabe = a.Aufgabe("B"c, n + 2)
            Assert.Equal("B"c, t.serie)
            Assert.Equal(n, t.aunr)
            Assert.Equal(n + 2, t.zuege)
            Assert.Equal(n + 2, a.Aufgabe("A"c, n + 2).zuege)
            Assert.False(t.StartPosition.istZielPosition(t.ZielPosition))
        Next
        ' Task 1A starts with rot on rod 1, blau under gelb on rod 2 and rod 3 empty.
        Dim start As New clPosition()
        start.setKugelPosition(1, "rot", 1, 1)
        start.setKugelPosition(3, "blau", 2, 1)
        start.setKugelPosition(2, "gelb", 2, 2)
        Assert.True(a.Aufgabe("A"c, 3).StartPosition.istZielPosition(start))
    End Sub

    <Fact>
    Public Sub PatientIsStoredFoundAndDeletedWithItsTests()
        Dim p As clPatient = StorePatient("Muster")
        ' A stored patient gets a positive id.
        Assert.True(p.Id > 0)
        SaveRun(p, {3, 4, 5, 6, 7, 8})
        ' getIdPatient needs sd opened and closed around it. It matches on name, first name and
        ' birth date, and returns -1 when nothing matches.
        sd.Open()
        Assert.Equal(p.Id, sd.getIdPatient("Muster", "Erika", "20.05.1960"))
        Assert.Equal(-1, sd.getIdPatient("Muster", "Erika", "21.05.1960"))
        sd.close()

        ' Deleting the patient also removes its tests, so TestList is empty afterwards.
        p.Delete()
        sd.Open()
        Assert.Equal(-1, sd.getIdPatient("Muster", "Erika", "20.05.1960"))
        sd.close()
        Assert.Equal(0, TestList().Rows.Count)
    End Sub

    <Fact>
    Public Sub StoringTheSamePatientTwiceIsRefused()
        StorePatient("Muster")
        ' Same name, first name and birth date as the stored patient, so SavePatient refuses it
        ' even though other fields differ. Id stays -1.
        Dim again As New clPatient("Muster", "Erika", "m"c, "20.05.1960", 10, 1, 1)
        Assert.False(again.SavePatient())
        Assert.Contains(Shown.Texts, Function(t) t.Contains("ist schon vorhanden"))
        Assert.Equal(-1, again.Id)
        ' A name alone is no duplicate.
        Assert.True(StorePatient("Muster", "21.05.1960").Id > 0)
    End Sub

    <Fact>
    Public Sub ImportedPatientIsStoredWithItsTestAndAnExistingOneUpdated()
        StorePatient("Muster")
        ' The imported patient matches the stored one, so the stored patient is updated instead of
        ' duplicated. 16 years of education replace the old value.
        Dim imp As New clPatient("Muster", "Erika", "w"c, "20.05.1960", 16)
        imp.Ausbildung = "Stud"
        imp.Diagnose = "Demenz"
        ' The import's "B-Form" is stored as serie B and the abbreviation "Stud" as "Studium".
        ' Each task gets one move of 3000, which reads back as 3,00 s.
        imp.addTest("10.12.2026 09:30:00", "B-Form", "Verlaufssuntersuchung")
        imp.Set_Status("Test abgeschlossen")
        imp.Set_StartZeitpunkt("10.12.2026 09:30:00")
        imp.Set_EndZeitpunkt("10.12.2026 09:30:00")
        For au As Integer = 1 To 6
            imp.addAufgabe(au, au + 2)
            imp.addZugZeiten(au, 1, 3000, 0, 0)
            imp.addErgebnisAufgabe(au, au + 2, 0, 0, True)
        Next
        Assert.True(imp.SaveImpPatient())

        Dim list As DataTable = TestList()
        Assert.Equal(1, list.Rows.Count)
        Assert.Equal("B", list.Rows(0)("Serie"))
        Dim p As clPatient = LoadResult(list.Rows(0))
        Assert.Equal(16, p.AusbildungsJahre)
        Assert.Equal("Studium", p.Ausbildung)
        Assert.Equal("Demenz", p.Diagnose)
        ' The combined start time splits back into the date and the time of day.
        Assert.Equal("10.12.2026", p.getTest().TestDatumTag)
        Assert.Equal("09:30:00", p.getTest().TestStartZeitpunkt)
        Assert.Equal(6, p.getTest().TestErgebnisse.Count)
        Assert.Equal("3,00", p.getTest().getTestWerte(6).ZugZeiten)
    End Sub
End Class
