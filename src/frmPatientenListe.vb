''' <summary>
''' Lets the user pick a patient from a read-only grid and, on OK, builds the shared Patient object
''' from the selected row's cells. Every grid load opens sd, fills dtgrdvwPatLst through
''' sd.loadPatLst and closes sd again. Delete and import both reload the grid the same way
''' afterwards. A delete also sets Patient to Nothing.
''' </summary>
Public Class frmPatientenListe
    Private id_patient As Integer
    Private id_ausbildung As Integer
    Private id_diagnose As Integer
    Private AusbildungsJahre As Integer
    Private Nachname As String
    Private Vorname As String
    Private Geburtsdatum As String
    Private Geschlecht As Char
    Private Timestamp As String
    Private AufgabenSerie As Char

    Private Sub frmPatientenListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' loadPatLst makes the grid's columns and hides id, id_ausbildung and id_diagnose, which
        ' btnOK_Click reads.
        sd.Open()
        sd.loadPatLst(dtgrdvwPatLst)
        sd.close()

        ' Read-only with no new-row line, so each selected row is a real patient record that
        ' btnOK_Click and btnLoeschen_Click can read by column name.
        dtgrdvwPatLst.ReadOnly = True
        dtgrdvwPatLst.AllowUserToAddRows = False


        ' Only the exact string "j" enables the button; any other value leaves it disabled, and
        ' nothing else in this form enables it later.
        If configData.EnablePatientLoeschenOK = "j" Then
            btnLoeschen.Enabled = True
        Else
            btnLoeschen.Enabled = False
        End If

        If configData.EnablePatientImportOK = "j" Then
            btnImport.Enabled = True
        Else
            btnImport.Enabled = False
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click


    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim vDataGridViewRow As DataGridViewRow

        ' Only the first selected row counts; with no selection the dialog ends as Cancel and
        ' Patient is left as it was.
        If dtgrdvwPatLst.SelectedRows.Count > 0 Then

            vDataGridViewRow = dtgrdvwPatLst.SelectedRows(0)

            id_patient = vDataGridViewRow.Cells("id").Value
            id_ausbildung = vDataGridViewRow.Cells("id_ausbildung").Value
            id_diagnose = vDataGridViewRow.Cells("id_diagnose").Value
            Nachname = vDataGridViewRow.Cells("Name").Value.ToString
            Vorname = vDataGridViewRow.Cells("Vorname").Value.ToString
            ' Geschlecht is a Char, so the implicit conversion keeps only the first character of
            ' the cell text.
            Geschlecht = vDataGridViewRow.Cells("Geschlecht").Value.ToString
            Geburtsdatum = Microsoft.VisualBasic.Format(vDataGridViewRow.Cells("GeburtsDatum").Value, strFormat_ddMMyyyy)

            ' The cell text is converted implicitly back into the Integer field.
            AusbildungsJahre = vDataGridViewRow.Cells("AusbildungsJahre").Value.ToString
            Timestamp = vDataGridViewRow.Cells("AnlegeZeitpunkt").Value.ToString

            Patient = New clPatient(id_patient, Nachname, Vorname, Geschlecht, Geburtsdatum, AusbildungsJahre, id_ausbildung, id_diagnose)

            ' Setting DialogResult on the modal form ends it and returns OK to the caller, which
            ' can then read the new Patient.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else
            DialogResult = System.Windows.Forms.DialogResult.Cancel

        End If

    End Sub

    Private Sub btnLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoeschen.Click

        Dim vDataGridViewRow As DataGridViewRow
        Dim vDialogResult As DialogResult

        If dtgrdvwPatLst.SelectedRows.Count > 0 Then

            vDialogResult = MessageBox.Show(MsgFragePatientLoeschen, "Mitteilung", MessageBoxButtons.OKCancel)

            If vDialogResult = System.Windows.Forms.DialogResult.OK Then

                vDataGridViewRow = dtgrdvwPatLst.SelectedRows(0)

                id_patient = vDataGridViewRow.Cells("id").Value

                ' Deleting needs only the id; Patient is then set to Nothing, so no deleted record
                ' stays selected.
                Patient = New clPatient(id_patient)

                Patient.Delete()

                Patient = Nothing

                sd.Open()
                sd.loadPatLst(dtgrdvwPatLst)
                sd.close()

            End If

        Else

            MessageBox.Show(MsgFragePatientLoeschenNichtGewaehlt, "Mitteilung", MessageBoxButtons.OK)

        End If

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim vDialogResult As DialogResult

        vDialogResult = MessageBox.Show(MsgFrageImportTestDaten, "Mitteilung", MessageBoxButtons.OKCancel)

        If vDialogResult = System.Windows.Forms.DialogResult.OK Then

            ' The grid is reloaded only when the import dialog reports OK; a cancelled import
            ' leaves the list as it was.
            If frmAltDatenListe.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                ' Database öffen
                sd.Open()

                ' Datagrid neu laden
                sd.loadPatLst(dtgrdvwPatLst)

                ' Database schließen
                sd.close()

            End If

        End If

    End Sub

End Class
