''' <summary>
''' Lists test results in a grid and lets the user turn the selected rows into a PDF page, export
''' them to a file, or delete their test data. Report and export share the same steps: each selected
''' row becomes a new clPatient holding that row's single test and status, that patient's results
''' are loaded between sd.Open and sd.close, and the patient is added to a list. That list is then
''' handed to clPDF.crtPDFPage or clFile.crtFile in one call. Deletion asks for confirmation,
''' deletes each selected row's test, and then reloads the grid.
''' </summary>
Public Class frmErgebnis
    Dim vPDF As clPDF
    Dim vFile As clFile
    Dim vPatient As clPatient
    Dim id_patient As Integer = 0
    Dim id_test As Integer = 0

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub frmErgebnis_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Load DB
        sd.Open()
        sd.loadTestErgebnisLst(dtgrdvwTestErgebnisLst)
        sd.close()

        'Format
        dtgrdvwTestErgebnisLst.ReadOnly = True
        dtgrdvwTestErgebnisLst.AllowUserToAddRows = False
        dtgrdvwTestErgebnisLst.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        'Löschen
        If configData.EnableTestdatenLoeschenOK = "j" Then
            btnSelDelete.Enabled = True
        Else
            btnSelDelete.Enabled = False
        End If
    End Sub

    Private Sub btnSelReport_Click(sender As System.Object, e As System.EventArgs) Handles btnSelReport.Click
        Dim vID_patient As Integer = 0
        Dim vID_test As Integer = 0
        ' A new clPDF is created on every click, replacing the one held in the field.
        vPDF = New clPDF

        'Werte einnehmen
        If dtgrdvwTestErgebnisLst.SelectedRows.Count > 0 Then
            Dim strDatum As String, strSerie As String, strGeburtsdatum As String, strStatus As String, _
                strState As String, strName As String, strVorname As String

            Dim aPat As New ArrayList()

            ' The loop runs from the last index of SelectedRows down to 0, so aPat receives
            ' patients in the reverse order of that collection. With three selected rows, indices
            ' 2, 1 and 0 are added in that order.
            For rowIndex As Integer = dtgrdvwTestErgebnisLst.SelectedRows.Count - 1 To 0 Step -1
                With dtgrdvwTestErgebnisLst.SelectedRows.Item(rowIndex)
                    ' The cell values are converted implicitly to Integer and String, so the grid
                    ' must supply every named column for each selected row.
                    vID_patient = .Cells("id_patient").Value
                    vID_test = .Cells("id_test").Value
                    strName = .Cells("name").Value
                    strVorname = .Cells("vorname").Value
                    strGeburtsdatum = .Cells("geburtsdatum").Value
                    strDatum = .Cells("datum").Value
                    strSerie = .Cells("serie").Value
                    strState = .Cells("teststatus").Value
                    strStatus = .Cells("status").Value
                End With
                'Patienten laden, Testlist, Status vergeben
                vPatient = New clPatient(vID_patient, strName, strVorname, strGeburtsdatum)
                vPatient.addTest(vID_test, strDatum, strSerie, strState)
                vPatient.Set_Status(strStatus)

                'Testergebnisse laden
                sd.Open()
                sd.loadTestErgebnisse(vPatient)
                sd.close()

                'Patient übergeben
                aPat.Add(vPatient)
            Next

            'PDF-Seite erstellen
            vPDF.crtPDFPage(aPat)
        Else
            MessageBox.Show("Kein Datensatz ausgewählt oder vorhanden.", "Mitteilung", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub btnSelExport_Click(sender As System.Object, e As System.EventArgs) Handles btnSelExport.Click
        Dim vID_patient As Integer = 0
        Dim vID_test As Integer = 0
        vFile = New clFile

        'Werte einnehmen
        If dtgrdvwTestErgebnisLst.SelectedRows.Count > 0 Then
            Dim strDatum As String, strSerie As String, strGeburtsdatum As String, strStatus As String, _
                strState As String, strName As String, strVorname As String

            Dim aPatient As New ArrayList()

            ' This uses the same reverse order and per-row patient building as the report, so
            ' exported patients come out in the same sequence.
            For rowIndex As Integer = dtgrdvwTestErgebnisLst.SelectedRows.Count - 1 To 0 Step -1
                With dtgrdvwTestErgebnisLst.SelectedRows.Item(rowIndex)
                    vID_patient = .Cells("id_patient").Value
                    vID_test = .Cells("id_test").Value
                    strName = .Cells("name").Value
                    strVorname = .Cells("vorname").Value
                    strGeburtsdatum = .Cells("geburtsdatum").Value
                    strDatum = .Cells("datum").Value
                    strSerie = .Cells("serie").Value
                    strState = .Cells("teststatus").Value
                    strStatus = .Cells("status").Value
                End With
                'Patienten laden, Testlist, Status vergeben
                vPatient = New clPatient(vID_patient, strName, strVorname, strGeburtsdatum)
                vPatient.addTest(vID_test, strDatum, strSerie, strState)
                vPatient.Set_Status(strStatus)

                'Testergebnisse laden
                sd.Open()
                sd.loadTestErgebnisse(vPatient)
                sd.close()

                'Patienten-Test an vFile übergeben
                aPatient.Add(vPatient)
            Next

            'Daten exportieren
            vFile.crtFile(aPatient)
        Else
            MessageBox.Show("Kein Datensatz ausgewählt oder vorhanden.", "Mitteilung", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub btnSelDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnSelDelete.Click
        Dim vID_patient As Integer = 0
        Dim vID_test As Integer = 0

        If dtgrdvwTestErgebnisLst.SelectedRows.Count > 0 Then

            Dim vMsgboxResult As DialogResult
            ' Nothing is deleted unless the user answers OK, and Cancel leaves the grid unchanged.
            vMsgboxResult = MessageBox.Show(MsgFrageTestLoeschen, "Mitteilung", MessageBoxButtons.OKCancel)
            If (vMsgboxResult = DialogResult.OK) Then
                Dim strDatum As String, strSerie As String, strStatus As String, strState As String

                'Daten löschen
                For rowIndex As Integer = 0 To dtgrdvwTestErgebnisLst.SelectedRows.Count - 1
                    With dtgrdvwTestErgebnisLst.SelectedRows.Item(rowIndex)
                        vID_patient = .Cells("id_patient").Value
                        vID_test = .Cells("id_test").Value
                        strDatum = .Cells("datum").Value
                        strSerie = .Cells("serie").Value
                        strState = .Cells("teststatus").Value
                        strStatus = .Cells("status").Value
                    End With

                    'Testdaten löschen
                    vPatient = New clPatient(vID_patient)
                    vPatient.addTest(vID_test, strDatum, strSerie, strState)
                    vPatient.DeleteTestDaten()
                    vPatient = Nothing
                Next

                'DataGridView aktualisieren
                sd.Open()
                sd.loadTestErgebnisLst(dtgrdvwTestErgebnisLst)
                sd.close()
            End If
        Else
            'Nachricht
            MessageBox.Show(MsgFrageTestLoeschenNichtGewaehlt, "Mitteilung", MessageBoxButtons.OK)
        End If
    End Sub

End Class
