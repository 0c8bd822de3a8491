<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPatDaten
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDatumZeit = New System.Windows.Forms.Label()
        Me.txtbxName = New System.Windows.Forms.TextBox()
        Me.txtbxVorname = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpbxGeschlecht = New System.Windows.Forms.GroupBox()
        Me.rdbtnMaennlich = New System.Windows.Forms.RadioButton()
        Me.rdbtnWeiblich = New System.Windows.Forms.RadioButton()
        Me.grpbxAusbildung = New System.Windows.Forms.GroupBox()
        Me.cmbxAusbildung = New System.Windows.Forms.ComboBox()
        Me.grpbxZeitpunkt = New System.Windows.Forms.GroupBox()
        Me.rdbtnVerlauf = New System.Windows.Forms.RadioButton()
        Me.rdbtnEingang = New System.Windows.Forms.RadioButton()
        Me.grpbxDiagnose = New System.Windows.Forms.GroupBox()
        Me.cmbxDiagnose = New System.Windows.Forms.ComboBox()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtbxGeburtsDatum = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnPatientenListe = New System.Windows.Forms.Button()
        Me.grpbxAufgabenserie = New System.Windows.Forms.GroupBox()
        Me.rdbtnSerieB = New System.Windows.Forms.RadioButton()
        Me.rdbtnSerieA = New System.Windows.Forms.RadioButton()
        Me.txtbxAusbildungsJahre = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_PatientNeu = New System.Windows.Forms.Button()
        Me.grpbxGeschlecht.SuspendLayout()
        Me.grpbxAusbildung.SuspendLayout()
        Me.grpbxZeitpunkt.SuspendLayout()
        Me.grpbxDiagnose.SuspendLayout()
        Me.grpbxAufgabenserie.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDatumZeit
        '
        Me.lblDatumZeit.BackColor = System.Drawing.Color.White
        Me.lblDatumZeit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDatumZeit.Location = New System.Drawing.Point(391, 200)
        Me.lblDatumZeit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDatumZeit.MaximumSize = New System.Drawing.Size(133, 24)
        Me.lblDatumZeit.MinimumSize = New System.Drawing.Size(89, 24)
        Me.lblDatumZeit.Name = "lblDatumZeit"
        Me.lblDatumZeit.Size = New System.Drawing.Size(132, 24)
        Me.lblDatumZeit.TabIndex = 0
        Me.lblDatumZeit.Text = "lblDatumZeit"
        '
        'txtbxName
        '
        Me.txtbxName.Location = New System.Drawing.Point(20, 40)
        Me.txtbxName.Name = "txtbxName"
        Me.txtbxName.Size = New System.Drawing.Size(320, 24)
        Me.txtbxName.TabIndex = 1
        '
        'txtbxVorname
        '
        Me.txtbxVorname.Location = New System.Drawing.Point(20, 90)
        Me.txtbxVorname.Name = "txtbxVorname"
        Me.txtbxVorname.Size = New System.Drawing.Size(321, 24)
        Me.txtbxVorname.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 18)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Vorname:"
        '
        'grpbxGeschlecht
        '
        Me.grpbxGeschlecht.Controls.Add(Me.rdbtnMaennlich)
        Me.grpbxGeschlecht.Controls.Add(Me.rdbtnWeiblich)
        Me.grpbxGeschlecht.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpbxGeschlecht.Location = New System.Drawing.Point(20, 120)
        Me.grpbxGeschlecht.Name = "grpbxGeschlecht"
        Me.grpbxGeschlecht.Size = New System.Drawing.Size(322, 50)
        Me.grpbxGeschlecht.TabIndex = 3
        Me.grpbxGeschlecht.TabStop = False
        Me.grpbxGeschlecht.Text = "Geschlecht"
        '
        'rdbtnMaennlich
        '
        Me.rdbtnMaennlich.AutoSize = True
        Me.rdbtnMaennlich.Location = New System.Drawing.Point(115, 20)
        Me.rdbtnMaennlich.Name = "rdbtnMaennlich"
        Me.rdbtnMaennlich.Size = New System.Drawing.Size(88, 22)
        Me.rdbtnMaennlich.TabIndex = 2
        Me.rdbtnMaennlich.TabStop = True
        Me.rdbtnMaennlich.Text = "männlich"
        Me.rdbtnMaennlich.UseVisualStyleBackColor = True
        '
        'rdbtnWeiblich
        '
        Me.rdbtnWeiblich.AutoSize = True
        Me.rdbtnWeiblich.Checked = True
        Me.rdbtnWeiblich.Location = New System.Drawing.Point(21, 19)
        Me.rdbtnWeiblich.MinimumSize = New System.Drawing.Size(64, 18)
        Me.rdbtnWeiblich.Name = "rdbtnWeiblich"
        Me.rdbtnWeiblich.Size = New System.Drawing.Size(81, 22)
        Me.rdbtnWeiblich.TabIndex = 1
        Me.rdbtnWeiblich.TabStop = True
        Me.rdbtnWeiblich.Text = "weiblich"
        Me.rdbtnWeiblich.UseVisualStyleBackColor = True
        '
        'grpbxAusbildung
        '
        Me.grpbxAusbildung.Controls.Add(Me.cmbxAusbildung)
        Me.grpbxAusbildung.Location = New System.Drawing.Point(20, 240)
        Me.grpbxAusbildung.Name = "grpbxAusbildung"
        Me.grpbxAusbildung.Size = New System.Drawing.Size(323, 50)
        Me.grpbxAusbildung.TabIndex = 6
        Me.grpbxAusbildung.TabStop = False
        Me.grpbxAusbildung.Text = "Ausbildung"
        '
        'cmbxAusbildung
        '
        Me.cmbxAusbildung.FormattingEnabled = True
        Me.cmbxAusbildung.Location = New System.Drawing.Point(20, 16)
        Me.cmbxAusbildung.Name = "cmbxAusbildung"
        Me.cmbxAusbildung.Size = New System.Drawing.Size(287, 26)
        Me.cmbxAusbildung.TabIndex = 5
        '
        'grpbxZeitpunkt
        '
        Me.grpbxZeitpunkt.Controls.Add(Me.rdbtnVerlauf)
        Me.grpbxZeitpunkt.Controls.Add(Me.rdbtnEingang)
        Me.grpbxZeitpunkt.Location = New System.Drawing.Point(391, 20)
        Me.grpbxZeitpunkt.Name = "grpbxZeitpunkt"
        Me.grpbxZeitpunkt.Size = New System.Drawing.Size(240, 50)
        Me.grpbxZeitpunkt.TabIndex = 8
        Me.grpbxZeitpunkt.TabStop = False
        Me.grpbxZeitpunkt.Text = "TestStatus"
        '
        'rdbtnVerlauf
        '
        Me.rdbtnVerlauf.AutoSize = True
        Me.rdbtnVerlauf.Location = New System.Drawing.Point(114, 19)
        Me.rdbtnVerlauf.Name = "rdbtnVerlauf"
        Me.rdbtnVerlauf.Size = New System.Drawing.Size(74, 22)
        Me.rdbtnVerlauf.TabIndex = 1
        Me.rdbtnVerlauf.Text = "Verlauf"
        Me.rdbtnVerlauf.UseVisualStyleBackColor = True
        '
        'rdbtnEingang
        '
        Me.rdbtnEingang.AutoSize = True
        Me.rdbtnEingang.Checked = True
        Me.rdbtnEingang.Location = New System.Drawing.Point(20, 19)
        Me.rdbtnEingang.MinimumSize = New System.Drawing.Size(65, 18)
        Me.rdbtnEingang.Name = "rdbtnEingang"
        Me.rdbtnEingang.Size = New System.Drawing.Size(82, 22)
        Me.rdbtnEingang.TabIndex = 0
        Me.rdbtnEingang.TabStop = True
        Me.rdbtnEingang.Text = "Eingang"
        Me.rdbtnEingang.UseVisualStyleBackColor = True
        '
        'grpbxDiagnose
        '
        Me.grpbxDiagnose.Controls.Add(Me.cmbxDiagnose)
        Me.grpbxDiagnose.Location = New System.Drawing.Point(20, 300)
        Me.grpbxDiagnose.Name = "grpbxDiagnose"
        Me.grpbxDiagnose.Size = New System.Drawing.Size(323, 50)
        Me.grpbxDiagnose.TabIndex = 7
        Me.grpbxDiagnose.TabStop = False
        Me.grpbxDiagnose.Text = "Diagnose"
        '
        'cmbxDiagnose
        '
        Me.cmbxDiagnose.FormattingEnabled = True
        Me.cmbxDiagnose.Location = New System.Drawing.Point(20, 18)
        Me.cmbxDiagnose.Name = "cmbxDiagnose"
        Me.cmbxDiagnose.Size = New System.Drawing.Size(286, 26)
        Me.cmbxDiagnose.TabIndex = 6
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(170, 410)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(120, 30)
        Me.btnLoad.TabIndex = 10
        Me.btnLoad.Text = "Übernehmen"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(590, 410)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 30)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Abbruch"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtbxGeburtsDatum
        '
        Me.txtbxGeburtsDatum.Location = New System.Drawing.Point(20, 200)
        Me.txtbxGeburtsDatum.Name = "txtbxGeburtsDatum"
        Me.txtbxGeburtsDatum.Size = New System.Drawing.Size(91, 24)
        Me.txtbxGeburtsDatum.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 18)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Geburtsdatum:"
        '
        'btnPatientenListe
        '
        Me.btnPatientenListe.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPatientenListe.Location = New System.Drawing.Point(310, 410)
        Me.btnPatientenListe.Name = "btnPatientenListe"
        Me.btnPatientenListe.Size = New System.Drawing.Size(120, 30)
        Me.btnPatientenListe.TabIndex = 11
        Me.btnPatientenListe.Text = "Suchen"
        Me.btnPatientenListe.UseVisualStyleBackColor = True
        '
        'grpbxAufgabenserie
        '
        Me.grpbxAufgabenserie.Controls.Add(Me.rdbtnSerieB)
        Me.grpbxAufgabenserie.Controls.Add(Me.rdbtnSerieA)
        Me.grpbxAufgabenserie.Location = New System.Drawing.Point(391, 90)
        Me.grpbxAufgabenserie.Name = "grpbxAufgabenserie"
        Me.grpbxAufgabenserie.Size = New System.Drawing.Size(240, 50)
        Me.grpbxAufgabenserie.TabIndex = 9
        Me.grpbxAufgabenserie.TabStop = False
        Me.grpbxAufgabenserie.Text = "Aufgabenserie"
        '
        'rdbtnSerieB
        '
        Me.rdbtnSerieB.AutoSize = True
        Me.rdbtnSerieB.Location = New System.Drawing.Point(114, 19)
        Me.rdbtnSerieB.Name = "rdbtnSerieB"
        Me.rdbtnSerieB.Size = New System.Drawing.Size(39, 22)
        Me.rdbtnSerieB.TabIndex = 1
        Me.rdbtnSerieB.Text = "B"
        Me.rdbtnSerieB.UseVisualStyleBackColor = True
        '
        'rdbtnSerieA
        '
        Me.rdbtnSerieA.AutoSize = True
        Me.rdbtnSerieA.Checked = True
        Me.rdbtnSerieA.Location = New System.Drawing.Point(20, 19)
        Me.rdbtnSerieA.MinimumSize = New System.Drawing.Size(31, 18)
        Me.rdbtnSerieA.Name = "rdbtnSerieA"
        Me.rdbtnSerieA.Size = New System.Drawing.Size(38, 22)
        Me.rdbtnSerieA.TabIndex = 0
        Me.rdbtnSerieA.TabStop = True
        Me.rdbtnSerieA.Text = "A"
        Me.rdbtnSerieA.UseVisualStyleBackColor = True
        '
        'txtbxAusbildungsJahre
        '
        Me.txtbxAusbildungsJahre.Location = New System.Drawing.Point(135, 200)
        Me.txtbxAusbildungsJahre.Name = "txtbxAusbildungsJahre"
        Me.txtbxAusbildungsJahre.Size = New System.Drawing.Size(91, 24)
        Me.txtbxAusbildungsJahre.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(132, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 18)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Ausbildungsjahre:"
        '
        'btn_PatientNeu
        '
        Me.btn_PatientNeu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_PatientNeu.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PatientNeu.Location = New System.Drawing.Point(450, 410)
        Me.btn_PatientNeu.Name = "btn_PatientNeu"
        Me.btn_PatientNeu.Size = New System.Drawing.Size(120, 30)
        Me.btn_PatientNeu.TabIndex = 12
        Me.btn_PatientNeu.Text = "Neu"
        Me.btn_PatientNeu.UseVisualStyleBackColor = True
        '
        'frmPatDaten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(732, 455)
        Me.Controls.Add(Me.btn_PatientNeu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtbxAusbildungsJahre)
        Me.Controls.Add(Me.grpbxAufgabenserie)
        Me.Controls.Add(Me.btnPatientenListe)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtbxGeburtsDatum)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.grpbxDiagnose)
        Me.Controls.Add(Me.grpbxZeitpunkt)
        Me.Controls.Add(Me.grpbxAusbildung)
        Me.Controls.Add(Me.grpbxGeschlecht)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtbxVorname)
        Me.Controls.Add(Me.txtbxName)
        Me.Controls.Add(Me.lblDatumZeit)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(750, 500)
        Me.MinimumSize = New System.Drawing.Size(750, 500)
        Me.Name = "frmPatDaten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bitte tragen Sie die Patientendaten vollständig ein ..."
        Me.grpbxGeschlecht.ResumeLayout(False)
        Me.grpbxGeschlecht.PerformLayout()
        Me.grpbxAusbildung.ResumeLayout(False)
        Me.grpbxZeitpunkt.ResumeLayout(False)
        Me.grpbxZeitpunkt.PerformLayout()
        Me.grpbxDiagnose.ResumeLayout(False)
        Me.grpbxAufgabenserie.ResumeLayout(False)
        Me.grpbxAufgabenserie.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDatumZeit As System.Windows.Forms.Label
    Friend WithEvents txtbxName As System.Windows.Forms.TextBox
    Friend WithEvents txtbxVorname As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpbxGeschlecht As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnMaennlich As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnWeiblich As System.Windows.Forms.RadioButton
    Friend WithEvents grpbxAusbildung As System.Windows.Forms.GroupBox
    Friend WithEvents grpbxZeitpunkt As System.Windows.Forms.GroupBox
    Friend WithEvents grpbxDiagnose As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmbxAusbildung As System.Windows.Forms.ComboBox
    Friend WithEvents rdbtnVerlauf As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnEingang As System.Windows.Forms.RadioButton
    Friend WithEvents cmbxDiagnose As System.Windows.Forms.ComboBox
    Friend WithEvents txtbxGeburtsDatum As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPatientenListe As System.Windows.Forms.Button
    Friend WithEvents grpbxAufgabenserie As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnSerieB As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnSerieA As System.Windows.Forms.RadioButton
    Friend WithEvents txtbxAusbildungsJahre As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_PatientNeu As System.Windows.Forms.Button
End Class
