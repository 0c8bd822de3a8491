Public Class frmAnweisung
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmAnweisung_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The shared font set at runtime replaces the font set in the designer.
        txtbx_Anweisung.Font = fontTestAnweisung
        txtbx_Anweisung.Text = "Der Test besteht aus drei farbigen Kugeln (rot,gelb,blau) und drei verschieden langen Stäben  " & _
                               "(1,2,3). Auf den kurzen Stab Nr.1 passt nur eine Kugel, auf den mittleren Stab Nr.2 passen " & _
                               "zwei und auf den langen Stab Nr. 3 passen alle drei Kugeln. Sie müssen die Kugeln Zug um Zug " & _
                               "so umstecken, dass ihre Anordnung genau einer vorgegebenen Zielposition entspricht. Das Umstecken der Kugeln erfolgt so, dass zuerst die Kugel angeklickt wird, mit der gezogen werden soll und danach die Stelle, an die die Kugel platziert werden soll. Mit der rechten Maustaste kann die Auswahl der Kugel rückgängig gemacht werden. Die Kugeln können dabei nur auf Stäbe gesteckt werden, auf denen noch Plätze frei sind. Für jede der folgenden Aufgaben wird Ihnen die Anzahl der Züge angegeben, die nötig sind, um das Ziel zu erreichen. Verwenden Sie in jedem Fall so wenig Züge wie möglich. Die Reihenfolge, in der Sie die Kugeln umstecken, bleibt Ihnen überlassen. Überlegen Sie sich aber bei jeder Aufgabe genau, wie Sie vorgehen wollen, bevor Sie mit dem Umstecken beginnen. " & _
                               "Es gibt keine Zeitbeschränkung! " & vbNewLine & vbNewLine & "Zu Beginn des Tests kommen erst einmal zwei Probedurchgänge zum Üben. "
        ' The text box has TabStop off, so focus goes to the exit button.
        btnExit.Focus()
    End Sub
End Class
