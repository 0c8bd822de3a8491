' Draws one board of three vertical rods on a horizontal bar into a PictureBox on the given form,
' and on the playable board turns mouse clicks into ball moves. New derives all geometry from the
' canvas size once. paint must run next: it creates the bitmap, draws the rods and bar, sets the
' ball slots for the chosen board type and hands the ball layout to a clPosition object. The click
' handler then works only on that clPosition and bitmap. It counts moves and failed moves, records
' them through mGlobal.Patient when a patient was given, and reports progress in frmTOL labels
' until the goal layout is reached.
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Each instance owns one PictureBox. vTyp fixes for its lifetime whether it is the playable board
''' or one of the display boards (goal, shown start, shown goal).
''' </summary>
Public Class clSpielFlaeche
    ''' <summary>
    ''' Pixel geometry, all derived in New from the canvas height and width. Rod n is n ball
    ''' diameters plus one rod width tall, so rods 1, 2 and 3 hold one, two and three balls.
    ''' </summary>
    Private BreiteStab, BreiteBalken As Integer
    Private HoeheStab1, HoeheStab2, HoeheStab3 As Integer
    Private OberkanteStab1, OberkanteStab2, OberkanteStab3 As Integer
    Private AbstandMittelLinien As Integer
    Private HoeheBalken As Integer
    Private LinkeKanteBalken As Integer
    Private OberKanteBalken As Integer
    Private DurchmesserKugel As Integer

    Private unten As Integer  'Koordinaten zur Platzierung der Kugeln (dh. in welcher Höhe)
    Private mitte As Integer
    Private oben As Integer

    ''' <summary>
    ''' Rectangle corners: X1/Y1 is the top-left and X2/Y2 the bottom-right of rods S1 to S3 and of
    ''' the bar B. The rod Y2 values lie one pixel below the bar top.
    ''' </summary>
    Private X1S1, X2S1, X1S2, X2S2, X1S3, X2S3, X1B, X2B As Integer
    Private Y1S1, Y2S1, Y1S2, Y2S2, Y1S3, Y2S3, Y1B, Y2B As Integer
    Private X1BU, X2BU, X3BU, Y1BU, Y2BU, Y3BU As Integer
    ''' <summary>
    ''' Stab1 to Stab3 are the x centres of the rods, spaced a quarter of the canvas width apart.
    ''' </summary>
    Private Stab1, Stab2, Stab3, RadiusKugel As Integer
    ''' <summary>
    ''' vMoveHoeheMax is handed to moveKugel and lies one ball diameter above the centre of the top
    ''' slot.
    ''' </summary>
    Private xPosCanvas, yPosCanvas, heightCanvas, widthCanvas, vMoveHoeheMax As Integer
    Private vStabFarbe, vHintergrundFarbe As Color
    Private vPatient As clPatient
    Private vAufgabe As clAufgaben.stcAufgabe
    Private vPosition As clPosition
    ''' <summary>
    ''' The click handler does nothing while this is False. Only paint on the playable board sets it
    ''' True, and reaching the goal sets it False again.
    ''' </summary>
    Private vEnableCanvasClick As Boolean = False
    Private vEnableKugelBewegung As Boolean = True
    Private vKugelGeschwindigkeit As Integer = 10
    Private canvas As New PictureBox
    Private g As Graphics
    ''' <summary>
    ''' Per-task counters, reset by paint on the playable board and shown in result labels 3 and 4.
    ''' </summary>
    Private vNMove As Integer = 0
    Private vNError As Integer = 0
    Private vAktuelleAuNr As Integer = 0
    Private vTyp As Integer
    Private frm As Form
    ''' <summary>
    ''' True only when a patient object was passed to New; it gates the recording of move times and
    ''' task results.
    ''' </summary>
    Private vPatientFlag As Boolean = False

    Public Sub New(ByVal frm As Form, ByVal typ As Integer, ByVal xPos As Integer, ByVal YPos As Integer, _
                   ByVal height As Integer, ByVal width As Integer, ByVal StabFarbe As Color, _
                   ByVal HintergrundFarbe As Color, Optional ByRef Patient As clPatient = Nothing)

        Me.frm = frm

        'Wenn Patient inkl. Zugzeiten aufgezeichnet werden sollen
        If Patient IsNot Nothing Then
            vPatient = Patient
            vPatientFlag = True
        End If

        xPosCanvas = xPos
        yPosCanvas = YPos
        heightCanvas = height
        widthCanvas = width

        vStabFarbe = StabFarbe
        vHintergrundFarbe = HintergrundFarbe

        ' Example with height 300 and width 400: radius 30, diameter 60, rod width 10, rod heights
        ' 70/130/190, rod centres 100/200/300. Math.Round rounds halves to even, so height 25
        ' gives radius 2.
        RadiusKugel = CInt(Math.Round(height / 10))
        DurchmesserKugel = RadiusKugel * 2

        BreiteStab = CInt(Math.Round(RadiusKugel / 3))

        HoeheStab1 = DurchmesserKugel + BreiteStab
        HoeheStab2 = HoeheStab1 + DurchmesserKugel
        HoeheStab3 = HoeheStab2 + DurchmesserKugel

        AbstandMittelLinien = CInt(Math.Round(width / 4))

        Stab1 = AbstandMittelLinien
        Stab2 = Stab1 + AbstandMittelLinien
        Stab3 = Stab2 + AbstandMittelLinien

        ' Rod tops step down one diameter per rod so every rod bottom lands on the same line:
        ' 60+190 = 120+130 = 180+70 = 250, which is the bar top.
        OberkanteStab3 = CInt(Math.Round(height / 5))
        OberkanteStab2 = OberkanteStab3 + DurchmesserKugel
        OberkanteStab1 = OberkanteStab2 + DurchmesserKugel

        ' The bar spans three rod spacings starting at an eighth of the width. It therefore
        ' extends half a spacing beyond rods 1 and 3, e.g. x 50 to 350 around centres 100 and 300.
        BreiteBalken = 3 * AbstandMittelLinien
        HoeheBalken = BreiteStab
        LinkeKanteBalken = CInt(Math.Round(width / 8))
        OberKanteBalken = OberkanteStab1 + DurchmesserKugel + BreiteStab

        X1B = LinkeKanteBalken
        Y1B = OberKanteBalken
        X2B = LinkeKanteBalken + BreiteBalken
        Y2B = OberKanteBalken + HoeheBalken

        ' CInt also rounds halves to even, e.g. centre 100 with rod width 7 gives 96.5, which
        ' becomes 96. Rods 2 and 3 reuse this edge plus whole spacings, so all three rods get the
        ' same offset.
        X1S1 = CInt(Stab1 - BreiteStab / 2)
        Y1S1 = OberkanteStab1
        X2S1 = X1S1 + BreiteStab
        Y2S1 = Y1S1 + HoeheStab1 + 1

        X1S2 = X1S1 + AbstandMittelLinien
        Y1S2 = OberkanteStab2
        X2S2 = X1S2 + BreiteStab
        Y2S2 = Y1S2 + HoeheStab2 + 1

        X1S3 = X1S2 + AbstandMittelLinien
        Y1S3 = OberkanteStab3
        X2S3 = X1S3 + BreiteStab
        Y2S3 = Y1S3 + HoeheStab3 + 1

        X1BU = CInt(X1S1 + Math.Round(BreiteStab / 2))
        X2BU = CInt(X1S2 + Math.Round(BreiteStab / 2))
        X3BU = CInt(X1S3 + Math.Round(BreiteStab / 2))

        Y1BU = Y2S1 + RadiusKugel
        Y2BU = Y2S2 + RadiusKugel
        Y3BU = Y2S3 + RadiusKugel

        ' Ball centre heights: the bottom slot sits one radius above the bar top, and each higher
        ' slot is one diameter further up. The example gives 220, 160 and 100.
        unten = OberKanteBalken - RadiusKugel
        mitte = unten - 2 * RadiusKugel
        oben = mitte - 2 * RadiusKugel

        ' In the example this is 100 - 60 = 40.
        vMoveHoeheMax = oben - DurchmesserKugel


        ' The PictureBox becomes a child of the passed form at the given position and is sized
        ' exactly to the requested width and height, which the geometry above assumes.
        frm.Controls.Add(canvas)
        canvas.Width = widthCanvas
        canvas.Height = heightCanvas
        canvas.Location = New Point(xPosCanvas, yPosCanvas)
        canvas.BorderStyle = BorderStyle.FixedSingle

        vTyp = typ

        ' Only the play board reacts to clicks; the other types are display-only boards.
        If vTyp = typSpielflaeche.canvasSpiel Then 'Interaktives Element
            AddHandler canvas.Click, AddressOf SpielFlaeche_Click
        End If
    End Sub

    ''' <summary>
    ''' Click Handler für die Spielfläche
    ''' </summary>
    ''' <param name="sender">Sender-Objekt</param>
    ''' <param name="e">MouseEventArgs</param>
    ''' <remarks></remarks>
    Public Sub SpielFlaeche_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' This stays False until paint has prepared the playable board, and the handler relies on
        ' canvas.Image and vPosition that paint sets.
        If vEnableCanvasClick = True Then
            Dim x, y, ZugZeit, KugelNr, KugelZiel As Integer
            Dim move, stZielpositionKorrekt As Boolean
            Dim vMarkerPos As clPosition.scrPos
            x = e.X
            y = e.Y
            move = False : ZugZeit = 0 : KugelNr = 0 : KugelZiel = 0
            stZielpositionKorrekt = False

            ' The hit test is delegated to vPosition with the ball diameter. Only a True result
            ' lets a left click select or move.
            Dim inView As Boolean = vPosition.getKugelKoord(x, y, DurchmesserKugel)
            ' A separate Graphics on the same bitmap is used for this click and is disposed at End
            ' Using, while the field g from paint stays open.
            Using grafObj As Graphics = Graphics.FromImage(canvas.Image)
                ' Each click first clears message label lblM1, so an earlier error text
                ' disappears.
                CType(frm, frmTOL).ShowLabelMeldung("lblM1", "", False)
                grafObj.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit
                If e.Button = Windows.Forms.MouseButtons.Left Then '1. Linke Maus
                    If inView = True Then 'wurde auf eine Kugel geklickt
                        ' Two-click protocol: the first left click on a ball marks it, and the
                        ' next left click on a hit performs the move.
                        If vPosition.isMarked = False Then 'Wenn noch nicht markiert, dann aktivieren
                            vPosition.setMarker(canvas, grafObj, x, y)
                        Else 'Zugausführung
                            ' While moveKugel runs the flag is False, so any click handled
                            ' meanwhile returns at the first check.
                            vEnableCanvasClick = False 'Click-Events abstellen
                            move = vPosition.moveKugel(canvas, grafObj, x, y, vMoveHoeheMax, ZugZeit, KugelNr, KugelZiel) 'Kugel versetzen
                            vEnableCanvasClick = True 'Click-Events reaktivieren
                            ' A successful move increments vNMove. With recording on, it stores
                            ' the task number, move index and the ZugZeit, KugelNr and KugelZiel
                            ' values left after moveKugel.
                            If move = True Then 'Wenn Zug möglich
                                vNMove = vNMove + 1 'Anzahl an Zügen erhöhen
                                If vPatientFlag = True Then
                                    mGlobal.Patient.addZugZeiten(vAktuelleAuNr, vNMove, ZugZeit, KugelNr, KugelZiel)
                                End If
                                CType(frm, frmTOL).ShowLabelErg(3, vNMove.ToString, True)
                            Else
                                vNError = vNError + 1
                                CType(frm, frmTOL).ShowLabelErg(4, vNError.ToString, True)
                                'Wenn Zug nicht erfolgen konnte, dann Nachricht ausgeben
                                CType(frm, frmTOL).ShowLabelMeldung("lblM1", lblM1TextErr3, True)
                            End If
                            ' The goal check and the task result record run after every attempt,
                            ' including failed ones, so the stored result always carries the
                            ' latest counts. The value 0 is passed in the fourth argument.
                            stZielpositionKorrekt = vPosition.istZielPosition(vAufgabe.ZielPosition) 'Ist die Zielposition korrekt ausgeführt?
                            If vPatientFlag = True Then
                                mGlobal.Patient.addErgebnisAufgabe(vAktuelleAuNr, vNMove, vNError, 0, stZielpositionKorrekt)
                            End If
                            'Spiel zu Ende ?
                            If stZielpositionKorrekt = True Then
                                vEnableCanvasClick = False
                                If vNMove = vAufgabe.zuege Then
                                    CType(frm, frmTOL).ShowLabelMeldung("lblM1", _
                                                                        lblM1Text. _
                                                                        Replace("#nte", vAktuelleAuNr.ToString). _
                                                                        Replace("#zuege", vNMove.ToString), True)
                                ElseIf vNMove = vAufgabe.zuege + 1 Then
                                    CType(frm, frmTOL).ShowLabelMeldung("lblM1", _
                                                                        lblM1TextErr1. _
                                                                        Replace("#nte", vAktuelleAuNr.ToString), True)
                                    ' lblM2 follows a non-minimal solution only while the task
                                    ' number is below 8.
                                    If vAktuelleAuNr < 8 Then
                                        CType(frm, frmTOL).ShowLabelMeldung("lblM2", lblM2Text, True)
                                    End If
                                ElseIf vNMove > vAufgabe.zuege + 1 Then
                                    CType(frm, frmTOL).ShowLabelMeldung("lblM1", _
                                                                        lblM1TextErr2. _
                                                                        Replace("#nte", vAktuelleAuNr.ToString). _
                                                                        Replace("#zuege", (Me.vNMove - Me.vAufgabe.zuege).ToString), True)
                                    If vAktuelleAuNr < 8 Then
                                        CType(frm, frmTOL).ShowLabelMeldung("lblM2", lblM2Text, True)
                                    End If
                                End If
                                ' lblM3 appears when task 2 is finished, regardless of the move
                                ' count.
                                If vAktuelleAuNr = 2 Then
                                    CType(frm, frmTOL).ShowLabelMeldung("lblM3", lblM3Text, True)
                                End If
                                ' The next button is enabled on the default frmTOL instance, not
                                ' through frm.
                                frmTOL.btnWeiter.Enabled = True
                            End If
                        End If
                    End If
                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then '2. Rechte Maus
                    ' Right click clears the marker. vMarkerPos is never assigned in this handler,
                    ' so resetMarker receives a default scrPos.
                    vPosition.resetMarker(canvas, grafObj, vMarkerPos)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Initial aufrufen um die Spielfläche zu erzeugen
    ''' </summary>
    ''' <param name="vAktuelleAuNr"></param>
    ''' <param name="vAufgabe">Aufgabe welche verwendet bzw. die Position angezeigt werden soll</param>
    ''' <remarks></remarks>
    Public Function paint(ByVal vAktuelleAuNr As Integer, ByVal vAufgabe As clAufgaben.stcAufgabe) As clPosition
        ' Storing the task and its number here is what the click handler later compares against
        ' and writes into the records.
        canvas.BackColor = Me.vHintergrundFarbe
        Me.vAufgabe = vAufgabe
        Me.vAktuelleAuNr = vAktuelleAuNr

        Dim rectBalken As New Rectangle(X1B, Y1B, BreiteBalken, HoeheBalken)
        Dim rectStab1 As New Rectangle(Me.X1S1, Me.Y1S1, Me.BreiteStab, Me.HoeheStab1)
        Dim rectStab2 As New Rectangle(Me.X1S2, Me.Y1S2, Me.BreiteStab, Me.HoeheStab2)
        Dim rectStab3 As New Rectangle(Me.X1S3, Me.Y1S3, Me.BreiteStab, Me.HoeheStab3)

        Dim brushStab As New SolidBrush(vStabFarbe)
        Dim penStift As New Pen(Color.Black)

        ' Each call draws onto a new bitmap of canvas size, replacing the former image, which is
        ' released with its Graphics.
        g?.Dispose()
        canvas.Image?.Dispose()
        canvas.Image = New Bitmap(widthCanvas, heightCanvas)

        ' g stays open after paint returns and is disposed by the next paint or by destroy. It is
        ' assigned nowhere else, so destroy expects paint to have run at least once.
        g = Graphics.FromImage(canvas.Image)

        g.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit
        g.SmoothingMode = SmoothingMode.HighQuality
        ' Fills are drawn before outlines so the black border stays visible on top of the rod
        ' colour.
        g.FillRectangle(brushStab, rectBalken)
        g.FillRectangle(brushStab, rectStab1)
        g.FillRectangle(brushStab, rectStab2)
        g.FillRectangle(brushStab, rectStab3)
        g.DrawRectangle(penStift, rectBalken)
        g.DrawRectangle(penStift, rectStab1)
        g.DrawRectangle(penStift, rectStab2)
        g.DrawRectangle(penStift, rectStab3)

        Dim sf As New StringFormat
        Dim brushFont As New SolidBrush(Color.Black)
        ' Setzen der Startpositions-Kugeln und gleich markieren...    
        If vTyp = typSpielflaeche.canvasSpiel Then 'Iteraktives Element
            ' NB: Funktioniert nur, wenn die Kugel in der Vorlage auch auf das Stäbchen gestellt worden ist.
            mGlobal.ZeitmessungStart()
            ' The playable board starts the time measurement, shows the task's start layout and
            ' passes the canvas size and background colour to createHintergrundMEM.
            vPosition = vAufgabe.StartPosition
            vPosition.createHintergrundMEM(canvas, canvas.Width, canvas.Height, vHintergrundFarbe)
            sf.Alignment = StringAlignment.Center
            ' Rod numbers are centred under each rod at Y2S3 plus 1.5 rod widths, e.g. 266, which
            ' is below the bar bottom at 260.
            g.DrawString("1", mGlobal.fontBig, brushFont, CSng(Stab1), CSng(Math.Round(Me.Y2S3 + BreiteStab * 1.5)), sf)
            g.DrawString("2", mGlobal.fontBig, brushFont, CSng(Stab2), CSng(Math.Round(Me.Y2S3 + BreiteStab * 1.5)), sf)
            g.DrawString("3", mGlobal.fontBig, brushFont, CSng(Stab3), CSng(Math.Round(Me.Y2S3 + BreiteStab * 1.5)), sf)

            ' Slots are given as (rod, level): rod 1 has one level, rod 2 two and rod 3 three, at
            ' heights unten, mitte and oben. Only the playable board also passes the radius.
            vPosition.setKugelPositionKoordinaten(1, 1, Stab1, Me.unten, RadiusKugel)
            vPosition.setKugelPositionKoordinaten(2, 1, Stab2, Me.unten, RadiusKugel)
            vPosition.setKugelPositionKoordinaten(2, 2, Stab2, Me.mitte, RadiusKugel)
            vPosition.setKugelPositionKoordinaten(3, 1, Stab3, Me.unten, RadiusKugel)
            vPosition.setKugelPositionKoordinaten(3, 2, Stab3, Me.mitte, RadiusKugel)
            vPosition.setKugelPositionKoordinaten(3, 3, Stab3, Me.oben, RadiusKugel)
            ' Result labels 1 to 4 show the task number, the required moves, and the move and
            ' error counts starting at 0.
            CType(frm, frmTOL).ShowLabelErg(1, vAktuelleAuNr.ToString, True)
            CType(frm, frmTOL).ShowLabelErg(2, vAufgabe.zuege.ToString, True)
            CType(frm, frmTOL).ShowLabelErg(3, "0", True)
            CType(frm, frmTOL).ShowLabelErg(4, "0", True)
            CType(frm, frmTOL).ShowLabelMeldung(False)
            ' Resetting here means each paint on the playable board starts a fresh task count.
            Me.vNMove = 0
            Me.vNError = 0
            vEnableCanvasClick = True
        ElseIf vTyp = typSpielflaeche.canvasZiel Then 'Vorgabe-Kugelposition am oberen Bildrand zu Einstellung & als Ziel
            ' The goal board shows the target layout under the caption drawn at the top left.
            vPosition = vAufgabe.ZielPosition

            sf.Alignment = StringAlignment.Near
            g.DrawString("Zielzustand", mGlobal.fontBig, brushFont, CSng(Me.BreiteStab), CSng(Me.BreiteStab), sf)
            vPosition.setKugelPositionKoordinaten(1, 1, Stab1, Me.unten)
            vPosition.setKugelPositionKoordinaten(2, 1, Stab2, Me.unten)
            vPosition.setKugelPositionKoordinaten(2, 2, Stab2, Me.mitte)
            vPosition.setKugelPositionKoordinaten(3, 1, Stab3, Me.unten)
            vPosition.setKugelPositionKoordinaten(3, 2, Stab3, Me.mitte)
            vPosition.setKugelPositionKoordinaten(3, 3, Stab3, Me.oben)
            CType(frm, frmTOL).ShowLabelErg(False)
            CType(frm, frmTOL).ShowLabelMeldung(False)
        ElseIf vTyp = typSpielflaeche.canvasShowSpiel Then 'Zeige Vorgabe der Kugeln für Startposition
            vPosition = vAufgabe.StartPosition
            sf.Alignment = StringAlignment.Near

            ' Series A or B is appended to the number, e.g. task 3 of series A is captioned "3A
            ' Start"; any other series gives "3 Start".
            If vAufgabe.serie = "A" Or vAufgabe.serie = "B" Then
                g.DrawString(vAktuelleAuNr.ToString & vAufgabe.serie & " Start", mGlobal.fontSmall, brushFont, CSng(Me.BreiteStab), CSng(Me.BreiteStab), sf)
            Else
                g.DrawString(vAktuelleAuNr.ToString & " Start", mGlobal.fontSmall, brushFont, CSng(Me.BreiteStab), CSng(Me.BreiteStab), sf)
            End If
            vPosition.setKugelPositionKoordinaten(1, 1, Stab1, Me.unten)
            vPosition.setKugelPositionKoordinaten(2, 1, Stab2, Me.unten)
            vPosition.setKugelPositionKoordinaten(2, 2, Stab2, Me.mitte)
            vPosition.setKugelPositionKoordinaten(3, 1, Stab3, Me.unten)
            vPosition.setKugelPositionKoordinaten(3, 2, Stab3, Me.mitte)
            vPosition.setKugelPositionKoordinaten(3, 3, Stab3, Me.oben)
        ElseIf vTyp = typSpielflaeche.canvasShowZiel Then 'Zeige Kugeln für Zielposition
            ' The shown-goal board uses the same slot layout as the other display boards, with the
            ' goal layout instead of the start.
            vPosition = vAufgabe.ZielPosition
            sf.Alignment = StringAlignment.Near

            If vAufgabe.serie = "A" Or vAufgabe.serie = "B" Then
                g.DrawString(vAktuelleAuNr.ToString & vAufgabe.serie & " Ziel", mGlobal.fontSmall, brushFont, CSng(Me.BreiteStab), CSng(Me.BreiteStab), sf)
            Else
                g.DrawString(vAktuelleAuNr.ToString & " Ziel", mGlobal.fontSmall, brushFont, CSng(Me.BreiteStab), CSng(Me.BreiteStab), sf)
            End If
            vPosition.setKugelPositionKoordinaten(1, 1, Stab1, Me.unten)
            vPosition.setKugelPositionKoordinaten(2, 1, Stab2, Me.unten)
            vPosition.setKugelPositionKoordinaten(2, 2, Stab2, Me.mitte)
            vPosition.setKugelPositionKoordinaten(3, 1, Stab3, Me.unten)
            vPosition.setKugelPositionKoordinaten(3, 2, Stab3, Me.mitte)
            vPosition.setKugelPositionKoordinaten(3, 3, Stab3, Me.oben)
        End If
        'Kugeln erzeugen & malen
        vPosition.createKugeln(RadiusKugel)
        ' The balls can only be created and drawn after every slot coordinate for the board type
        ' has been set above.
        vPosition.paint(g)

        ' Brushes, pen and format are released once all drawing on g is done.
        brushStab.Dispose()
        penStift.Dispose()
        brushFont.Dispose()
        sf.Dispose()
        ' Invalidate makes the PictureBox repaint with the new bitmap.
        canvas.Invalidate()
        canvas.Visible = True

        ' The returned clPosition is the same one the click handler later uses for this board.
        Return vPosition
    End Function

    ''' <summary>
    ''' Abschaltung oder Erneue der Sichtbarkeit der Spielfläche
    ''' </summary>
    ''' <param name="visible">True wenn sichtbar soll, sonst False</param>
    ''' <remarks></remarks>
    Public Sub SetVisible(ByVal visible As Boolean)
        ' Only the PictureBox visibility changes; the bitmap, geometry and counters are kept.
        canvas.Visible = visible
    End Sub

    ''' <summary>
    ''' Vernichtet die Objekte
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub destroy()
        ' The canvas is disposed before g; g comes from paint, so paint must have run first.
        canvas.Dispose()
        g.Dispose()
    End Sub
End Class
