' Main start form: its buttons open modal dialogs for patient data, instructions, results, options
' and tasks, and start a test run. On load it sets the version label, picks the CSV export file,
' sets font sizes and creates the shared data access and configuration objects when no
' configuration exists yet. A test needs a chosen patient unless the configuration allows testing
' without one. On close, matching PDF files in the home directory are deleted.
Imports System.IO

Public Class frmMain

    Private Sub btnPatDaten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPatDaten.Click

        frmPatDaten.ShowDialog(Me)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Me.Close()
    End Sub

    Private Sub btnAnweisung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnweisung.Click

        frmAnweisung.ShowDialog(Me)
    End Sub


    Private Sub btnErgebnisse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErgebnisse.Click

        frmErgebnis.ShowDialog(Me)

    End Sub

    Private Sub btnOptionen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptionen.Click

        frmOptionen.ShowDialog(Me)
    End Sub

    Private Sub btnAufgaben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAufgaben.Click

        frmAufgaben.ShowDialog()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim version As String = mGlobal.VersionInfo()
        Try
            ' A version string containing "3.0" anywhere is labelled as a demo, e.g. "3.0.1" shows
            ' "Demo 3.0.1".
            If version.IndexOf("3.0") > -1 Then
                Me.lblVersion.Text = "Demo " & version
            Else
                Me.lblVersion.Text = version
            End If

            ' When makeAuswertung is True the V31 export file is used, otherwise the V32 one.
            If mGlobal.makeAuswertung = True Then
                mGlobal.NZeiten_ExportCSVFile = mGlobal.NZeiten_ExportCSVFile_V31
            Else
                mGlobal.NZeiten_ExportCSVFile = mGlobal.NZeiten_ExportCSVFile_V32
            End If

            ' Bild setzen
            Me.PictureBox1.Image = My.Resources.PTCover
            ' set Font Sizes
            mGlobal.SetFontSizes()
            ' Configuration is created and loaded only when none exists yet, so an existing
            ' configData and sd are kept.
            If mGlobal.configData Is Nothing Then
                mGlobal.sd = New GetSetDbData()
                mGlobal.configData = New clConfig()
                mGlobal.configData.loadConfigData()
            End If

        Catch ex As Exception
            ' Any setup failure shows the error and closes the form.
            MessageBox.Show(MsgInitialisierungsFehler & vbNewLine & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dim pdfFile As String
        ' Matches every PDF whose name starts with pdfName; failed deletes are ignored so one
        ' locked file does not stop the rest.
        For Each pdfFile In Directory.GetFiles(mGlobal.strHomeDir, mGlobal.pdfName & "*.pdf")
            ' Delete a file by using File class static method...
            Try
                File.Delete(pdfFile)
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub btnTestStarten_Click(sender As Object, e As EventArgs) Handles btnTestStarten.Click
        ' Or evaluates both sides, so configData must already be set even when a patient exists.
        If Not mGlobal.Patient Is Nothing Or mGlobal.configData.TestOhnePatientOK = "j" Then
            If mGlobal.Patient Is Nothing Then
                mGlobal.Patient = New clPatient()
                mGlobal.Patient.isDummyPatient = True
                mGlobal.Patient.addTest(CStr(Now), mGlobal.configData.AufgabenSerie, "")
            Else
                ' A real patient's earlier tasks are cleared and the start time reset before each
                ' run.
                mGlobal.Patient.deleteAufgaben()
                mGlobal.Patient.Set_StartZeitpunkt(CStr(Now))
            End If
            ' Results are saved only on OK and only for a real patient; after OK a dummy patient
            ' is discarded instead.
            If frmTOL.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If mGlobal.Patient.isDummyPatient = False Then
                    mGlobal.Patient.Set_EndZeitpunkt(CStr(Now))
                    mGlobal.Patient.SaveTestErgebnisse()
                Else
                    mGlobal.Patient = Nothing
                End If
            End If
        Else
            MessageBox.Show(MsgFragePatientWaehlen, "Mitteilung", MessageBoxButtons.OK)
            Return
        End If

    End Sub
End Class
