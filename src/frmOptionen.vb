''' <summary>
''' Shows and edits the program settings held in the shared configData object. On load, each stored
''' flag ("j"/"n", or "A"/"B" for the task series) selects one of a pair of radio buttons, and the
''' ball speed sets an inverted scrollbar. The exit button writes every control back into
''' configData, persists it with saveConfigData and closes the form. Cancel closes without writing
''' anything, so configData keeps its loaded values.
''' </summary>
Public Class frmOptionen
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Only the "Ja" button is tested, so any other state is stored as "n".
        If rdbtnOhnePatDatenJa.Checked = True Then
            configData.TestOhnePatientOK = "j"
        Else
            configData.TestOhnePatientOK = "n"
        End If

        If rdbtnSerieA.Checked = True Then
            configData.AufgabenSerie = "A"
        Else
            configData.AufgabenSerie = "B"
        End If

        If rdbtnLoesungsWegJa.Checked = True Then
            configData.LoesungsWegSpeichern = "j"
        Else
            configData.LoesungsWegSpeichern = "n"
        End If

        If rdbtnKugelBewegungJA.Checked = True Then
            configData.KugelBewegungZeigen = "j"
        Else
            configData.KugelBewegungZeigen = "n"
        End If

        If rdbtnEnablePatientLoeschenJa.Checked = True Then
            configData.EnablePatientLoeschenOK = "j"
        Else
            configData.EnablePatientLoeschenOK = "n"
        End If

        If rdbtnEnableTestLoeschenJa.Checked = True Then
            configData.EnableTestdatenLoeschenOK = "j"
        Else
            configData.EnableTestdatenLoeschenOK = "n"
        End If

        If rdbtnEnablePatientImportJa.Checked = True Then
            configData.EnablePatientImportOK = "j"
        Else
            configData.EnablePatientImportOK = "n"
        End If

        ' The scrollbar runs opposite to the stored speed: with Maximum 20, a slider at 15 stores
        ' 5, and loading 5 puts the slider back at 15.
        configData.KugelGeschwindigkeit = HScrollBarKugel.Maximum - HScrollBarKugel.Value

        ' Persisting comes after every field is set, so the saved file reflects all of this
        ' dialog's choices.
        configData.saveConfigData()
        Me.Close()
    End Sub

    Private Sub frmOptionen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The solution-path radio group is hidden, but its checked state is still loaded here and
        ' saved on exit.
        grpbxSaveLoesungsweg.Visible = False

        ' Any value other than "j" selects "Nein", so an unknown stored value becomes "n" on the
        ' next save.
        If configData.TestOhnePatientOK = "j" Then
            rdbtnOhnePatDatenJa.Checked = True
        Else
            rdbtnOhnePatDatenNein.Checked = True
        End If

        If configData.AufgabenSerie = "A" Then
            rdbtnSerieA.Checked = True
        Else
            rdbtnSerieB.Checked = True
        End If

        If configData.LoesungsWegSpeichern = "j" Then
            rdbtnLoesungsWegJa.Checked = True
        Else
            rdbtnLoesungsWegNein.Checked = True
        End If

        If configData.KugelBewegungZeigen = "j" Then
            rdbtnKugelBewegungJA.Checked = True
        Else
            rdbtnKugelBewegungNein.Checked = True
        End If

        If configData.EnablePatientLoeschenOK = "j" Then
            rdbtnEnablePatientLoeschenJa.Checked = True
        Else
            rdbtnEnablePatientLoeschenNein.Checked = True
        End If

        If configData.EnablePatientImportOK = "j" Then
            rdbtnEnablePatientImportJa.Checked = True
        Else
            rdbtnEnablePatientImportNein.Checked = True
        End If

        If configData.EnableTestdatenLoeschenOK = "j" Then
            rdbtnEnableTestLoeschenJa.Checked = True
        Else
            rdbtnEnabletestLoeschenNein.Checked = True
        End If


        HScrollBarKugel.Minimum = 0
        HScrollBarKugel.Maximum = 20
        ' 20 / 10 gives the Double 2.0, which is converted to the Integer 2.
        HScrollBarKugel.LargeChange = HScrollBarKugel.Maximum / 10
        ' A stored speed outside 0 to 20 puts Value outside the scrollbar's range, and assigning
        ' it then throws.
        HScrollBarKugel.Value = HScrollBarKugel.Maximum - configData.KugelGeschwindigkeit
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
