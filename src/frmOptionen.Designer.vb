<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionen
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpbxTestLoeschen = New System.Windows.Forms.GroupBox()
        Me.rdbtnEnabletestLoeschenNein = New System.Windows.Forms.RadioButton()
        Me.rdbtnEnableTestLoeschenJa = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpbxPatientImportieren = New System.Windows.Forms.GroupBox()
        Me.rdbtnEnablePatientImportNein = New System.Windows.Forms.RadioButton()
        Me.rdbtnEnablePatientImportJa = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpbxPatientLoeschen = New System.Windows.Forms.GroupBox()
        Me.rdbtnEnablePatientLoeschenNein = New System.Windows.Forms.RadioButton()
        Me.rdbtnEnablePatientLoeschenJa = New System.Windows.Forms.RadioButton()
        Me.HScrollBarKugel = New System.Windows.Forms.HScrollBar()
        Me.grpbxAufgabenSerie = New System.Windows.Forms.GroupBox()
        Me.rdbtnSerieB = New System.Windows.Forms.RadioButton()
        Me.rdbtnSerieA = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpbxKugelBewegung = New System.Windows.Forms.GroupBox()
        Me.rdbtnKugelBewegungNein = New System.Windows.Forms.RadioButton()
        Me.rdbtnKugelBewegungJA = New System.Windows.Forms.RadioButton()
        Me.grpbxSaveLoesungsweg = New System.Windows.Forms.GroupBox()
        Me.rdbtnLoesungsWegNein = New System.Windows.Forms.RadioButton()
        Me.rdbtnLoesungsWegJa = New System.Windows.Forms.RadioButton()
        Me.grpbxTestPatDaten = New System.Windows.Forms.GroupBox()
        Me.rdbtnOhnePatDatenNein = New System.Windows.Forms.RadioButton()
        Me.rdbtnOhnePatDatenJa = New System.Windows.Forms.RadioButton()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.grpbxTestLoeschen.SuspendLayout()
        Me.grpbxPatientImportieren.SuspendLayout()
        Me.grpbxPatientLoeschen.SuspendLayout()
        Me.grpbxAufgabenSerie.SuspendLayout()
        Me.grpbxKugelBewegung.SuspendLayout()
        Me.grpbxSaveLoesungsweg.SuspendLayout()
        Me.grpbxTestPatDaten.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.grpbxTestLoeschen)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.grpbxPatientImportieren)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.grpbxPatientLoeschen)
        Me.Panel1.Controls.Add(Me.HScrollBarKugel)
        Me.Panel1.Controls.Add(Me.grpbxAufgabenSerie)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.grpbxKugelBewegung)
        Me.Panel1.Controls.Add(Me.grpbxSaveLoesungsweg)
        Me.Panel1.Controls.Add(Me.grpbxTestPatDaten)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(20, 20)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(690, 370)
        Me.Panel1.TabIndex = 0
        '
        'grpbxTestLoeschen
        '
        Me.grpbxTestLoeschen.Controls.Add(Me.rdbtnEnabletestLoeschenNein)
        Me.grpbxTestLoeschen.Controls.Add(Me.rdbtnEnableTestLoeschenJa)
        Me.grpbxTestLoeschen.Location = New System.Drawing.Point(370, 140)
        Me.grpbxTestLoeschen.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxTestLoeschen.Name = "grpbxTestLoeschen"
        Me.grpbxTestLoeschen.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxTestLoeschen.Size = New System.Drawing.Size(235, 50)
        Me.grpbxTestLoeschen.TabIndex = 8
        Me.grpbxTestLoeschen.TabStop = False
        Me.grpbxTestLoeschen.Text = "Testdaten löschen möglich?"
        '
        'rdbtnEnabletestLoeschenNein
        '
        Me.rdbtnEnabletestLoeschenNein.AutoSize = True
        Me.rdbtnEnabletestLoeschenNein.Location = New System.Drawing.Point(95, 18)
        Me.rdbtnEnabletestLoeschenNein.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnEnabletestLoeschenNein.Name = "rdbtnEnabletestLoeschenNein"
        Me.rdbtnEnabletestLoeschenNein.Size = New System.Drawing.Size(59, 22)
        Me.rdbtnEnabletestLoeschenNein.TabIndex = 1
        Me.rdbtnEnabletestLoeschenNein.Text = "Nein"
        Me.rdbtnEnabletestLoeschenNein.UseVisualStyleBackColor = True
        '
        'rdbtnEnableTestLoeschenJa
        '
        Me.rdbtnEnableTestLoeschenJa.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.rdbtnEnableTestLoeschenJa.AutoSize = True
        Me.rdbtnEnableTestLoeschenJa.Checked = True
        Me.rdbtnEnableTestLoeschenJa.Location = New System.Drawing.Point(13, 18)
        Me.rdbtnEnableTestLoeschenJa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnEnableTestLoeschenJa.Name = "rdbtnEnableTestLoeschenJa"
        Me.rdbtnEnableTestLoeschenJa.Size = New System.Drawing.Size(45, 22)
        Me.rdbtnEnableTestLoeschenJa.TabIndex = 0
        Me.rdbtnEnableTestLoeschenJa.TabStop = True
        Me.rdbtnEnableTestLoeschenJa.Text = "Ja"
        Me.rdbtnEnableTestLoeschenJa.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.Label6.Location = New System.Drawing.Point(177, 276)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 17)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Max"
        '
        'grpbxPatientImportieren
        '
        Me.grpbxPatientImportieren.Controls.Add(Me.rdbtnEnablePatientImportNein)
        Me.grpbxPatientImportieren.Controls.Add(Me.rdbtnEnablePatientImportJa)
        Me.grpbxPatientImportieren.Location = New System.Drawing.Point(370, 20)
        Me.grpbxPatientImportieren.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxPatientImportieren.Name = "grpbxPatientImportieren"
        Me.grpbxPatientImportieren.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxPatientImportieren.Size = New System.Drawing.Size(235, 50)
        Me.grpbxPatientImportieren.TabIndex = 6
        Me.grpbxPatientImportieren.TabStop = False
        Me.grpbxPatientImportieren.Text = "Patienten importieren möglich?"
        '
        'rdbtnEnablePatientImportNein
        '
        Me.rdbtnEnablePatientImportNein.AutoSize = True
        Me.rdbtnEnablePatientImportNein.Location = New System.Drawing.Point(95, 18)
        Me.rdbtnEnablePatientImportNein.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnEnablePatientImportNein.Name = "rdbtnEnablePatientImportNein"
        Me.rdbtnEnablePatientImportNein.Size = New System.Drawing.Size(59, 22)
        Me.rdbtnEnablePatientImportNein.TabIndex = 1
        Me.rdbtnEnablePatientImportNein.Text = "Nein"
        Me.rdbtnEnablePatientImportNein.UseVisualStyleBackColor = True
        '
        'rdbtnEnablePatientImportJa
        '
        Me.rdbtnEnablePatientImportJa.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.rdbtnEnablePatientImportJa.AutoSize = True
        Me.rdbtnEnablePatientImportJa.Checked = True
        Me.rdbtnEnablePatientImportJa.Location = New System.Drawing.Point(13, 18)
        Me.rdbtnEnablePatientImportJa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnEnablePatientImportJa.Name = "rdbtnEnablePatientImportJa"
        Me.rdbtnEnablePatientImportJa.Size = New System.Drawing.Size(45, 22)
        Me.rdbtnEnablePatientImportJa.TabIndex = 0
        Me.rdbtnEnablePatientImportJa.TabStop = True
        Me.rdbtnEnablePatientImportJa.Text = "Ja"
        Me.rdbtnEnablePatientImportJa.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.Label5.Location = New System.Drawing.Point(17, 276)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Min"
        '
        'grpbxPatientLoeschen
        '
        Me.grpbxPatientLoeschen.Controls.Add(Me.rdbtnEnablePatientLoeschenNein)
        Me.grpbxPatientLoeschen.Controls.Add(Me.rdbtnEnablePatientLoeschenJa)
        Me.grpbxPatientLoeschen.Location = New System.Drawing.Point(370, 80)
        Me.grpbxPatientLoeschen.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxPatientLoeschen.Name = "grpbxPatientLoeschen"
        Me.grpbxPatientLoeschen.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxPatientLoeschen.Size = New System.Drawing.Size(235, 50)
        Me.grpbxPatientLoeschen.TabIndex = 7
        Me.grpbxPatientLoeschen.TabStop = False
        Me.grpbxPatientLoeschen.Text = "Patienten löschen möglich?"
        '
        'rdbtnEnablePatientLoeschenNein
        '
        Me.rdbtnEnablePatientLoeschenNein.AutoSize = True
        Me.rdbtnEnablePatientLoeschenNein.Location = New System.Drawing.Point(95, 18)
        Me.rdbtnEnablePatientLoeschenNein.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnEnablePatientLoeschenNein.Name = "rdbtnEnablePatientLoeschenNein"
        Me.rdbtnEnablePatientLoeschenNein.Size = New System.Drawing.Size(59, 22)
        Me.rdbtnEnablePatientLoeschenNein.TabIndex = 1
        Me.rdbtnEnablePatientLoeschenNein.Text = "Nein"
        Me.rdbtnEnablePatientLoeschenNein.UseVisualStyleBackColor = True
        '
        'rdbtnEnablePatientLoeschenJa
        '
        Me.rdbtnEnablePatientLoeschenJa.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.rdbtnEnablePatientLoeschenJa.AutoSize = True
        Me.rdbtnEnablePatientLoeschenJa.Checked = True
        Me.rdbtnEnablePatientLoeschenJa.Location = New System.Drawing.Point(13, 18)
        Me.rdbtnEnablePatientLoeschenJa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnEnablePatientLoeschenJa.Name = "rdbtnEnablePatientLoeschenJa"
        Me.rdbtnEnablePatientLoeschenJa.Size = New System.Drawing.Size(45, 22)
        Me.rdbtnEnablePatientLoeschenJa.TabIndex = 0
        Me.rdbtnEnablePatientLoeschenJa.TabStop = True
        Me.rdbtnEnablePatientLoeschenJa.Text = "Ja"
        Me.rdbtnEnablePatientLoeschenJa.UseVisualStyleBackColor = True
        '
        'HScrollBarKugel
        '
        Me.HScrollBarKugel.LargeChange = 4
        Me.HScrollBarKugel.Location = New System.Drawing.Point(20, 300)
        Me.HScrollBarKugel.Maximum = 20
        Me.HScrollBarKugel.Name = "HScrollBarKugel"
        Me.HScrollBarKugel.Size = New System.Drawing.Size(187, 25)
        Me.HScrollBarKugel.TabIndex = 5
        Me.HScrollBarKugel.Value = 9
        '
        'grpbxAufgabenSerie
        '
        Me.grpbxAufgabenSerie.Controls.Add(Me.rdbtnSerieB)
        Me.grpbxAufgabenSerie.Controls.Add(Me.rdbtnSerieA)
        Me.grpbxAufgabenSerie.Location = New System.Drawing.Point(20, 80)
        Me.grpbxAufgabenSerie.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxAufgabenSerie.Name = "grpbxAufgabenSerie"
        Me.grpbxAufgabenSerie.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxAufgabenSerie.Size = New System.Drawing.Size(235, 50)
        Me.grpbxAufgabenSerie.TabIndex = 2
        Me.grpbxAufgabenSerie.TabStop = False
        Me.grpbxAufgabenSerie.Text = "Aufgabenserie"
        '
        'rdbtnSerieB
        '
        Me.rdbtnSerieB.AutoSize = True
        Me.rdbtnSerieB.Location = New System.Drawing.Point(80, 18)
        Me.rdbtnSerieB.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnSerieB.Name = "rdbtnSerieB"
        Me.rdbtnSerieB.Size = New System.Drawing.Size(39, 22)
        Me.rdbtnSerieB.TabIndex = 1
        Me.rdbtnSerieB.Text = "B"
        Me.rdbtnSerieB.UseVisualStyleBackColor = True
        '
        'rdbtnSerieA
        '
        Me.rdbtnSerieA.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.rdbtnSerieA.AutoSize = True
        Me.rdbtnSerieA.Checked = True
        Me.rdbtnSerieA.Location = New System.Drawing.Point(13, 18)
        Me.rdbtnSerieA.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnSerieA.Name = "rdbtnSerieA"
        Me.rdbtnSerieA.Size = New System.Drawing.Size(38, 22)
        Me.rdbtnSerieA.TabIndex = 0
        Me.rdbtnSerieA.TabStop = True
        Me.rdbtnSerieA.Text = "A"
        Me.rdbtnSerieA.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 259)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 18)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Kugelgeschwindigkeit:"
        '
        'grpbxKugelBewegung
        '
        Me.grpbxKugelBewegung.Controls.Add(Me.rdbtnKugelBewegungNein)
        Me.grpbxKugelBewegung.Controls.Add(Me.rdbtnKugelBewegungJA)
        Me.grpbxKugelBewegung.Location = New System.Drawing.Point(20, 200)
        Me.grpbxKugelBewegung.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxKugelBewegung.Name = "grpbxKugelBewegung"
        Me.grpbxKugelBewegung.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxKugelBewegung.Size = New System.Drawing.Size(235, 50)
        Me.grpbxKugelBewegung.TabIndex = 4
        Me.grpbxKugelBewegung.TabStop = False
        Me.grpbxKugelBewegung.Text = "Kugelbewegung sichtbar?"
        '
        'rdbtnKugelBewegungNein
        '
        Me.rdbtnKugelBewegungNein.AutoSize = True
        Me.rdbtnKugelBewegungNein.Location = New System.Drawing.Point(80, 18)
        Me.rdbtnKugelBewegungNein.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnKugelBewegungNein.Name = "rdbtnKugelBewegungNein"
        Me.rdbtnKugelBewegungNein.Size = New System.Drawing.Size(59, 22)
        Me.rdbtnKugelBewegungNein.TabIndex = 1
        Me.rdbtnKugelBewegungNein.Text = "Nein"
        Me.rdbtnKugelBewegungNein.UseVisualStyleBackColor = True
        '
        'rdbtnKugelBewegungJA
        '
        Me.rdbtnKugelBewegungJA.AutoSize = True
        Me.rdbtnKugelBewegungJA.Checked = True
        Me.rdbtnKugelBewegungJA.Location = New System.Drawing.Point(13, 16)
        Me.rdbtnKugelBewegungJA.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnKugelBewegungJA.Name = "rdbtnKugelBewegungJA"
        Me.rdbtnKugelBewegungJA.Size = New System.Drawing.Size(45, 22)
        Me.rdbtnKugelBewegungJA.TabIndex = 0
        Me.rdbtnKugelBewegungJA.TabStop = True
        Me.rdbtnKugelBewegungJA.Text = "Ja"
        Me.rdbtnKugelBewegungJA.UseVisualStyleBackColor = True
        '
        'grpbxSaveLoesungsweg
        '
        Me.grpbxSaveLoesungsweg.Controls.Add(Me.rdbtnLoesungsWegNein)
        Me.grpbxSaveLoesungsweg.Controls.Add(Me.rdbtnLoesungsWegJa)
        Me.grpbxSaveLoesungsweg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpbxSaveLoesungsweg.Location = New System.Drawing.Point(20, 140)
        Me.grpbxSaveLoesungsweg.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxSaveLoesungsweg.Name = "grpbxSaveLoesungsweg"
        Me.grpbxSaveLoesungsweg.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxSaveLoesungsweg.Size = New System.Drawing.Size(235, 50)
        Me.grpbxSaveLoesungsweg.TabIndex = 3
        Me.grpbxSaveLoesungsweg.TabStop = False
        Me.grpbxSaveLoesungsweg.Text = "Lösungsweg speichern?"
        '
        'rdbtnLoesungsWegNein
        '
        Me.rdbtnLoesungsWegNein.AutoSize = True
        Me.rdbtnLoesungsWegNein.Location = New System.Drawing.Point(80, 18)
        Me.rdbtnLoesungsWegNein.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnLoesungsWegNein.Name = "rdbtnLoesungsWegNein"
        Me.rdbtnLoesungsWegNein.Size = New System.Drawing.Size(59, 22)
        Me.rdbtnLoesungsWegNein.TabIndex = 1
        Me.rdbtnLoesungsWegNein.Text = "Nein"
        Me.rdbtnLoesungsWegNein.UseVisualStyleBackColor = True
        '
        'rdbtnLoesungsWegJa
        '
        Me.rdbtnLoesungsWegJa.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.rdbtnLoesungsWegJa.AutoSize = True
        Me.rdbtnLoesungsWegJa.Checked = True
        Me.rdbtnLoesungsWegJa.Location = New System.Drawing.Point(13, 18)
        Me.rdbtnLoesungsWegJa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnLoesungsWegJa.Name = "rdbtnLoesungsWegJa"
        Me.rdbtnLoesungsWegJa.Size = New System.Drawing.Size(45, 22)
        Me.rdbtnLoesungsWegJa.TabIndex = 0
        Me.rdbtnLoesungsWegJa.TabStop = True
        Me.rdbtnLoesungsWegJa.Text = "Ja"
        Me.rdbtnLoesungsWegJa.UseVisualStyleBackColor = True
        '
        'grpbxTestPatDaten
        '
        Me.grpbxTestPatDaten.Controls.Add(Me.rdbtnOhnePatDatenNein)
        Me.grpbxTestPatDaten.Controls.Add(Me.rdbtnOhnePatDatenJa)
        Me.grpbxTestPatDaten.Location = New System.Drawing.Point(20, 20)
        Me.grpbxTestPatDaten.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxTestPatDaten.Name = "grpbxTestPatDaten"
        Me.grpbxTestPatDaten.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.grpbxTestPatDaten.Size = New System.Drawing.Size(235, 50)
        Me.grpbxTestPatDaten.TabIndex = 1
        Me.grpbxTestPatDaten.TabStop = False
        Me.grpbxTestPatDaten.Text = "Testdurchführung ohne Patient?"
        '
        'rdbtnOhnePatDatenNein
        '
        Me.rdbtnOhnePatDatenNein.AutoSize = True
        Me.rdbtnOhnePatDatenNein.Location = New System.Drawing.Point(80, 19)
        Me.rdbtnOhnePatDatenNein.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnOhnePatDatenNein.Name = "rdbtnOhnePatDatenNein"
        Me.rdbtnOhnePatDatenNein.Size = New System.Drawing.Size(59, 22)
        Me.rdbtnOhnePatDatenNein.TabIndex = 1
        Me.rdbtnOhnePatDatenNein.Text = "Nein"
        Me.rdbtnOhnePatDatenNein.UseVisualStyleBackColor = True
        '
        'rdbtnOhnePatDatenJa
        '
        Me.rdbtnOhnePatDatenJa.AutoSize = True
        Me.rdbtnOhnePatDatenJa.Checked = True
        Me.rdbtnOhnePatDatenJa.Location = New System.Drawing.Point(13, 18)
        Me.rdbtnOhnePatDatenJa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.rdbtnOhnePatDatenJa.Name = "rdbtnOhnePatDatenJa"
        Me.rdbtnOhnePatDatenJa.Size = New System.Drawing.Size(45, 22)
        Me.rdbtnOhnePatDatenJa.TabIndex = 0
        Me.rdbtnOhnePatDatenJa.TabStop = True
        Me.rdbtnOhnePatDatenJa.Text = "Ja"
        Me.rdbtnOhnePatDatenJa.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(450, 410)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(120, 30)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "Übernehmen"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(590, 410)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 30)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Abbruch"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmOptionen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(732, 455)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximumSize = New System.Drawing.Size(750, 500)
        Me.MinimumSize = New System.Drawing.Size(750, 500)
        Me.Name = "frmOptionen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Optionen"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpbxTestLoeschen.ResumeLayout(False)
        Me.grpbxTestLoeschen.PerformLayout()
        Me.grpbxPatientImportieren.ResumeLayout(False)
        Me.grpbxPatientImportieren.PerformLayout()
        Me.grpbxPatientLoeschen.ResumeLayout(False)
        Me.grpbxPatientLoeschen.PerformLayout()
        Me.grpbxAufgabenSerie.ResumeLayout(False)
        Me.grpbxAufgabenSerie.PerformLayout()
        Me.grpbxKugelBewegung.ResumeLayout(False)
        Me.grpbxKugelBewegung.PerformLayout()
        Me.grpbxSaveLoesungsweg.ResumeLayout(False)
        Me.grpbxSaveLoesungsweg.PerformLayout()
        Me.grpbxTestPatDaten.ResumeLayout(False)
        Me.grpbxTestPatDaten.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpbxSaveLoesungsweg As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnLoesungsWegJa As System.Windows.Forms.RadioButton
    Friend WithEvents grpbxTestPatDaten As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnOhnePatDatenNein As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnOhnePatDatenJa As System.Windows.Forms.RadioButton
    Friend WithEvents grpbxKugelBewegung As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnKugelBewegungNein As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnKugelBewegungJA As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rdbtnLoesungsWegNein As System.Windows.Forms.RadioButton
    Friend WithEvents grpbxAufgabenSerie As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnSerieB As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnSerieA As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Protected WithEvents HScrollBarKugel As System.Windows.Forms.HScrollBar
    Friend WithEvents grpbxPatientLoeschen As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnEnablePatientLoeschenNein As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnEnablePatientLoeschenJa As System.Windows.Forms.RadioButton
    Friend WithEvents grpbxPatientImportieren As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnEnablePatientImportNein As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnEnablePatientImportJa As System.Windows.Forms.RadioButton
    Friend WithEvents grpbxTestLoeschen As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnEnabletestLoeschenNein As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnEnableTestLoeschenJa As System.Windows.Forms.RadioButton
End Class
