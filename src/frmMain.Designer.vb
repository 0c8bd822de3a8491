<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnErgebnisse = New System.Windows.Forms.Button()
        Me.btnOptionen = New System.Windows.Forms.Button()
        Me.btnAufgaben = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnTestStarten = New System.Windows.Forms.Button()
        Me.btnAnweisung = New System.Windows.Forms.Button()
        Me.btnPatDaten = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(147, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(265, 46)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Planungstest"
        '
        'btnErgebnisse
        '
        Me.btnErgebnisse.Location = New System.Drawing.Point(25, 300)
        Me.btnErgebnisse.Margin = New System.Windows.Forms.Padding(4)
        Me.btnErgebnisse.Name = "btnErgebnisse"
        Me.btnErgebnisse.Size = New System.Drawing.Size(120, 30)
        Me.btnErgebnisse.TabIndex = 3
        Me.btnErgebnisse.Text = "Test-Egebnisse"
        Me.btnErgebnisse.UseVisualStyleBackColor = True
        '
        'btnOptionen
        '
        Me.btnOptionen.Location = New System.Drawing.Point(165, 300)
        Me.btnOptionen.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOptionen.Name = "btnOptionen"
        Me.btnOptionen.Size = New System.Drawing.Size(120, 30)
        Me.btnOptionen.TabIndex = 4
        Me.btnOptionen.Text = "Optionen"
        Me.btnOptionen.UseVisualStyleBackColor = True
        '
        'btnAufgaben
        '
        Me.btnAufgaben.Location = New System.Drawing.Point(305, 300)
        Me.btnAufgaben.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAufgaben.Name = "btnAufgaben"
        Me.btnAufgaben.Size = New System.Drawing.Size(120, 30)
        Me.btnAufgaben.TabIndex = 4
        Me.btnAufgaben.Text = "Aufgaben"
        Me.btnAufgaben.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnExit.FlatAppearance.BorderSize = 3
        Me.btnExit.Location = New System.Drawing.Point(445, 300)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(120, 30)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "Beenden"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Controls.Add(Me.btnTestStarten)
        Me.Panel1.Controls.Add(Me.btnAnweisung)
        Me.Panel1.Controls.Add(Me.btnPatDaten)
        Me.Panel1.Location = New System.Drawing.Point(25, 70)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(180, 209)
        Me.Panel1.TabIndex = 6
        '
        'btnTestStarten
        '
        Me.btnTestStarten.BackColor = System.Drawing.SystemColors.Control
        Me.btnTestStarten.Location = New System.Drawing.Point(20, 140)
        Me.btnTestStarten.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTestStarten.Name = "btnTestStarten"
        Me.btnTestStarten.Size = New System.Drawing.Size(140, 40)
        Me.btnTestStarten.TabIndex = 2
        Me.btnTestStarten.Text = "Test-Starten"
        Me.btnTestStarten.UseVisualStyleBackColor = False
        '
        'btnAnweisung
        '
        Me.btnAnweisung.BackColor = System.Drawing.SystemColors.Control
        Me.btnAnweisung.Location = New System.Drawing.Point(20, 80)
        Me.btnAnweisung.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAnweisung.Name = "btnAnweisung"
        Me.btnAnweisung.Size = New System.Drawing.Size(140, 40)
        Me.btnAnweisung.TabIndex = 1
        Me.btnAnweisung.Text = "Test-Anweisung"
        Me.btnAnweisung.UseVisualStyleBackColor = False
        '
        'btnPatDaten
        '
        Me.btnPatDaten.BackColor = System.Drawing.SystemColors.Control
        Me.btnPatDaten.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnPatDaten.FlatAppearance.BorderSize = 3
        Me.btnPatDaten.Location = New System.Drawing.Point(20, 20)
        Me.btnPatDaten.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPatDaten.Name = "btnPatDaten"
        Me.btnPatDaten.Size = New System.Drawing.Size(140, 40)
        Me.btnPatDaten.TabIndex = 0
        Me.btnPatDaten.Text = "Patientendaten"
        Me.btnPatDaten.UseVisualStyleBackColor = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(420, 33)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(40, 18)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.Text = "gsgs"
        '
        'PictureBox1
        '
        Me.PictureBox1.ImageLocation = ""
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(235, 70)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(330, 208)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(582, 355)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAufgaben)
        Me.Controls.Add(Me.btnOptionen)
        Me.Controls.Add(Me.btnErgebnisse)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(600, 400)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Planungstest"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnErgebnisse As System.Windows.Forms.Button
    Friend WithEvents btnOptionen As System.Windows.Forms.Button
    Friend WithEvents btnAufgaben As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnTestStarten As System.Windows.Forms.Button
    Friend WithEvents btnAnweisung As System.Windows.Forms.Button
    Friend WithEvents btnPatDaten As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label

End Class
