''' <summary>The screens reached from the main window, and the checks they rest on.</summary>
Public Class ScreenTests
    Inherits TestBase

    <Fact>
    Public Sub StartLoadsTheConfigurationAndTheCover()
        ' Clearing the global config and data access makes frmMain load them again as it starts. A
        ' successful load shows no message.
        configData = Nothing
        sd = Nothing
        Dim frm As New frmMain()
        frm.Show()
        Assert.NotNull(frm.PictureBox1.Image)
        Assert.Equal("A", configData.AufgabenSerie)
        Assert.Empty(Shown.Texts)
    End Sub

    <Fact>
    Public Sub BeendenDeletesTheTemporaryPdfs()
        ' Only files whose names begin with pdfName are deleted on exit. Another PDF in the folder
        ' stays.
        File.WriteAllText(Path.Combine(Folder, pdfName & "3.pdf"), "")
        File.WriteAllText(Path.Combine(Folder, "andere.pdf"), "")
        Dim frm As New frmMain()
        frm.Show()
        frm.btnExit.PerformClick()
        Assert.Equal({Path.Combine(Folder, "andere.pdf")}, Directory.GetFiles(Folder, "*.pdf"))
    End Sub

    <Fact>
    Public Sub InstructionsShowTheTextInTheScreenFont()
        Dim frm As New frmAnweisung()
        frm.Show()
        Assert.StartsWith("Der Test besteht aus drei farbigen Kugeln", frm.txtbx_Anweisung.Text)
        Assert.EndsWith("zwei Probedurchgänge zum Üben. ", frm.txtbx_Anweisung.Text)
        ' Assert.Same checks the shared font object itself, not just an equal font.
        Assert.Same(fontTestAnweisung, frm.txtbx_Anweisung.Font)
    End Sub

    <Fact>
    Public Sub OptionsShowTheSettingsUebernehmenStoresAndAbbruchKeeps()
        Dim frm As New frmOptionen()
        frm.Show()
        Assert.True(frm.rdbtnOhnePatDatenJa.Checked)
        Assert.True(frm.rdbtnEnablePatientImportNein.Checked)
        Dim kugel As HScrollBar = CType(frm.Controls.Find("HScrollBarKugel", True)(0), HScrollBar)
        ' The bar and the stored speed sum to 20: the seeded speed 10 shows as 10, and a bar value
        ' of 15 is saved as 5.
        Assert.Equal(10, kugel.Value)
        frm.rdbtnEnablePatientImportJa.Checked = True
        frm.rdbtnKugelBewegungNein.Checked = True
        kugel.Value = 15
        ' btnExit applies the changes, so a fresh clConfig reads them from the database.
        frm.btnExit.PerformClick()

        Dim stored As New clConfig()
        stored.loadConfigData()
        Assert.Equal("j", stored.EnablePatientImportOK)
        Assert.Equal("n", stored.KugelBewegungZeigen)
        Assert.Equal(5, stored.KugelGeschwindigkeit)

        Dim again As New frmOptionen()
        again.Show()
        Assert.True(again.rdbtnEnablePatientImportJa.Checked)
        again.rdbtnSerieB.Checked = True
        ' Cancel drops the serie choice, so the stored serie stays A.
        again.btnCancel.PerformClick()
        stored.loadConfigData()
        Assert.Equal("A", stored.AufgabenSerie)
    End Sub

    <Fact>
    Public Sub TaskOverviewShowsEveryTaskWithItsStartAndTarget()
        Dim frm As New frmAufgaben()
        frm.Show()
        ' Each task shows a start and a target picture: 8 for A, counting the practice tasks once,
        ' plus 6 for B.
        Assert.Equal(2 * 8 + 2 * 6, frm.Controls.OfType(Of PictureBox)().Count())
        Dim texte As List(Of String) = frm.Controls.OfType(Of Label)().Select(Function(l) l.Text).ToList()
        Assert.Contains("Die Aufgaben 1 und 2 sind Übungsaufgaben", texte)
        For n As Integer = 1 To 6
            Assert.Contains("Aufgabe " & n & "A und " & n & "B sind " & (n + 2) & "-Zug-Aufgaben", texte)
        Next
    End Sub

    <Fact>
    Public Sub PatientDataListsTheEntriesAndTheDemoStoresNothing()
        Dim frm As New frmPatDaten()
        frm.Show()
        ' Each combo box lists 6 entries.
        Assert.Equal(6, frm.cmbxAusbildung.Items.Count)
        Assert.Equal(6, frm.cmbxDiagnose.Items.Count)
        frm.txtbxName.Text = "Muster"
        frm.txtbxVorname.Text = "Erika"
        frm.txtbxGeburtsDatum.Text = "20.05.1960"
        frm.txtbxAusbildungsJahre.Text = "13"
        frm.cmbxAusbildung.SelectedIndex = 3
        ' Loading is refused, so the global Patient stays Nothing and no database row appears.
        frm.btnLoad.PerformClick()
        Assert.Contains(Shown.Texts, Function(t) t.Contains("Das Speichern von Patientendaten ist nicht möglich."))
        Assert.Null(Patient)
        sd.Open()
        Assert.Equal(-1, sd.getIdPatient("Muster", "Erika", "20.05.1960"))
        sd.close()
        frm.btn_PatientNeu.PerformClick()
        ' A new patient clears the fields and resets the combo box to its first entry.
        Assert.Equal("", frm.txtbxName.Text)
        Assert.Equal(0, frm.cmbxAusbildung.SelectedIndex)
    End Sub

    <Fact>
    Public Sub PatientSearchTakesOverAPatientAndLoeschenDeletesItsTests()
        Dim stored As New clPatient("Muster", "Max", "m"c, "20.05.1960", 13, 3, 2)
        Assert.True(stored.SavePatient())
        SaveRun(stored, {3, 4, 5, 6, 7, 8})
        ' Deleting a patient from the list is enabled only through this setting.
        configData.EnablePatientLoeschenOK = "j"
        ' Suchen in the patient form shows the list as a dialog; its row is taken over with Übernehmen.
        Dim daten As New frmPatDaten()
        daten.Show()
        Dim frm As frmPatientenListe = Planungstest.My.MyProject.Forms.frmPatientenListe
        Dim takeOver As EventHandler = Nothing
        ' The handler removes itself on first use, so showing the list again below does not take
        ' over a patient a second time.
        takeOver = Sub(s, e)
                       RemoveHandler frm.Shown, takeOver
                       frm.dtgrdvwPatLst.Rows(0).Selected = True
                       frm.btnOK.PerformClick()
                   End Sub
        AddHandler frm.Shown, takeOver
        daten.btnPatientenListe.PerformClick()
        Assert.False(frm.dtgrdvwPatLst.Columns("id").Visible)
        Assert.False(frm.btnImport.Enabled)
        ' The taken-over row becomes the global Patient with all its stored fields, and the
        ' patient form shows them.
        Assert.Equal(stored.Id, Patient.Id)
        Assert.Equal("20.05.1960", Patient.Geburtsdatum)
        Assert.Equal("m"c, Patient.Geschlecht)
        Assert.Equal(3, Patient.Id_Ausbildung)
        Assert.Equal(13, Patient.AusbildungsJahre)
        Assert.Equal("Max", daten.txtbxVorname.Text)
        Assert.True(daten.rdbtnMaennlich.Checked)
        Assert.False(daten.rdbtnWeiblich.Checked)

        frm.Show()
        frm.dtgrdvwPatLst.Rows(0).Selected = True
        ' Deleting a patient removes the list row, clears the global Patient and deletes the
        ' patient's tests.
        frm.btnLoeschen.PerformClick()
        Assert.Equal(0, frm.dtgrdvwPatLst.Rows.Count)
        Assert.Null(Patient)
        Assert.Equal(0, TestList().Rows.Count)
    End Sub

    <Fact>
    Public Sub BirthDateAndEducationChecksFollowTheirRules()
        ' isDate wants dd.MM.yyyy with a real calendar day: 29 February works in 2000 but not in
        ' 2001, and the short form is refused. isNumber refuses a decimal comma.
        Assert.True(isDate("29.02.2000"))
        Assert.False(isDate("29.02.2001"))
        Assert.False(isDate("1.1.80"))
        Assert.True(isNumber("12"))
        Assert.False(isNumber("1,5"))
        ' ExactAge counts completed years: 39 until the birthday on 20 May 2020, 40 from that day,
        ' and still 40 on 30 April 2021.
        Assert.Equal(39, ExactAge(#5/20/1980#, #5/10/2020#))
        Assert.Equal(40, ExactAge(#5/20/1980#, #5/20/2020#))
        Assert.Equal(40, ExactAge(#5/20/1980#, #4/30/2021#))
        ' A birth date 10 days in the future falls below PatientMinAlter. Text that is not a date
        ' gives 0.
        Assert.True(ExactAge(Today.AddDays(10).ToString("dd.MM.yyyy")) < PatientMinAlter)
        Assert.Equal(0, ExactAge("kein Datum"))
    End Sub
End Class
