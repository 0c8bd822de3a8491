<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErgebnis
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
        Me.dtgrdvwTestErgebnisLst = New System.Windows.Forms.DataGridView()
        Me.btnSelReport = New System.Windows.Forms.Button()
        Me.btnSelExport = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.lbl_Ergebnisse_Anweisung = New System.Windows.Forms.Label()
        Me.btnSelDelete = New System.Windows.Forms.Button()
        CType(Me.dtgrdvwTestErgebnisLst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtgrdvwTestErgebnisLst
        '
        Me.dtgrdvwTestErgebnisLst.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dtgrdvwTestErgebnisLst.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgrdvwTestErgebnisLst.Location = New System.Drawing.Point(20, 20)
        Me.dtgrdvwTestErgebnisLst.Margin = New System.Windows.Forms.Padding(4)
        Me.dtgrdvwTestErgebnisLst.Name = "dtgrdvwTestErgebnisLst"
        Me.dtgrdvwTestErgebnisLst.Size = New System.Drawing.Size(690, 340)
        Me.dtgrdvwTestErgebnisLst.TabIndex = 0
        '
        'btnSelReport
        '
        Me.btnSelReport.Location = New System.Drawing.Point(30, 410)
        Me.btnSelReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSelReport.Name = "btnSelReport"
        Me.btnSelReport.Size = New System.Drawing.Size(120, 30)
        Me.btnSelReport.TabIndex = 1
        Me.btnSelReport.Text = "Anzeigen"
        Me.btnSelReport.UseVisualStyleBackColor = True
        '
        'btnSelExport
        '
        Me.btnSelExport.Location = New System.Drawing.Point(170, 410)
        Me.btnSelExport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSelExport.Name = "btnSelExport"
        Me.btnSelExport.Size = New System.Drawing.Size(120, 30)
        Me.btnSelExport.TabIndex = 2
        Me.btnSelExport.Text = "Exportieren"
        Me.btnSelExport.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(450, 410)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(120, 30)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "Drucker einrichten"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(590, 410)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 30)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Abbruch"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'lbl_Ergebnisse_Anweisung
        '
        Me.lbl_Ergebnisse_Anweisung.AutoSize = True
        Me.lbl_Ergebnisse_Anweisung.Location = New System.Drawing.Point(17, 372)
        Me.lbl_Ergebnisse_Anweisung.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Ergebnisse_Anweisung.Name = "lbl_Ergebnisse_Anweisung"
        Me.lbl_Ergebnisse_Anweisung.Size = New System.Drawing.Size(320, 18)
        Me.lbl_Ergebnisse_Anweisung.TabIndex = 7
        Me.lbl_Ergebnisse_Anweisung.Text = "Wählen Sie die gewünschten Datensätze aus ..."
        '
        'btnSelDelete
        '
        Me.btnSelDelete.Location = New System.Drawing.Point(310, 410)
        Me.btnSelDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSelDelete.Name = "btnSelDelete"
        Me.btnSelDelete.Size = New System.Drawing.Size(120, 30)
        Me.btnSelDelete.TabIndex = 3
        Me.btnSelDelete.Text = "Löschen"
        Me.btnSelDelete.UseVisualStyleBackColor = True
        '
        'frmErgebnis
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(732, 455)
        Me.Controls.Add(Me.btnSelDelete)
        Me.Controls.Add(Me.lbl_Ergebnisse_Anweisung)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnSelExport)
        Me.Controls.Add(Me.btnSelReport)
        Me.Controls.Add(Me.dtgrdvwTestErgebnisLst)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(750, 500)
        Me.MinimumSize = New System.Drawing.Size(750, 500)
        Me.Name = "frmErgebnis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ergebnisse"
        CType(Me.dtgrdvwTestErgebnisLst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtgrdvwTestErgebnisLst As System.Windows.Forms.DataGridView
    Friend WithEvents btnSelReport As System.Windows.Forms.Button
    Friend WithEvents btnSelExport As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lbl_Ergebnisse_Anweisung As System.Windows.Forms.Label
    Friend WithEvents btnSelDelete As System.Windows.Forms.Button
End Class
