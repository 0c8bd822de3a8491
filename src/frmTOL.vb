' Runs a series of tasks on a borderless, maximised form with a target board and a play board,
' both sized inside a 4:3 area as tall as the primary screen. Load reads the patient's task series
' and, if it has tasks, makes both boards and paints task 1. Each Weiter click paints the next
' task and registers it with Patient. After the last task, ExitSpielflaeche shows the end message
' and sets the test status to OK. vAktuelleAuNr also tells btnAbbruch_Click whether a cancel must
' be confirmed and recorded as an abort.
Partial Public Class frmTOL
    Private XRes As Integer = Screen.PrimaryScreen.Bounds.Width
    Private YRes As Integer = Screen.PrimaryScreen.Bounds.Height
    ''' <summary>
    ''' Width of a 4:3 area whose height is the screen height; DeltaX centres it horizontally. On
    ''' 1920x1080: XResBer = 1080/0.75 = 1440 and DeltaX = (1920-1440)/2 = 240.
    ''' </summary>
    Private XResBer As Integer = CInt(YRes / 0.75)
    Private DeltaX As Integer = CInt(Math.Truncate((XRes - XResBer) / 2))

    Private vSpielflaeche As clSpielFlaeche
    Private vZielflaeche As clSpielFlaeche
    ''' <summary>
    ''' Play board: area width / 2.27, with a 4:3 aspect, centred in the area. On 1920x1080 that
    ''' gives width 634, height 476, left (1440-634)/2 + 240 = 643 and top 1080/3.84 ≈ 281.
    ''' </summary>
    Private vSFwidth As Integer = CInt(XResBer / 2.27)
    Private vSFheight As Integer = CInt(vSFwidth / 1.33333)
    Private vSFleft As Integer = CInt((XResBer - vSFwidth) / 2) + DeltaX
    Private vSFtop As Integer = CInt(YRes / 3.84)

    ''' <summary>
    ''' Target board: about half the play board's width, centred the same way near the top. On
    ''' 1920x1080 that gives width 316, height 237, left 802 and top 34.
    ''' </summary>
    Private vZFwidth As Integer = CInt(XResBer / 4.55)
    Private vZFheight As Integer = CInt(vZFwidth / 1.33333)
    Private vZFleft As Integer = CInt((XResBer - vZFwidth) / 2) + DeltaX
    Private vZFtop As Integer = CInt(YRes / 32)

    Private objPosBtnWeiter As Point
    Private objPosBtnAbbruch As Point

    Private vFontSmall As Font = fontBig
    Private vFontBig As Font = fontXXBig

    ''' <summary>
    ''' Widths of a long caption and of a three-character value in both fonts; frmInit fits the
    ''' result captions and values left of the target board with them.
    ''' </summary>
    Private textSizeSmall As SizeF = MeasureString("Erforderliche Zuege:", vFontSmall)
    Private textSizeBig As SizeF = MeasureString("Erforderliche Zuege:", vFontBig)
    Private textSizeSmallShort As SizeF = MeasureString("XXX", vFontSmall)
    Private textSizeBigShort As SizeF = MeasureString("XXX", vFontBig)

    Private vAufgaben As clAufgaben
    Private vAufgabenSerie As Char
    ''' <summary>
    ''' 1-based number of the shown task. It is 0 before any task and one more than the task count
    ''' once the last task is done.
    ''' </summary>
    Private vAktuelleAuNr As Integer
    Private vNAbgebrocheneAufgaben As Integer
    Private vAufgabe As clAufgaben.stcAufgabe

    Private Sub frmTOL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' Bildschirm zentrieren und maximieren
        CenterToScreen()
        Me.WindowState = FormWindowState.Maximized

        ' FormStyle festlegen
        Me.FormBorderStyle = FormBorderStyle.None

        ' Angaben zur Oberfläche
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' Buttons anzeigen
        Me.btnAbbruch.Visible = True
        Me.btnWeiter.Visible = True

        ' akt. Aufgabennummer auf Null setzen
        vAktuelleAuNr = 0

        ' AufgabenSerie des Patienten bzw. der Aufgaben
        vAufgabenSerie = Patient.AufgabenSerie

        ' Labels der Zielfläche und Spielfläche positionieren und Anzeigen
        frmInit()

        ' Aufgaben bzw. AufgabenSerie laden
        vAufgaben = New clAufgaben
        vAufgaben.loadAufgaben()

        ' erste Aufgabe bestimmen und anzeigen
        If vAufgaben.AnzahlAufgaben(vAufgabenSerie) > 0 Then

            vZielflaeche = New clSpielFlaeche(Me, typSpielflaeche.canvasZiel, vZFleft, vZFtop, vZFheight, vZFwidth, StabFarbe, HinterGrundFarbeZielFlaeche)

            vSpielflaeche = New clSpielFlaeche(Me, typSpielflaeche.canvasSpiel, vSFleft, vSFtop, vSFheight, vSFwidth, StabFarbe, HinterGrundFarbeSpielFlaeche, Patient)

            vAktuelleAuNr = 1

            vAufgabe = vAufgaben.Aufgabe(vAufgabenSerie, vAktuelleAuNr)

            ' Patient einer Aufgabe zuweisen
            Patient.addAufgabe(vAktuelleAuNr, vAufgabe.zuege)

            vZielflaeche.paint(vAktuelleAuNr, vAufgabe)

            vSpielflaeche.paint(vAktuelleAuNr, vAufgabe)

        End If

    End Sub

    ''' <summary>
    ''' Places the buttons beside the play board and makes the result labels lblA1 to lblA4 (captions)
    ''' with lblE1 to lblE4 (values) beside the target board and the message labels lblM1 to lblM3
    ''' under the play board. A second test on this form reuses the labels made by the first.
    ''' </summary>
    Private Sub frmInit()
        ' Clamps for screens narrower than 4:3. On 1280x1024, XResBer = 1365 is cut to 1280, and
        ' DeltaX = -42 is raised to 0.
        If XResBer > XRes Then
            XResBer = XRes
        End If
        If DeltaX < 0 Then DeltaX = 0

        btnWeiter.Width = CInt(XResBer / 10.24)
        btnWeiter.Height = CInt(YRes / 15.36)
        btnAbbruch.Size = btnWeiter.Size
        btnWeiter.Font = vFontSmall
        btnAbbruch.Font = vFontSmall
        ' Both buttons share a column 2.5 button widths left of the area's right edge. Weiter sits
        ' three button heights above the play board's bottom; Abbruch sits one height above it, so
        ' its bottom lines up with the board's.
        objPosBtnWeiter = New Point(CInt(XResBer - 2.5 * btnWeiter.Width + DeltaX), vSFtop + vSFheight - 3 * btnWeiter.Height)
        objPosBtnAbbruch = New Point(objPosBtnWeiter.X, vSFtop + vSFheight - btnWeiter.Height)
        btnWeiter.Location = objPosBtnWeiter
        btnAbbruch.Location = objPosBtnAbbruch
        btnAbbruch.Text = "Abbruch"
        btnWeiter.Enabled = False

        If Me.Controls.Find("lblA1", True).Length = 0 Then
            Dim vTexte() As String = {lblTextA1, lblTextA2, lblTextA3, lblTextA4}
            ' The caption column starts so that a caption, a big three-character value and a small
            ' gap end at the target board's left edge. Each value label begins one caption width
            ' further right.
            Dim vLeft As Integer = CInt(vZFleft - textSizeSmall.Width - textSizeBigShort.Width - textSizeSmallShort.Width)
            For i As Integer = 1 To 4
                ' Rows are 1.5 big-text heights apart. Each caption is lowered by half the height
                ' difference so it sits centred on its big value.
                Dim vTop As Integer = CInt(vZFtop + (i - 1) * textSizeBig.Height * 1.5)
                Dim lblA As New Label
                lblA.Name = "lblA" & i.ToString
                lblA.Text = vTexte(i - 1)
                lblA.Font = vFontSmall
                lblA.AutoSize = True
                lblA.Location = New Point(vLeft, CInt(vTop + (textSizeBig.Height - textSizeSmall.Height) / 2))
                Me.Controls.Add(lblA)

                Dim lblE As New Label
                lblE.Name = "lblE" & i.ToString
                lblE.Font = vFontBig
                lblE.AutoSize = True
                lblE.Location = New Point(CInt(vLeft + textSizeSmall.Width), vTop)
                Me.Controls.Add(lblE)
            Next

            For i As Integer = 1 To 3
                Dim lblM As New Label
                lblM.Name = "lblM" & i.ToString
                lblM.Font = vFontBig
                lblM.TextAlign = ContentAlignment.MiddleCenter
                lblM.Size = New Size(XResBer, CInt(textSizeBig.Height * 1.5))
                ' Message rows span the whole 4:3 area below the play board, starting half a
                ' big-text height under it and spaced 1.5 heights apart.
                lblM.Location = New Point(DeltaX, CInt(vSFtop + vSFheight + textSizeBig.Height * (0.5 + (i - 1) * 1.5)))
                lblM.Visible = False
                Me.Controls.Add(lblM)
            Next
        End If
    End Sub

    Private Sub btnAbbruch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAbbruch.Click

        Dim vDialogResult As DialogResult

        ' True while a task is shown, and also at 0 when the series had no tasks. Past the last
        ' task, ExitSpielflaeche has already set the status to OK, so the Else branch only closes
        ' the form.
        If vAktuelleAuNr <= vAufgaben.AnzahlAufgaben(vAufgabenSerie) Then
            vDialogResult = MessageBox.Show(MsgFrageTestAbbruchOK, "Mitteilung", MessageBoxButtons.YesNo)

            If vDialogResult = System.Windows.Forms.DialogResult.Yes Then
                ' Without tasks no boards were made.
                vZielflaeche?.destroy()
                vSpielflaeche?.destroy()

                Patient.Set_Status(Status_TestAbbruch)

                ' Both branches return OK; only the status set on Patient differs between an
                ' aborted test and a finished one.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()

            End If
        Else
            vZielflaeche.destroy()
            vSpielflaeche.destroy()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub ExitSpielflaeche()

        ' Puts the form into its end state. Abbruch becomes the OK button, and because
        ' vAktuelleAuNr is now past the task count, its next click closes the form without asking.
        vZielflaeche.SetVisible(False)
        vSpielflaeche.SetVisible(False)

        Me.btnWeiter.Visible = False
        Me.btnAbbruch.Enabled = True
        Me.btnAbbruch.Text = "OK"

        ' All result and message labels are hidden first, then only lblM1 is shown with the end
        ' text.
        ShowLabelErg(False)
        ShowLabelMeldung(False)
        ShowLabelMeldung("lblM1", lblM1TextEnde)

        Patient.Set_Status(Status_TestOk)

    End Sub

    Private Sub btnWeiter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWeiter.Click

        vAktuelleAuNr = vAktuelleAuNr + 1

        ' Once the number passes the task count the test ends; otherwise both boards are repainted
        ' before the task is registered with Patient.
        If vAktuelleAuNr <= vAufgaben.AnzahlAufgaben(vAufgabenSerie) Then

            Dim vAktAufgabe As clAufgaben.stcAufgabe = vAufgaben.Aufgabe(vAufgabenSerie, vAktuelleAuNr)

            vZielflaeche.paint(vAktuelleAuNr, vAktAufgabe)

            vSpielflaeche.paint(vAktuelleAuNr, vAktAufgabe)

            ' Patient einer Aufgabe zuweisen
            Patient.addAufgabe(vAktuelleAuNr, vAktAufgabe.zuege)

        Else
            ExitSpielflaeche()

        End If

        ' btnWeiter wieder sperren
        Me.btnWeiter.Enabled = False

    End Sub

    Public Sub ShowLabelErg(ByVal lblNr As Integer, ByVal lblText As String, Optional ByVal visible As Boolean = True)

        Dim vLabelA As Label
        ' Controls.Find also searches nested controls. Indexing with (0) throws if frmInit has not
        ' made the label, so lblNr must be 1 to 4.
        Dim vLabelE As Label = CType(Me.Controls.Find("lblE" & lblNr.ToString, True)(0), Label)

        ' An empty lblText keeps the label's current text and changes only its visibility;
        ' ShowLabelMeldung follows the same rule.
        If lblText <> "" Then
            vLabelE.Text = lblText
        End If
        vLabelE.Visible = visible

        vLabelA = CType(Me.Controls.Find("lblA" & lblNr.ToString, True)(0), Label)
        vLabelA.Visible = visible

    End Sub

    Public Sub ShowLabelMeldung(ByVal lblName As String, ByVal lblText As String, Optional ByVal visible As Boolean = True)

        Dim vLabel As Label = CType(Me.Controls.Find(lblName, True)(0), Label)

        If lblText <> "" Then
            vLabel.Text = lblText
        End If
        vLabel.Visible = visible

    End Sub

    ''' <summary>
    ''' Shows or hides all four caption and value pairs at once and keeps their texts.
    ''' </summary>
    Public Sub ShowLabelErg(Optional ByVal visible As Boolean = True)

        Dim vLabel As Label
        Dim i As Integer

        For i = 1 To 4
            vLabel = CType(Me.Controls.Find("lblE" & i.ToString, True)(0), Label)
            vLabel.Visible = visible
            vLabel = CType(Me.Controls.Find("lblA" & i.ToString, True)(0), Label)
            vLabel.Visible = visible
        Next

    End Sub

    Public Sub ShowLabelMeldung(Optional ByVal visible As Boolean = True)

        Dim vLabel As Label
        Dim i As Integer

        For i = 1 To 3
            vLabel = CType(Me.Controls.Find("lblM" & i.ToString, True)(0), Label)
            vLabel.Visible = visible
        Next

    End Sub

End Class
