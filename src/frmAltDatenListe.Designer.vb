<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAltDatenListe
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dtgrdvwAltDatenLst = New System.Windows.Forms.DataGridView()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtbx_ImportAnweisung = New System.Windows.Forms.TextBox()
        Me.chckbx_AlleDatensaetze = New System.Windows.Forms.CheckBox()
        CType(Me.dtgrdvwAltDatenLst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtgrdvwAltDatenLst
        '
        Me.dtgrdvwAltDatenLst.AllowUserToAddRows = False
        Me.dtgrdvwAltDatenLst.AllowUserToDeleteRows = False
        Me.dtgrdvwAltDatenLst.AllowUserToResizeRows = False
        Me.dtgrdvwAltDatenLst.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgrdvwAltDatenLst.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dtgrdvwAltDatenLst.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dtgrdvwAltDatenLst.DefaultCellStyle = DataGridViewCellStyle12
        Me.dtgrdvwAltDatenLst.Location = New System.Drawing.Point(20, 20)
        Me.dtgrdvwAltDatenLst.Margin = New System.Windows.Forms.Padding(4)
        Me.dtgrdvwAltDatenLst.MultiSelect = False
        Me.dtgrdvwAltDatenLst.Name = "dtgrdvwAltDatenLst"
        Me.dtgrdvwAltDatenLst.Size = New System.Drawing.Size(690, 225)
        Me.dtgrdvwAltDatenLst.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(590, 410)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Abbruch"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(450, 410)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 30)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Übernehmen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtbx_ImportAnweisung
        '
        Me.txtbx_ImportAnweisung.Location = New System.Drawing.Point(20, 270)
        Me.txtbx_ImportAnweisung.Margin = New System.Windows.Forms.Padding(4)
        Me.txtbx_ImportAnweisung.Multiline = True
        Me.txtbx_ImportAnweisung.Name = "txtbx_ImportAnweisung"
        Me.txtbx_ImportAnweisung.Size = New System.Drawing.Size(690, 120)
        Me.txtbx_ImportAnweisung.TabIndex = 7
        Me.txtbx_ImportAnweisung.TabStop = False
        '
        'chckbx_AlleDatensaetze
        '
        Me.chckbx_AlleDatensaetze.AutoSize = True
        Me.chckbx_AlleDatensaetze.Location = New System.Drawing.Point(29, 410)
        Me.chckbx_AlleDatensaetze.Name = "chckbx_AlleDatensaetze"
        Me.chckbx_AlleDatensaetze.Size = New System.Drawing.Size(132, 22)
        Me.chckbx_AlleDatensaetze.TabIndex = 8
        Me.chckbx_AlleDatensaetze.Text = "Alle Datensätze"
        Me.chckbx_AlleDatensaetze.UseVisualStyleBackColor = True
        '
        'frmAltDatenListe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(732, 455)
        Me.Controls.Add(Me.chckbx_AlleDatensaetze)
        Me.Controls.Add(Me.txtbx_ImportAnweisung)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dtgrdvwAltDatenLst)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(750, 500)
        Me.MinimumSize = New System.Drawing.Size(750, 500)
        Me.Name = "frmAltDatenListe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bitte wählen Sie die zu importierenden Datensätze aus ..."
        CType(Me.dtgrdvwAltDatenLst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtgrdvwAltDatenLst As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtbx_ImportAnweisung As System.Windows.Forms.TextBox
    Friend WithEvents chckbx_AlleDatensaetze As System.Windows.Forms.CheckBox

End Class
