Public Class frmAufgaben
    Dim XRes As Integer = Screen.PrimaryScreen.Bounds.Width     ' ...Bildschirmauflösung bestimmen (bspw. 1024x768)
    Dim YRes As Integer = Screen.PrimaryScreen.Bounds.Height    ' ...Bildschirmauflösung bestimmen (bspw. 1024x768)
    ''' <summary>
    ''' Width of a 4:3 area at the screen height, centred by DeltaX; at 1920x1080 this gives 1440
    ''' and a margin of 240. On screens narrower than 4:3, such as 1280x1024, it is the screen width.
    ''' </summary>
    Dim XResBer As Integer = CInt(Math.Min(XRes, YRes / 0.75))
    ''' <summary>
    ''' On screens narrower than 4:3 this is 0.
    ''' </summary>
    Dim DeltaX As Integer = CInt(Math.Truncate((XRes - XResBer) / 2))
    Private vSpielflaeche As clSpielFlaeche
    Private vZielflaeche As clSpielFlaeche
    Private vWidth As Integer
    Private vHeight As Integer
    Private vtop As Integer
    Private vSFleft As Integer
    Private vZFleft As Integer
    Private vFontSmall As Font
    Private vFontBig As Font
    Private textSizeSmall As SizeF
    Private textSizeBig As SizeF
    Private textSizeSmallShort As SizeF
    Private textSizeBigShort As SizeF
    Private vAufgaben As clAufgaben
    Private vAktuelleAuNr As Integer
    Private vNUeb As Integer


    Public Sub New()
        ' At 1440x1080 this gives vWidth 112, vHeight 84, vtop 60, vSFleft 256 and vZFleft 480, so
        ' the target area sits two widths right of the start area.
        vWidth = CInt((XResBer / 9) * 0.7) ' Breite 3 Kreise
        vHeight = CInt(vWidth / 1.333) 'Gruppen 2 Zeilen mit Abstand
        vtop = CInt(YRes / 18)
        vSFleft = CInt((((XResBer / 10) - vWidth) / 2)) + DeltaX
        vZFleft = vSFleft + vWidth * 2
        vFontSmall = fontSmall
        vFontBig = fontXXBig
        textSizeSmall = MeasureString("Erforderliche Zuege:XXX", vFontSmall)
        textSizeBig = MeasureString("Erforderliche Zuege:XXX", vFontBig)
        textSizeSmallShort = MeasureString("XXX", vFontSmall)
        textSizeBigShort = MeasureString("XXX", vFontBig)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Loads the tasks and shows all of them with their start and target positions
    ''' </summary>
    ''' <param name="sender">The sender of the event</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub frmAufgaben_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()                                     'Form wird so angeordnet, dass es in der Mitte erscheint
        WindowState = FormWindowState.Maximized              'Bildschirm wird maximiert
        FormBorderStyle = FormBorderStyle.None               'nur Vollbildschirm
        frmInit()                                            ' initialisation of the exit button
        vAufgaben = New clAufgaben
        vAufgaben.loadAufgaben()
        ' Task numbers up to vNUeb are shown as they are; later ones are counted again from 1, so
        ' with vNUeb 2 task 3 shows as 1.
        vNUeb = CInt(vAufgaben("U"c, True) / 2)
        vAktuelleAuNr = 0
        'show the first column of tasks
        For aunr As Integer = 1 To vAufgaben("A"c, True)
            ' Row n starts at vtop*(2n-1), so each task gets two vtop of height: 60, 180, 300 at
            ' vtop 60.
            vSpielflaeche = New clSpielFlaeche(Me, typSpielflaeche.canvasShowSpiel, vSFleft, vtop * (aunr * 2 - 1), vHeight, vWidth, StabFarbe, HinterGrundFarbeSpielFlaeche)
            vZielflaeche = New clSpielFlaeche(Me, typSpielflaeche.canvasShowZiel, vZFleft, vtop * (aunr * 2 - 1), vHeight, vWidth, StabFarbe, HinterGrundFarbeSpielFlaeche)
            vAktuelleAuNr = vAktuelleAuNr + 1
            Dim Aufgabe As clAufgaben.stcAufgabe = vAufgaben.Aufgabe("A"c, vAktuelleAuNr, True)
            If vAktuelleAuNr <= vNUeb Then
                vZielflaeche.paint(vAktuelleAuNr, Aufgabe)
                vSpielflaeche.paint(vAktuelleAuNr, Aufgabe)
            Else
                vZielflaeche.paint(vAktuelleAuNr - vNUeb, Aufgabe)
                vSpielflaeche.paint(vAktuelleAuNr - vNUeb, Aufgabe)
            End If
        Next
        Dim testlabel As New Label
        testlabel.Text = lblAgM1Text
        testlabel.AutoSize = True
        testlabel.Location = New Point(vSFleft + vWidth * 5, vtop * 1)
        testlabel.Font = vFontBig
        Me.Controls.Add(testlabel)

        Dim testlabel2 As New Label
        ' This text is only true while vNUeb is 2.
        testlabel2.Text = lblAgM2Text
        testlabel2.AutoSize = True
        testlabel2.Location = New Point(vSFleft + vWidth * 5, vtop * 3)
        testlabel2.Font = vFontSmall
        Me.Controls.Add(testlabel2)

        ' Numbering continues after the practice tasks, and the second column starts at row
        ' vNUeb+1, leaving its top rows to the headings at vtop and 3*vtop.
        vAktuelleAuNr = vNUeb
        'show rest
        For aunr As Integer = vNUeb + 1 To vAufgaben("B"c, True)
            vSpielflaeche = New clSpielFlaeche(Me, typSpielflaeche.canvasShowSpiel, vSFleft + vWidth * 5, vtop * (aunr * 2 - 1), vHeight, vWidth, StabFarbe, HinterGrundFarbeSpielFlaeche)
            vZielflaeche = New clSpielFlaeche(Me, typSpielflaeche.canvasShowZiel, vZFleft + vWidth * 5, vtop * (aunr * 2 - 1), vHeight, vWidth, StabFarbe, HinterGrundFarbeSpielFlaeche)
            vAktuelleAuNr = vAktuelleAuNr + 1
            Dim Aufgabe As clAufgaben.stcAufgabe = vAufgaben.Aufgabe("B"c, vAktuelleAuNr, True)
            vZielflaeche.paint(vAktuelleAuNr - vNUeb, Aufgabe)
            vSpielflaeche.paint(vAktuelleAuNr - vNUeb, Aufgabe)

            Dim txtLabel As New Label
            ' With vAktuelleAuNr 5, vNUeb 2 and 4 moves this reads "Aufgabe 3A und 3B sind
            ' 4-Zug-Aufgaben".
            txtLabel.Text = lblAgM3Text.Replace("#aunr", (vAktuelleAuNr - vNUeb).ToString).Replace("#nzug", Aufgabe.zuege.ToString)
            txtLabel.AutoSize = True
            txtLabel.Location = New Point(CInt(vZFleft + vWidth * 6.5), vtop * (aunr * 2 - 1))
            txtLabel.Font = vFontSmall
            Me.Controls.Add(txtLabel)

        Next

    End Sub

    ''' <summary>
    ''' Function to initialise the exit button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmInit()
        btnExit.Width = CInt(XResBer / 10.24)
        btnExit.Height = CInt(YRes / 15.36)
        btnExit.Location = New Point(CInt(XResBer - 2.5 * btnExit.Width + DeltaX), CInt(YRes / 18))
        btnExit.Visible = True
    End Sub

    ''' <summary>
    ''' Handles the clicking of the exit button
    ''' </summary>
    ''' <param name="sender">The sender of the event</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Each loop pass replaces both fields, so this destroys the pair created last in Load.
        vZielflaeche.destroy()
        vSpielflaeche.destroy()
        Me.Close()
    End Sub

End Class
