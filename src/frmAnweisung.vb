''' <summary>
''' Shows a shared instruction text in a shared font when loaded, with focus on the exit button,
''' which closes the form.
''' </summary>
Public Class frmAnweisung
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmAnweisung_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtbx_Anweisung.Font = fontTestAnweisung
        txtbx_Anweisung.Text = strTestAnweisung
        btnExit.Focus()
    End Sub
End Class
