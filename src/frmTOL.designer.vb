<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTOL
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
        Me.btnWeiter = New System.Windows.Forms.Button
        Me.btnAbbruch = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnWeiter
        '
        Me.btnWeiter.Location = New System.Drawing.Point(746, 388)
        Me.btnWeiter.Margin = New System.Windows.Forms.Padding(4)
        Me.btnWeiter.Name = "btnWeiter"
        Me.btnWeiter.Size = New System.Drawing.Size(112, 32)
        Me.btnWeiter.TabIndex = 1
        Me.btnWeiter.Text = "Weiter"
        Me.btnWeiter.UseVisualStyleBackColor = True
        '
        'btnAbbruch
        '
        Me.btnAbbruch.Location = New System.Drawing.Point(746, 440)
        Me.btnAbbruch.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnAbbruch.Size = New System.Drawing.Size(112, 32)
        Me.btnAbbruch.TabIndex = 0
        Me.btnAbbruch.Text = "Abbruch"
        Me.btnAbbruch.UseVisualStyleBackColor = True
        '
        'frmTOL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(876, 502)
        Me.Controls.Add(Me.btnAbbruch)
        Me.Controls.Add(Me.btnWeiter)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmTOL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTOL"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnWeiter As System.Windows.Forms.Button
    Friend WithEvents btnAbbruch As System.Windows.Forms.Button
End Class
