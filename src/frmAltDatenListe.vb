''' <summary>
''' Lets the user pick rows of old patient test data, loaded through clFile, and import each chosen
''' row as a new clPatient record. Load turns the loaded list into the grid: the first entry
''' supplies column names, and the remaining entries become rows. Load also records the indices of
''' the Import, Geburtsdatum and Dauer columns, and btnOK_Click depends on them. btnOK_Click runs in
''' two passes. It first checks the marked rows and colours any bad cells. Only if every marked row
''' passes does it rebuild each one, reading grid cells by name into the shared v* fields. It then
''' adds the test, its tasks and move times, and saves.
''' </summary>
Public Class frmAltDatenListe

#Region "Declarations"
    Private vFile As clFile
    Private AltDatenLst As ArrayList
    ''' <summary>
    ''' Each of these stays -1 until Load finds a header containing the matching text, so
    ''' btnOK_Click can only index cells after a successful Load.
    ''' </summary>
    Private ColIndexImport As Integer = -1
    Private ColIndexAlter As Integer = -1
    Private ColIndexBildung As Integer = -1

    ' Old Data Member
    Private vName As String
    Private vVorname As String
    Private vLebensAlter As String
    Private vGeburtsdatum As String
    Private vGeschlecht As Char
    Private vAusbildungsjahre As String
    Private vBildung As String
    Private vStatus As String
    Private vDiagnose As String
    Private vTestDatum As String
    Private vTestZeit As String
    Private vTestStatus As String
    Private vIdAusbildung As Integer
    Private vIdDiagnose As Integer

    Private vAufgabenSerie As String
    Private vAuNr As Integer
    Private vNMin As Integer
    Private vZuege As Integer
    Private vFehler As Integer
    Private vAuIsOk As Boolean
    Private vZugZeit As String
    Private vZugNr As Integer
#End Region

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Abort tells the caller that nothing was imported.
        Me.DialogResult = DialogResult.Abort
        Me.Close()

    End Sub

    Private Sub frmAltDatenListe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The flag is handed to loadFile and afterwards picks which import instruction text is
        ' shown.
        Dim isNewVersion As Boolean = False

        chckbx_AlleDatensaetze.Visible = False
        chckbx_AlleDatensaetze.Enabled = False
        chckbx_AlleDatensaetze.Checked = False

        ' Clearing both rows and columns lets Load rebuild the grid from scratch, since the column
        ' layout comes entirely from the loaded header.
        dtgrdvwAltDatenLst.Rows.Clear()
        dtgrdvwAltDatenLst.Columns.Clear()
        vFile = New clFile
        AltDatenLst = vFile.loadFile(isNewVersion)

        ' An empty list means there is nothing to choose from, so the form closes at once with
        ' Abort.
        If AltDatenLst.Count > 0 Then

            txtbx_ImportAnweisung.Font = fontImportAnweisung

            '------------------------------------------------------------------------
            'Einstellung der TextBox Anweisungen für das Importieren 
            If isNewVersion Then
                txtbx_ImportAnweisung.Text = strImportAnweisung_NewVersion
            Else
                txtbx_ImportAnweisung.Text = strImportAnweisung_OldVersion
            End If
            '-------------------------------------------------------------------------

            'Hinzufügen Columns ----------------------------------------------
            Dim checkColumn As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            ' The check box column becomes column 0, which the select-all check box toggles.
            Me.dtgrdvwAltDatenLst.Columns.Add(checkColumn)

            ' ColumnCount counts the check box column already added, so the grid has one column
            ' fewer than the header array has entries. For example, a 10-entry header gives
            ' columns 0 to 8, named by header entries 0 to 8, so the last header entry names no
            ' column.
            dtgrdvwAltDatenLst.ColumnCount = (DirectCast(AltDatenLst.Item(0), String()).Length() - 1)

            For j As Integer = 0 To dtgrdvwAltDatenLst.ColumnCount - 1
                dtgrdvwAltDatenLst.Columns(j).Name = DirectCast(AltDatenLst.Item(0), String())(j)
                ' Matching uses IndexOf on the name, so any header containing "Import",
                ' "Geburtsdatum" or "Dauer" matches. Only these three matched columns stay
                ' editable.
                If dtgrdvwAltDatenLst.Columns(j).Name.IndexOf("Import") > -1 Then
                    ColIndexImport = j
                    dtgrdvwAltDatenLst.Columns(j).ReadOnly = False
                ElseIf dtgrdvwAltDatenLst.Columns(j).Name.IndexOf("Geburtsdatum") > -1 Then
                    ColIndexAlter = j
                    dtgrdvwAltDatenLst.Columns(j).ReadOnly = False
                ElseIf dtgrdvwAltDatenLst.Columns(j).Name.IndexOf("Dauer") > -1 Then
                    ColIndexBildung = j
                    dtgrdvwAltDatenLst.Columns(j).ReadOnly = False
                Else
                    dtgrdvwAltDatenLst.Columns(j).ReadOnly = True
                End If
            Next

            'Hinzufügen Rows --------------------------------------------------
            For i As Integer = 1 To AltDatenLst.Count - 1
                ' Entries 1 and up are the data rows. Each string array fills the cells in column
                ' order, starting with column 0.
                dtgrdvwAltDatenLst.Rows.Add(DirectCast(AltDatenLst.Item(i), String()))
            Next

            chckbx_AlleDatensaetze.Visible = True
            chckbx_AlleDatensaetze.Enabled = True

        Else
            Me.DialogResult = DialogResult.Abort
            Me.Close()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim vPatient As clPatient
        Dim vDone As Boolean = False
        Dim ImportRows As Integer
        Dim ImportErrors As Integer
        Dim blnFieldsError As Boolean = False

        ImportRows = 0
        ImportErrors = 0

        ' The demo version only shows a message and imports nothing.
        If isDemoVersion Then
            MessageBox.Show(MSGAltDatenDemoversion, "Mitteilung", MessageBoxButtons.OKCancel)

        Else

            ' --- Prüfe inhalt der Zellen Alter und Geburtsdatum, Dauer und Bildung ---------------------------
            For zeile As Integer = 0 To dtgrdvwAltDatenLst.Rows.Count - 1
                ' The first pass only validates and colours cells. Row selection is cleared,
                ' presumably so the red backgrounds are not hidden by selection colouring.
                dtgrdvwAltDatenLst.Rows(zeile).Selected = False
                If dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexImport).Value = True Then
                    If isDate(dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexAlter).Value) Then
                        dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexAlter).Style.BackColor = Color.White
                    Else
                        dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexAlter).Style.BackColor = Color.Red
                        blnFieldsError = True
                    End If
                    If isNumber(dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexBildung).Value) Then
                        dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexBildung).Style.BackColor = Color.White
                    Else
                        dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexBildung).Style.BackColor = Color.Red
                        blnFieldsError = True
                    End If
                    ' The Import cell turns red whenever either check fails, so the user can spot
                    ' the rows that block the import.
                    If (isDate(dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexAlter).Value) = False) Or (isNumber(dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexBildung).Value) = False) Then
                        dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexImport).Style.BackColor = Color.Red
                    Else
                        dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexImport).Style.BackColor = Color.White
                    End If
                Else
                    ' Unmarked rows are reset to white, which clears red marks left by an earlier
                    ' click.
                    dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexImport).Style.BackColor = Color.White
                    dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexAlter).Style.BackColor = Color.White
                    dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexBildung).Style.BackColor = Color.White
                End If
            Next
            Me.Refresh()
            '--------------------------------------------------------------------

            If blnFieldsError Then
                MessageBox.Show(MsgImportAnweisungDatensaetze, "Mitteilung", MessageBoxButtons.OKCancel)
            Else
                For zeile As Integer = 0 To dtgrdvwAltDatenLst.Rows.Count - 1
                    If dtgrdvwAltDatenLst.Rows(zeile).Cells(ColIndexImport).Value = True Then
                        vName = dtgrdvwAltDatenLst.Rows(zeile).Cells("Name").Value
                        vVorname = dtgrdvwAltDatenLst.Rows(zeile).Cells("Vorname").Value
                        vGeschlecht = dtgrdvwAltDatenLst.Rows(zeile).Cells("Geschlecht").Value
                        ' Reading a cell by a column name that does not exist throws. So when the
                        ' header has no "Alter / Geburtsdatum" column, the value is taken from
                        ' "Geburtsdatum" instead.
                        Try
                            vGeburtsdatum = dtgrdvwAltDatenLst.Rows(zeile).Cells("Alter / Geburtsdatum").Value
                        Catch ex As Exception
                            vGeburtsdatum = dtgrdvwAltDatenLst.Rows(zeile).Cells("Geburtsdatum").Value
                        End Try

                        vAusbildungsjahre = dtgrdvwAltDatenLst.Rows(zeile).Cells("Dauer").Value
                        vBildung = dtgrdvwAltDatenLst.Rows(zeile).Cells("Bildung").Value
                        vDiagnose = dtgrdvwAltDatenLst.Rows(zeile).Cells("Diagnose").Value
                        vTestStatus = dtgrdvwAltDatenLst.Rows(zeile).Cells("Untersuchung").Value

                        ' Times shorter than 6 characters get seconds added, so "14:30" becomes
                        ' "14:30:00". The result is then combined with the date as "Datum Zeit".
                        If dtgrdvwAltDatenLst.Rows(zeile).Cells("Zeit").Value.ToString.Length < 6 Then
                            vTestZeit = dtgrdvwAltDatenLst.Rows(zeile).Cells("Zeit").Value & ":00"
                        Else
                            vTestZeit = dtgrdvwAltDatenLst.Rows(zeile).Cells("Zeit").Value
                        End If
                        vTestDatum = dtgrdvwAltDatenLst.Rows(zeile).Cells("Datum").Value & " " & vTestZeit
                        vStatus = dtgrdvwAltDatenLst.Rows(zeile).Cells("Status").Value
                        vAufgabenSerie = dtgrdvwAltDatenLst.Rows(zeile).Cells("Aufgabenserie").Value

                        ' The second pass already checked Dauer with isNumber, which CInt relies
                        ' on here.
                        vPatient = New clPatient(vName, vVorname, vGeschlecht, vGeburtsdatum, CInt(vAusbildungsjahre))
                        vPatient.Ausbildung = vBildung
                        vPatient.Diagnose = vDiagnose

                        vPatient.addTest(vTestDatum, vAufgabenSerie, vTestStatus)
                        vPatient.Set_Status(vStatus)
                        ' Start and end times are both set to the test timestamp.
                        vPatient.Set_StartZeitpunkt(vTestDatum)
                        vPatient.Set_EndZeitpunkt(vTestDatum)

                        ' Task numbers start at 1, and NMin is the loop index plus 3. The first
                        ' task gets number 1 and NMin 3, and the fifth gets number 5 and NMin 7.
                        For AuNr As Integer = 0 To nAufgaben - 1
                            vAuNr = AuNr + 1
                            vNMin = AuNr + 3

                            vPatient.addAufgabe(vAuNr, vNMin)
                            Try

                                Try
                                    ' If the move or error count column is missing or cannot be
                                    ' converted, both counts fall back to 0 for this task.
                                    vZuege = CInt(dtgrdvwAltDatenLst.Rows(zeile).Cells("Zuege" & vAuNr.ToString).Value)
                                    vFehler = CInt(dtgrdvwAltDatenLst.Rows(zeile).Cells("Fehler" & vAuNr.ToString).Value)
                                Catch ex As Exception
                                    vZuege = 0
                                    vFehler = 0
                                End Try

                                vAuIsOk = True

                                ' Per Schleife durchlaufen, immer ein Zeit eintragen
                                ' in letzter Spalte des Datensatzes steht "Aufgabe abgebrochen"

                                For ii As Integer = 0 To (NZeiten_ExportCSVFile - 1)
                                    Try
                                        vZugNr = ii + 1
                                        vZugZeit = dtgrdvwAltDatenLst.Rows(zeile).Cells("Zeiten" & vAuNr.ToString() & "-" & vZugNr.ToString()).Value.ToString()

                                        If vZugZeit.IndexOf(Status_AufgabeAbbruch) > -1 Then
                                            vAuIsOk = False
                                            Exit For
                                        ElseIf vZugZeit = "" Then
                                            Exit For
                                        Else
                                            ' getZugZeitMsec turns the time text into
                                            ' milliseconds, and the last two arguments are always
                                            ' 0 here.
                                            vPatient.addZugZeiten(vAuNr, vZugNr, getZugZeitMsec(vZugZeit), 0, 0)
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next

                                vPatient.addErgebnisAufgabe(vAuNr, vZuege, vFehler, 0, vAuIsOk)
                            Catch ex As Exception
                            End Try
                        Next

                        ' Each row is saved separately, and its result is added to either the
                        ' success count or the failure count.
                        vDone = vPatient.SaveImpPatient

                        If vDone Then
                            ImportRows += 1
                        Else
                            ImportErrors += 1
                        End If

                    End If

                Next
                ' The report is shown whenever at least one marked row was attempted, even if
                ' every save failed. Setting DialogResult to OK also closes the form when it was
                ' opened modally.
                If ImportRows > 0 Or ImportErrors > 0 Then
                    ' The placeholders #ImportRows and #ImportErrors in the message text are
                    ' replaced with the two counts.
                    MessageBox.Show(MsgImportErfolgreich.Replace("#ImportRows", ImportRows.ToString).Replace("#ImportErrors", ImportErrors.ToString), "Mitteilung", MessageBoxButtons.OK)
                    Me.DialogResult = DialogResult.OK
                Else
                    ' This branch means no row was marked, and the form stays open.
                    MessageBox.Show(MsgImportKeineDatensaetze, "Mitteilung", MessageBoxButtons.OKCancel)
                End If
            End If
        End If
    End Sub

    Private Sub chckbx_AlleDatensaetze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chckbx_AlleDatensaetze.CheckedChanged
        ' Every row's column 0 is set to match the check box, which marks or unmarks the whole
        ' list for import.
        If chckbx_AlleDatensaetze.Checked = True Then
            For zeile As Integer = 0 To dtgrdvwAltDatenLst.Rows.Count - 1
                dtgrdvwAltDatenLst.Rows(zeile).Cells(0).Value = True
            Next
        Else
            For zeile As Integer = 0 To dtgrdvwAltDatenLst.Rows.Count - 1
                dtgrdvwAltDatenLst.Rows(zeile).Cells(0).Value = False
            Next
        End If
        ' The refresh makes the changed check marks show at once.
        dtgrdvwAltDatenLst.Refresh()
    End Sub

End Class
