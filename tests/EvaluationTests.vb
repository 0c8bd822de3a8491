Imports PdfSharp.Pdf.IO

''' <summary>Results: the evaluation with norm values, report, export and import, deleting tests.</summary>
Public Class EvaluationTests
    Inherits TestBase

    ''' <summary>A patient aged 40 with 13 years of education, so the corrections stay small.</summary>
    Private Function Patient40() As clPatient
        ' Born 40 years and 10 days ago, so ExactAge gives 40 on any run day.
        Return StorePatient("Muster", Today.AddYears(-40).AddDays(-10).ToString("dd.MM.yyyy"))
    End Function

    <Fact>
    Public Sub SixSolvedTasksAreEvaluatedAgainstTheNormTable()
        SaveRun(Patient40(), {3, 5, 5, 6, 7, 9})
        Dim p As clPatient = LoadResult(TestList().Rows(0))
        Dim t As clTest = p.getTest()
        Assert.Equal("Abitur", p.Ausbildung)
        Assert.Equal("Schlaganfall", p.Diagnose)
        ' 33 is the sum of the minimums 3 to 8. 35 is the sum of the moves taken.
        Assert.Equal("33", t.NMinGes)
        Assert.Equal("35", t.NErgGes)
        ' Tasks 1, 3, 4 and 5 took the minimum: table 2 takes 4 (corrected, rounded).
        Assert.Equal("4", t.RSRichtigeGes)
        Assert.Equal("4,00", t.ASRichtigeGes)
        Assert.Equal("0,40", t.ZRichtigeGes)
        Assert.Equal("66", t.PRRichtigeGes)
        ' Table 3: 33 / 35 = 0,94, corrected 0,95, lies between the rows 0,90 and 0,95.
        Assert.Equal("0,94", t.QGes)
        Assert.Equal("0,95", t.ASQGes)
        Assert.Equal("1,60", t.ZQGes)
        Assert.Equal("95", t.PRQGes)
        ' Table 10: no rule breaks.
        Assert.Equal("1,00", t.ZFehlerGes)
        Assert.Equal("84", t.PRFehlerGes)
        ' Task 2: quality 4 / 5 = 0,80 (table 5); time 6 s of 14 s = 42,86 %, corrected into table 12.
        Dim w As clTestWerte = t.getTestWerte(2)
        ' The time percentage is the first move's 6 s out of the task's 6 + 4 × 2 = 14 s.
        Assert.Equal("0,80", w.AS_Q_String())
        Assert.Equal("0,40", w.Z_Q)
        Assert.Equal("66", w.PR_Q)
        Assert.Equal("42,86", w.RS_Zeit_String())
        Assert.Equal("0,00", w.Z_Zeit)
        Assert.Equal("50", w.PR_Zeit)
        Assert.Equal("6,00  2,00  2,00  2,00  2,00", w.ZugZeiten)
    End Sub

    <Fact>
    Public Sub AnUnsolvedTaskLeavesOnlyTheCountOfSolvedTasks()
        ' Task 3 is unsolved after 9 moves, so RSRichtigeGes counts the other 5 solved tasks.
        SaveRun(Patient40(), {3, 4, 9, 6, 7, 8}, {True, True, False, True, True, True})
        Dim t As clTest = LoadResult(TestList().Rows(0)).getTest()
        Assert.Equal("5", t.RSRichtigeGes)
        Assert.Equal("1,00", t.ZRichtigeGes)
        ' Once any task is unsolved, the quality and rule-break totals show "-" instead of a
        ' value. Solved task 1 still gets its own Z_Q.
        Assert.Equal("-", t.QGes)
        Assert.Equal("-", t.ZQGes)
        Assert.Equal("-", t.ZFehlerGes)
        Dim w As clTestWerte = t.getTestWerte(3)
        Assert.Equal("-", w.AS_Q_String())
        Assert.Equal("-", w.Z_Q)
        Assert.EndsWith("Aufgabe abgebrochen", w.ZugZeiten)
        Assert.Equal("1,40", t.getTestWerte(1).Z_Q)
    End Sub

    <Fact>
    Public Sub NormLookupsClampMatchAndTakeTheNextHigherRow()
        ' A hand-built norm table: for each typ, the rows are ordered by rs and hold a z value and
        ' a percentile. Typ 5 shows that lookups for typ 4 stay within typ 4's rows.
        Dim table As New DataTable()
        table.Columns.Add("typ", GetType(Integer))
        table.Columns.Add("rs", GetType(Double))
        table.Columns.Add("z_wert", GetType(Double))
        table.Columns.Add("pr", GetType(Integer))
        table.Rows.Add(4, 10, -1.0, 16)
        table.Rows.Add(4, 12, -0.5, 31)
        table.Rows.Add(4, 14, 0.5, 69)
        table.Rows.Add(5, 0, 2.0, 98)
        Dim nw As New clNormWerte(table)
        ' Below the lowest rs (3 < 10), the first row is taken. Above the highest (20 > 14), the
        ' last.
        Assert.Equal("-1,00", nw.getZ_Wert(4, 3))
        Assert.Equal("16", nw.get_PR(4, 3))
        Assert.Equal("0,50", nw.getZ_Wert(4, 20))
        Assert.Equal("69", nw.get_PR(4, 20))
        ' An exact rs takes its own row. 11 and 13 fall between rows and take the next higher one
        ' (12 and 14). A typ with no rows gives "-".
        Assert.Equal("-0,50", nw.getZ_Wert(4, 12))
        Assert.Equal("31", nw.get_PR(4, 12))
        Assert.Equal("-0,50", nw.getZ_Wert(4, 11))
        Assert.Equal("69", nw.get_PR(4, 13))
        Assert.Equal("-", nw.getZ_Wert(6, 1))
        Assert.Equal("-", nw.get_PR(6, 1))
    End Sub

    <Fact>
    Public Sub ReportWritesOnePdfPagePerSelectedTest()
        ' Installs the DejaVu resolver, the one application startup sets off Windows, when no
        ' resolver is set yet, so PDFsharp can find its fonts.
        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then
            PdfSharp.Fonts.GlobalFontSettings.FontResolver = New Global.Stubs.DejaVuFontResolver()
        End If
        SaveRun(Patient40(), {3, 4, 5, 6, 7, 8})
        ' The second run is aborted, and its patient is far older. Both selected tests still get a
        ' page.
        SaveRun(StorePatient("Alt", "01.01.1920"), {3, 4, 5, 6, 7, 8}, status:="Test abgebrochen")
        Dim frm As New frmErgebnis()
        frm.Show()
        frm.dtgrdvwTestErgebnisLst.Rows(0).Selected = True
        frm.dtgrdvwTestErgebnisLst.Rows(1).Selected = True
        frm.btnSelReport.PerformClick()
        ' Single makes the test fail unless exactly one temporary PDF was written: both pages go
        ' into that one file.
        Dim pdf As String = Directory.GetFiles(Folder, "PlaTest#VersionTempPDF*.pdf").Single()
        Assert.Equal(2, PdfReader.Open(pdf, PdfDocumentOpenMode.Import).PageCount)
    End Sub

    <Fact>
    Public Sub ExportedFileLoadsBackIntoTheImportList()
        SaveRun(Patient40(), {3, 4, 5, 6, 7, 8})
        ' Task 2 is unsolved after 5 moves. The export file gets one header line plus one line per
        ' selected test.
        SaveRun(StorePatient("Beispiel"), {3, 5, 5, 6, 7, 8}, {True, False, True, True, True, True})
        Dim frm As New frmErgebnis()
        frm.Show()
        frm.dtgrdvwTestErgebnisLst.Rows(0).Selected = True
        frm.dtgrdvwTestErgebnisLst.Rows(1).Selected = True
        ' Shown.FileName is the path returned to the save dialog.
        Shown.FileName = Path.Combine(Folder, "export.txt")
        frm.btnSelExport.PerformClick()
        Dim lines() As String = File.ReadAllLines(Shown.FileName)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("Nr;Name;Vorname;Geburtsdatum;Geschlecht;Bildung;Dauer;", lines(0))
        Assert.Contains(Shown.Texts, Function(t) t.Contains("Export in Datei erfolgreich"))

        Dim import As New frmAltDatenListe()
        import.Show()
        Dim grid As DataGridView = import.dtgrdvwAltDatenLst
        ' The import list reads back the two exported tests. Zuege2 holds the unsolved task's move
        ' times ending in the abort note, and Zuege3 holds task 3's move count.
        Assert.Equal(2, grid.Rows.Count)
        Assert.Equal("Beispiel", grid.Rows(0).Cells("Name").Value)
        Assert.Equal("20.05.1960", grid.Rows(0).Cells("Geburtsdatum").Value)
        Assert.Equal("13", grid.Rows(0).Cells("Dauer").Value)
        Assert.Equal("6,00  2,00  2,00  2,00  2,00  Aufgabe abgebrochen", grid.Rows(0).Cells("Zuege2").Value)
        Assert.Equal("5", grid.Rows(0).Cells("Zuege3").Value)
        Assert.Equal("6,00", grid.Rows(1).Cells("Zeiten1-1").Value)
        Assert.Equal("A-Form", grid.Rows(1).Cells("Aufgabenserie").Value)
        ' The demo version imports nothing.
        grid.Rows(0).Cells(0).Value = True
        import.btnOK.PerformClick()
        Assert.Contains(Shown.Texts, Function(t) t.Contains("Das Importieren von Patientendaten ist nicht möglich."))
        Assert.Equal(2, TestList().Rows.Count)
    End Sub

    <Fact>
    Public Sub DeletingOneTestKeepsThePatientsOtherTests()
        ' Deleting tests is enabled only through this setting. The delete button is expected to
        ' follow it.
        configData.EnableTestdatenLoeschenOK = "j"
        Dim p As clPatient = Patient40()
        SaveRun(p, {3, 4, 5, 6, 7, 8})
        SaveRun(p, {4, 4, 5, 6, 7, 8})
        Dim frm As New frmErgebnis()
        frm.Show()
        Assert.True(frm.btnSelDelete.Enabled)
        frm.dtgrdvwTestErgebnisLst.Rows(0).Selected = True
        ' The selected row's id_test is kept so the test can check later that this test's results
        ' are gone.
        Dim deleted As Integer = frm.dtgrdvwTestErgebnisLst.Rows(0).Cells("id_test").Value
        frm.btnSelDelete.PerformClick()
        Assert.Equal(1, frm.dtgrdvwTestErgebnisLst.Rows.Count)
        Dim kept As DataRow = TestList().Rows(0)
        Assert.NotEqual(deleted, kept("id_test"))
        Assert.Equal(6, LoadResult(kept).getTest().TestErgebnisse.Count)
        ' A patient object carrying the deleted test's id loads no results, so the result rows
        ' were removed along with the test.
        Dim gone As New clPatient(p.Id, "Muster", "Erika", "")
        gone.addTest(deleted, CStr(Now), "A", "")
        sd.Open()
        sd.loadTestErgebnisse(gone)
        sd.close()
        Assert.Equal(0, gone.getTest().TestErgebnisse.Count)
    End Sub

    <Fact>
    Public Sub PrinterSetupOpensThePrintDialog()
        Dim frm As New frmErgebnis()
        frm.Show()
        frm.btnPrint.PerformClick()
        ' Shown.Dialogs records each dialog shown; the print button shows exactly one.
        Assert.Single(Shown.Dialogs)
    End Sub
End Class
