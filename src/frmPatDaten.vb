''' <summary>
''' A dialog that collects a patient's personal data and the start settings for a test: series A or
''' B, and an entry or follow-up test. The data comes from empty fields, from a patient picked in
''' the search dialog, or from the shared Patient object already set when the form loads. Leave
''' handlers check birth date and training years as the user tabs out. btnLoad creates or updates
''' the shared Patient, saves it, adds a test record with timestamp, series and test type, and
''' closes the form. Cancel and "new patient" clear the shared Patient.
''' </summary>
Public Class frmPatDaten

    ''' <summary>
    ''' Set to -1 when the form loads without a Patient, and to Patient.Id after the search dialog
    ''' returns a patient.
    ''' </summary>
    Private id_patient As Integer

    ''' <summary>
    ''' Resets the shared Patient and the inputs to defaults; checking rdbtnEingang also selects
    ''' series A through its CheckedChanged handler.
    ''' </summary>
    Private Sub frmPatientReset()
        'Felder löschen wenn mit "Abbruch" beendet
        Patient = Nothing
        txtbxName.Text = ""
        txtbxVorname.Text = ""
        rdbtnWeiblich.Checked = True
        txtbxGeburtsDatum.Text = ""
        txtbxAusbildungsJahre.Text = ""
        rdbtnEingang.Checked = True
        ' SelectedIndex = 0 throws when a combo box has no items, so the exception is swallowed
        ' and the combo stays as it is.
        Try 'Fehler mit Anbindung
            cmbxAusbildung.SelectedIndex = 0
            cmbxDiagnose.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After an OK result the code reads the shared Patient at once, so the list dialog must leave
    ''' Patient set; otherwise Patient.Id fails on Nothing.
    ''' </summary>
    Private Sub btnPatientenListe_Click(sender As Object, e As EventArgs) Handles btnPatientenListe.Click
        'Aufruf des Suchfensters
        If frmPatientenListe.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            id_patient = Patient.Id
            'Textfelder füllen
            txtbxName.Text = Patient.Name
            txtbxVorname.Text = Patient.Vorname
            txtbxGeburtsDatum.Text = Patient.Geburtsdatum
            txtbxAusbildungsJahre.Text = Patient.AusbildungsJahre.ToString
            'Radiobuttons setzen
            If Patient.Geschlecht = "w" Then
                rdbtnWeiblich.Checked = True
            Else
                rdbtnMaennlich.Checked = True
            End If
            cmbxAusbildung.SelectedValue = Patient.Id_Ausbildung
            cmbxDiagnose.SelectedValue = Patient.Id_Diagnose
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Formular wurde mit Abbruch geschlossen
        frmPatientReset()
        Me.Close()
    End Sub

    Private Sub frmPatDaten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only this branch fills the combo boxes from the database; the other branch sets values
        ' on whatever the combos already hold.
        If Patient Is Nothing Then
            id_patient = -1
            'Form-Felder löschen
            txtbxName.Text = ""
            txtbxVorname.Text = ""
            txtbxGeburtsDatum.Text = ""
            txtbxAusbildungsJahre.Text = ""
            'Comboboxes laden
            sd.Open()
            sd.setcmbxData("tb_ausbildung", "bezeichnung", cmbxAusbildung)
            sd.setcmbxData("tb_diagnose", "bezeichnung", cmbxDiagnose)
            sd.close()
            'Geschlecht auswählen (Default: weiblich)
            rdbtnWeiblich.Checked = True
        Else
            'Textfelder füllen
            txtbxName.Text = Patient.Name
            txtbxVorname.Text = Patient.Vorname
            txtbxGeburtsDatum.Text = Patient.Geburtsdatum
            txtbxAusbildungsJahre.Text = Patient.AusbildungsJahre.ToString
            'radiobuttons setzen
            If Patient.Geschlecht = "w" Then
                rdbtnWeiblich.Checked = True
            Else
                rdbtnMaennlich.Checked = True
            End If

            ' If setting the selection fails, both combos fall back to the value 0.
            Try
                'Combos setzen
                cmbxAusbildung.SelectedValue = Patient.Id_Ausbildung
                cmbxDiagnose.SelectedValue = Patient.Id_Diagnose
            Catch ex As System.Exception
                'Comboboxauswahl setzen
                cmbxAusbildung.SelectedValue = 0
                cmbxDiagnose.SelectedValue = 0
            End Try
        End If
        'Testzeitpunkt einsetzen
        lblDatumZeit.Text = Date.Now.ToString(strFormat_ddMMyyyy_HHmm)
        'Startaufgabenserie für Eingangstest wählen
        grpbxAufgabenserie.Enabled = True
        ' Start settings: series A and entry test; checking rdbtnEingang also triggers the series
        ' selection in its handler.
        grpbxZeitpunkt.Enabled = True
        rdbtnSerieA.Checked = True
        rdbtnEingang.Checked = True
        ' Name als aktives Feld anzeigen
        txtbxName.Focus()
    End Sub

    Private Sub txtbxGeburtsDatum_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbxGeburtsDatum.Leave
        ' An empty date is not checked here; btnLoad's required-field check rejects it. The format
        ' check comes first, so ExactAge only gets text that isDate accepts. Above the maximum age
        ' there is only a notice, and only when makeAuswertung is set, with focus left alone.
        ' Below the minimum age there is an error and focus returns.
        If Not (txtbxGeburtsDatum.Text = "") Then
            'Eingabe prüfen
            If Not (isDate(txtbxGeburtsDatum.Text)) Then
                MessageBox.Show(MSGPatientDatumFormat, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtbxGeburtsDatum.Focus()
            ElseIf ExactAge(txtbxGeburtsDatum.Text) > PatientMaxAlter Then
                If makeAuswertung Then
                    MessageBox.Show(MSGPatientAlterIstGroesserAlsMaxAlter.Replace("#PatientMaxAlter", CStr(PatientMaxAlter)), "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            ElseIf ExactAge(txtbxGeburtsDatum.Text) < PatientMinAlter Then
                MessageBox.Show(MSGPatientAlterIstInDerZukunft, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtbxGeburtsDatum.Focus()
            End If
        End If
    End Sub

    Private Sub txtbxAusbildungsJahre_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbxAusbildungsJahre.Leave
        ' IsNumeric also accepts fractions. For example, "0.4" passes, CInt rounds it to 0, and
        ' the "too small" message follows.
        If Not (txtbxAusbildungsJahre.Text = "") Then
            'Eingabe prüfen
            If Not (IsNumeric(txtbxAusbildungsJahre.Text)) Then
                MessageBox.Show(MSGPatientGesamtDauerAusbildung, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtbxAusbildungsJahre.Focus()
            ElseIf CInt(txtbxAusbildungsJahre.Text) <= 0 Then
                MessageBox.Show(MSGPatientGesamtDauerAusbildungZuKlein, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtbxAusbildungsJahre.Focus()
            End If
        End If
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        'Daten übernehmen
        Dim Ausbildungsjahre As Integer
        Dim Geschlecht, serie, testtyp As String
        Dim dt As String
        Dim ausb, diag As Integer
        Dim patSaved As Boolean = True
        ' In the demo version nothing is saved and only a notice is shown.
        If isDemoVersion = False Then          'nur wenn kein Demo-Version läuft
            ' Training years are required only when makeAuswertung is set.
            If ((txtbxName.Text = "") Or (txtbxVorname.Text = "") Or (txtbxGeburtsDatum.Text = "") _
                 Or (makeAuswertung And txtbxAusbildungsJahre.Text = "")) Then
                MessageBox.Show(MSGPatientAlleFelderAusfuellenOderPatientLaden, "Patientendaten", MessageBoxButtons.OK)
                txtbxName.Focus()
            Else
                ' The test timestamp is stored as text in the current culture's date format.
                dt = CStr(Now)
                ausb = CInt(cmbxAusbildung.SelectedValue)
                diag = CInt(cmbxDiagnose.SelectedValue)
                ' A failed conversion is swallowed, for example an empty field when makeAuswertung
                ' is False, and Ausbildungsjahre stays 0.
                Try
                    Ausbildungsjahre = CInt(txtbxAusbildungsJahre.Text)
                Catch ex As Exception
                End Try
                If rdbtnWeiblich.Checked = True Then
                    Geschlecht = "w"
                Else
                    Geschlecht = "m"
                End If

                If rdbtnSerieA.Checked Then
                    serie = "A"
                Else
                    serie = "B"
                End If
                If rdbtnVerlauf.Checked = True Then
                    testtyp = TestStatus_Verlauf
                Else
                    testtyp = TestStatus_Eingang
                End If

                ' Patient erstellen
                If Patient Is Nothing Then
                    ' A new patient is saved right away, and patSaved takes the result of
                    ' SavePatient.
                    Patient = New clPatient(txtbxName.Text, txtbxVorname.Text, CChar(Geschlecht), txtbxGeburtsDatum.Text, Ausbildungsjahre, ausb, diag)
                    patSaved = Patient.SavePatient()
                    'Übergebenen Patienten speichern ( = Änderung)
                ElseIf Patient.Name <> txtbxName.Text Or
                    Patient.Vorname <> txtbxVorname.Text Or
                    Patient.Geburtsdatum <> txtbxGeburtsDatum.Text Or
                    CStr(Patient.Geschlecht) <> Geschlecht Or
                    Patient.AusbildungsJahre <> Ausbildungsjahre Or
                    Patient.Id_Ausbildung <> ausb Or
                    Patient.Id_Diagnose <> diag Then
                    ' Reached only if at least one field differs from the loaded patient. If the
                    ' user answers No, the Patient keeps its old data and patSaved stays True, so
                    ' the test is still added to the unchanged patient.
                    Dim dr As DialogResult = MessageBox.Show(MSGPatientAenderungPatientenDatenSpeichern, _
                                                              "Änderungen speichern?", MessageBoxButtons.YesNo)
                    If dr = Windows.Forms.DialogResult.Yes Then
                        Patient.Name = txtbxName.Text
                        Patient.Vorname = txtbxVorname.Text
                        Patient.Geschlecht = CChar(Geschlecht)
                        Patient.Geburtsdatum = txtbxGeburtsDatum.Text
                        Patient.Id_Ausbildung = ausb
                        Patient.Id_Diagnose = diag
                        Patient.AusbildungsJahre = Ausbildungsjahre
                        patSaved = Patient.SavePatient()
                    End If
                End If
                ' The test is attached only after a successful save. On failure the reset clears
                ' Patient and every entry, so the user starts again from empty fields.
                If patSaved Then
                    Patient.addTest(dt, serie, testtyp)
                    'Vollständige Daten ==> Dialog beenden
                    Me.Close()
                Else
                    'Patient nicht erfolgreich gespeichert ==> nochmal
                    frmPatientReset()
                    txtbxName.Focus()
                End If
            End If
        Else
            MessageBox.Show(MSGPatientDemoversion, "Patientendaten", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Clearing Patient first means the next btnLoad takes the "new patient" branch.
    ''' </summary>
    Private Sub btn_PatientNeu_Click(sender As Object, e As EventArgs) Handles btn_PatientNeu.Click
        'neuen Patienteneingaben anzeigen
        Patient = Nothing
        frmPatientReset()
        txtbxName.Focus()
    End Sub


    ''' <summary>
    ''' Paired with rdbtnVerlauf_CheckedChanged. Switching the test type fires both handlers, and
    ''' both pick the same series: entry selects A, follow-up selects B. The series can still be
    ''' changed by hand afterwards.
    ''' </summary>
    Private Sub rdbtnEingang_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnEingang.CheckedChanged
        'Eingang geklickt => Serie A; Verlauf geklickt => Serie B wählen
        If rdbtnEingang.Checked Then
            rdbtnSerieA.Checked = True
        Else
            rdbtnSerieB.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors rdbtnEingang_CheckedChanged, so the series follows the test type whichever radio
    ''' button raises the event.
    ''' </summary>
    Private Sub rdbtnVerlauf_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnVerlauf.CheckedChanged
        'Verlauf geklickt => Serie B; Eingang geklickt => Serie A wählen
        If rdbtnVerlauf.Checked Then
            rdbtnSerieB.Checked = True
        Else
            rdbtnSerieA.Checked = True
        End If
    End Sub


End Class
