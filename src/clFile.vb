''' <summary>
''' Exports the test results of a list of patients to a semicolon-separated UTF-8 text file, and
''' reads such files back for display. crtFile writes one header row, then one row per patient built
''' from its clPatient and clTest data. The columns depend on the shared settings makeAuswertung,
''' nAufgaben and NZeiten_ExportCSVFile. loadFile rejects a file unless testAltDatenFormat accepts
''' its header, and converts older rows to the current column layout. loadAltDaten then puts the
''' returned rows, minus the header, into a grid.
''' </summary>
Public Class clFile

    ''' <summary>
    ''' A header is accepted only if it has at least 85 fields, its first six names match, and field
    ''' 83 or 84 contains "Zeiten". The length check has to come first because the combined
    ''' condition uses non-short-circuit And/Or and would otherwise index past the array. For
    ''' example, an 84-field header returns False whatever its names are.
    ''' </summary>
    Private Function testAltDatenFormat(ByVal Titelzeile As String) As Boolean
        Dim testOK As Boolean = False
        Dim sarr() As String
        Dim nSpalten As Integer

        nSpalten = Titelzeile.Split(";").Length

        If nSpalten >= 85 Then
            sarr = Titelzeile.Split(";")

            ' Column 3 may be "Lebensalter" or "Geburtsdatum", the two header variants crtFile
            ' writes. Accepting "Zeiten" at either 83 or 84 lets a header shifted by one column
            ' pass.
            If sarr(0) = "Nr" And sarr(1) = "Name" And sarr(2) = "Vorname" And
               (sarr(3) = "Lebensalter" Or sarr(3) = "Geburtsdatum") And
               sarr(4) = "Geschlecht" And
               sarr(5) = "Bildung" And
               (sarr(83).Contains("Zeiten") Or sarr(84).Contains("Zeiten")) Then
                testOK = True
            End If
        End If
        testAltDatenFormat = testOK
    End Function

    ''' <summary>
    ''' Index 0 of AltDaten holds the header array from loadFile, so rows start at 1. Each element
    ''' must be a String array. A list holding only a header, or nothing, adds no rows.
    ''' </summary>
    Private Sub loadAltDaten(ByVal grdvwAltDaten As DataGridView, ByVal AltDaten As ArrayList)
        For i As Integer = 1 To AltDaten.Count - 1
            grdvwAltDaten.Rows.Add(CType(AltDaten(i), String()))
        Next
    End Sub

    ''' <summary>
    ''' Nothing happens when the list is empty or the dialog is cancelled. The chosen file is
    ''' overwritten, not appended to.
    ''' </summary>
    Public Sub crtFile(ByVal vPatienten As ArrayList)
        Dim saveDlg As New SaveFileDialog()
        Dim filename As String
        Dim sw As System.IO.StreamWriter
        Dim strb As New System.Text.StringBuilder
        Dim vPatient As clPatient
        Dim vtest As clTest

        Dim vTestwert As clTestWerte

        saveDlg.Filter = "Text-Datei|*.txt"
        saveDlg.Title = "Testergebnisse exportieren"

        If vPatienten.Count > 0 Then
            If (saveDlg.ShowDialog() = DialogResult.OK) Then
                Try
                    filename = saveDlg.FileName
                    sw = New System.IO.StreamWriter(filename, False, System.Text.Encoding.UTF8)
                    If Not sw Is Nothing Then
                        ' The header has 13 fixed columns with makeAuswertung (Geburtsdatum plus
                        ' Dauer) or 12 without, then 2 per task and NZeiten_ExportCSVFile per
                        ' task. For example, 3 tasks with 5 times each give 13 + 6 + 15 = 34
                        ' columns before any score columns. The data rows below follow the same
                        ' order.
                        With strb
                            ' die Titelzeile
                            If makeAuswertung Then
                                strb.Append("Nr;Name;Vorname;Geburtsdatum;Geschlecht;Bildung;Dauer;")
                                strb.Append("Untersuchung;Diagnose;Datum;Zeit;Status;Aufgabenserie;")
                            Else
                                strb.Append("Nr;Name;Vorname;Lebensalter;Geschlecht;Bildung;")
                                strb.Append("Untersuchung;Diagnose;Datum;Zeit;Status;Aufgabenserie;")
                            End If

                            For i As Integer = 1 To nAufgaben
                                strb.Append("Zuege" & i.ToString & ";" & "Fehler" & i.ToString & ";")
                            Next i

                            For i As Integer = 1 To nAufgaben
                                For j As Integer = 1 To NZeiten_ExportCSVFile
                                    strb.Append("Zeiten" & i.ToString & "-" & j.ToString & ";")
                                Next j
                            Next i

                            If makeAuswertung Then
                                For i As Integer = 1 To nAufgaben
                                    strb.Append(
                                        "Q_RW_" & i.ToString & ";" & "Q_Z_" & i.ToString & ";" &
                                        "Q_PR_" & i.ToString & ";" & "Zeit_RW_" & i.ToString & ";" &
                                        "Zeit_Z_" & i.ToString & ";" & "Zeit_PR_" & i.ToString & ";")

                                Next
                                strb.Append("Zuege_Ges;Richtige_RW_Ges;Richtige_Z_Ges;Richtige_PR_Ges;Fehler_RW_Ges;Fehler_Z_Ges;Fehler_PR_Ges;Q_RW_Ges;Q_Z_Ges;Q_Z_PR;")
                            End If
                        End With
                        sw.WriteLine(strb.ToString)

                        ' Row numbers are written 1-based from the list position. The same builder
                        ' is cleared and reused for every row.
                        For z As Integer = 0 To vPatienten.Count - 1
                            vPatient = vPatienten(z)
                            vtest = vPatient.getTest
                            strb.Clear()
                            With strb
                                If makeAuswertung Then
                                    ' The seventh field is AusbildungsJahreStr under the Dauer
                                    ' header. The Untersuchung column receives vtest.TestStatus,
                                    ' while Status receives vtest.Status.
                                    strb.Append((z + 1).ToString & ";" & vPatient.Name & ";" & vPatient.Vorname & ";" & vPatient.Geburtsdatum & ";" & vPatient.Geschlecht & ";" & vPatient.Ausbildung & ";" & vPatient.AusbildungsJahreStr & ";")
                                    strb.Append(vtest.TestStatus & ";" & vPatient.Diagnose & ";" & vtest.TestDatumTag & ";" & vtest.TestDatumZeit & ";" & vtest.Status & ";" & vtest.AufgabenSerie & "-Form;")
                                Else
                                    strb.Append((z + 1).ToString & ";" & vPatient.Name & ";" & vPatient.Vorname & ";" & vPatient.LebensAlterBeiTestDurchführung.ToString & ";" & vPatient.Geschlecht & ";" & vPatient.Ausbildung & ";")
                                    strb.Append(vtest.TestStatus & ";" & vPatient.Diagnose & ";" & vtest.TestDatumTag & ";" & vtest.TestDatumZeit & ";" & vtest.Status & ";" & vtest.AufgabenSerie & "-Form;")
                                End If

                                ' Only tests whose status equals Status_TestOk get task columns;
                                ' any other row ends after the Aufgabenserie field.
                                If vtest.Status = Status_TestOk Then
                                    For i As Integer = 1 To nAufgaben
                                        vTestwert = vtest.getTestWerte(i)
                                        ' When erg is not 1, ZugZeiten goes into the Zuege column
                                        ' and the Fehler column stays empty, so each task still
                                        ' fills two fields.
                                        If vTestwert.erg = 1 Then
                                            strb.Append(vTestwert.N_Erg.ToString & ";" & vTestwert.N_F1.ToString & ";")
                                        Else
                                            strb.Append(vTestwert.ZugZeiten & ";" & ";")
                                        End If
                                    Next
                                    For i As Integer = 1 To nAufgaben
                                        vTestwert = vtest.getTestWerte(i)
                                        If vTestwert.erg = 1 Then
                                            For j As Integer = 1 To NZeiten_ExportCSVFile
                                                strb.Append(vtest.getZugZeit(i, j) & ";")
                                            Next
                                        Else
                                            ' ZugZeiten is followed by NZeiten_ExportCSVFile
                                            ' separators, so it lands in the first time column and
                                            ' the rest stay empty, keeping later columns aligned.
                                            strb.Append(vTestwert.ZugZeiten)
                                            For j As Integer = 1 To NZeiten_ExportCSVFile
                                                strb.Append(";")
                                            Next
                                        End If
                                    Next
                                    If makeAuswertung Then
                                        ' Norm scores are written only for ages up to
                                        ' PatientMaxAlter. Older patients' rows end after the time
                                        ' columns. The last field has no trailing separator.
                                        If vPatient.LebensAlterBeiTestDurchführung <= PatientMaxAlter Then
                                            For i As Integer = 1 To nAufgaben
                                                vTestwert = vtest.getTestWerte(i)
                                                strb.Append(vTestwert.AS_Q_String & ";" & vTestwert.Z_Q & ";" & vTestwert.PR_Q & ";" & vTestwert.AS_Zeit_String & ";" & vTestwert.Z_Zeit & ";" & vTestwert.PR_Zeit & ";")
                                            Next
                                            strb.Append(vtest.NErgGes & ";" & vtest.ASRichtigeGes & ";" & vtest.ZRichtigeGes & ";" & vtest.PRRichtigeGes & ";" & vtest.ASFehlerGes & ";" & vtest.ZFehlerGes & ";" & vtest.PRFehlerGes & ";" & vtest.ASQGes & ";" & vtest.ZQGes & ";" & vtest.PRQGes)
                                        End If
                                    End If

                                End If
                            End With
                            sw.WriteLine(strb.ToString)
                        Next
                        sw.Flush()
                        sw.Close()
                        MessageBox.Show(MsgExportErfolgreich & filename)
                    End If
                Catch ex As Exception
                    ' Any exception is shown to the user rather than rethrown. Rows already
                    ' written are still flushed when Finally closes the writer.
                    MessageBox.Show(MsgExportFehlgeschlagen & ex.Message)
                Finally
                    If Not sw Is Nothing Then
                        sw.Close()
                        sw.Dispose()
                    End If

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Element 0 of the returned list is the header array, and later elements are the split data
    ''' rows. The list is empty if the dialog is cancelled or the header is rejected. isNewVersion
    ''' becomes False only for headers without "Dauer".
    ''' </summary>
    Public Function loadFile(ByRef isNewVersion As Boolean) As ArrayList
        Dim openDlg As New OpenFileDialog()
        Dim filename As String
        Dim fs As System.IO.Stream
        Dim sr As System.IO.StreamReader
        Dim linestr As String
        Dim sarr() As String
        Dim indLine As Integer = 0
        Dim testOK As Boolean = False
        Dim returnAL As New ArrayList
        Dim indSemicolon, lineL As Integer

        openDlg.Filter = "Txt-Datei|*.txt"
        openDlg.Title = "Altdaten importieren"

        isNewVersion = True


        If (openDlg.ShowDialog() = DialogResult.OK) Then
            Try
                fs = openDlg.OpenFile()
                If Not fs Is Nothing Then
                    filename = openDlg.FileName

                    ' Encoding.Default applies to files without a byte order mark. This
                    ' StreamReader constructor still detects the UTF-8 mark that crtFile's writer
                    ' emits.
                    sr = New System.IO.StreamReader(fs, System.Text.Encoding.Default)
                    If Not sr Is Nothing Then
                        While Not sr.EndOfStream
                            linestr = sr.ReadLine
                            indLine = indLine + 1
                            If indLine = 1 Then
                                ' die Titelzeile
                                testOK = testAltDatenFormat(linestr)
                                If Not testOK Then
                                    MessageBox.Show(MsgImportDateiFehler.Replace("#FileName", filename))
                                    Exit While
                                End If

                                If linestr.IndexOf("Dauer") < 0 Then
                                    ' ältere Version ohne Spalte "Dauer" => Spalte ergänzen
                                    isNewVersion = False
                                    ' Inserting "Dauer" after "Bildung" gives older headers the
                                    ' same column positions as newer ones; the rows get the
                                    ' matching empty field below.
                                    linestr = linestr.Replace("Bildung", "Bildung;Dauer")
                                End If

                                sarr = linestr.Split(";")
                                For i As Integer = 0 To sarr.Length - 1
                                    ' The "Nr" column is renamed because data rows put "False"
                                    ' there instead of their number. "Lebensalter" is renamed
                                    ' because the column may hold either an age or a birth date.
                                    sarr(i) = setFirstLettertoUpper(sarr(i).Replace("Nr", "Import ?")).Replace("Lebensalter", "Alter / Geburtsdatum")
                                Next
                                returnAL.Add(sarr)

                            Else
                                ' Everything up to the first semicolon is replaced by "False", so
                                ' "3;Muster;..." becomes "False;Muster;...". A line without a
                                ' semicolon gives index -1, so the whole line is kept and "False;"
                                ' is prepended.
                                indSemicolon = linestr.IndexOf(";")
                                lineL = linestr.Length

                                linestr = linestr.Substring(indSemicolon + 1, lineL - indSemicolon - 1)
                                linestr = "False;" & linestr
                                ' In older rows, an extra separator before these two Untersuchung
                                ' values creates the empty Dauer field, so
                                ' "...;Abitur;Eingangsuntersuchung;..." becomes
                                ' "...;Abitur;;Eingangsuntersuchung;...".
                                If Not isNewVersion Then
                                    linestr = linestr.Replace("Eingangsuntersuchung", ";Eingangsuntersuchung")
                                    linestr = linestr.Replace("Verlaufsuntersuchung", ";Verlaufsuntersuchung")
                                End If
                                sarr = linestr.Split(";")
                                returnAL.Add(sarr)
                            End If
                        End While

                    End If

                    fs.Close()
                End If

            Catch ex As Exception
                ' fs is Nothing if OpenFile threw. Rows added before the exception are still
                ' returned.
                If Not fs Is Nothing Then
                    fs.Close()
                    fs.Dispose()
                End If

                MessageBox.Show(MsgImportFehlgeschlagen & ex.Message)

            End Try
        End If
        loadFile = returnAL
    End Function
End Class
