' Holds the state of a board whose slots form a triangle over three rods, where rod index r has
' r+1 slots, and handles hit-testing, marking and moving balls on a PictureBox. Setup calls
' setKugelPositionKoordinaten for each slot's centre and frame, setKugelPosition for occupied
' slots, createKugeln to build the ball objects, and createHintergrundMEM to keep a background
' copy. getKugelKoord snaps a click to a slot centre, and the later calls find a slot only by an
' exact match on that centre. moveKugel uses resetMarker to clear the marked slot and learn the
' source, checks the move with isMoveOk, and redraws from the background copy. istZielPosition
' compares the board with a second instance.
Option Strict On
Option Explicit On

Public Class clPosition
	''' <summary>
	''' Background copy made by createHintergrundMEM. resetMarker and moveKugel copy rectangles from
	''' it to erase a marker or a ball, so it must exist before they run.
	''' </summary>
	Private srcBmp As Bitmap
	Private vHintergrundFarbe As Color
	''' <summary>
	''' Indexed by rod and height from 0. Only cells with height &lt;= rod are used, which gives 1,
	''' 2 and 3 slots on rods 0, 1 and 2.
	''' </summary>
	Private vPosition(2, 2) As scrKugelPos

	''' <summary>
	''' Hit-test for a click point. On a hit, PosX and PosY are overwritten with the slot centre,
	''' which isMarked, setMarker and moveKugel need for their exact comparisons. Example: a centre
	''' at (100, 200) with diameter 40 gives the open box 80..120 by 180..220, so (90, 210) becomes
	''' (100, 200) while (80, 210) misses.
	''' </summary>
	Public Function getKugelKoord(ByRef PosX As Integer, ByRef PosY As Integer, ByVal DurchMesserKugel As Integer) As Boolean
		Dim xOben, xUnten, yOben, yUnten As Integer
		Dim StabIndex, HoeheIndex As Integer
		Dim found As Boolean = False

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				xUnten = CInt(vPosition(StabIndex, HoeheIndex).vPosX - DurchMesserKugel / 2)
				xOben = CInt(vPosition(StabIndex, HoeheIndex).vPosX + DurchMesserKugel / 2)
				yUnten = CInt(vPosition(StabIndex, HoeheIndex).vPosY - DurchMesserKugel / 2)
				yOben = CInt(vPosition(StabIndex, HoeheIndex).vPosY + DurchMesserKugel / 2)

				If (PosX > xUnten And PosX < xOben And PosY > yUnten And PosY < yOben) Then
					PosX = vPosition(StabIndex, HoeheIndex).vPosX
					PosY = vPosition(StabIndex, HoeheIndex).vPosY
					found = True
					' Leaves only the height loop, so the rod loop keeps checking the remaining
					' rods.
					Exit For
				End If
			Next
		Next

		getKugelKoord = found
	End Function

	''' <summary>
	''' One board slot. vBesetzt tells whether a ball sits there, while Kugel holds the drawable
	''' ball once createKugeln or moveKugel has set it.
	''' </summary>
	Private Structure scrKugelPos
	Public vKugelNr As Integer
	Public vFarbe As String
		Public vBesetzt As Boolean
		Public vIsMarked As Boolean
		Public Kugel As clKugel
		Public vPosX As Integer
		Public vPosY As Integer
		Public vMarker As Rectangle
		Public vMarkerSF As Rectangle
	End Structure

	''' <summary>
	''' Zero-based rod and height indices of a slot, filled by resetMarker.
	''' </summary>
	Public Structure scrPos
		Public i As Integer
		Public j As Integer
	End Structure


	''' <summary>
	''' canvas.Image must already hold the board drawing. Areas it leaves transparent take the given
	''' colour. The caller receives a clone, so drawing on it does not change srcBmp.
	''' </summary>
	Public Function createHintergrundMEM(ByVal canvas As PictureBox, ByVal widthCanvas As Integer, ByVal heightCanvas As Integer, ByVal HintergrundFarbe As Color) As Bitmap
		Dim pRec As Rectangle
		Dim Grafik As Graphics

		vHintergrundFarbe = HintergrundFarbe

		srcBmp = New Bitmap(widthCanvas, heightCanvas)
		Grafik = Graphics.FromImage(srcBmp)
		pRec = New Rectangle(0, 0, widthCanvas, heightCanvas)

		Grafik.Clear(vHintergrundFarbe)
		Grafik.DrawImage(canvas.Image, pRec, pRec, GraphicsUnit.Pixel)
		Grafik.Dispose()

		createHintergrundMEM = CType(srcBmp.Clone(), Bitmap)

	End Function

	''' <summary>
	''' True when any slot still has its marker flag set.
	''' </summary>
	Public Function isMarked() As Boolean
		Dim StabIndex, HoeheIndex As Integer
		Dim retValue As Boolean = False

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If vPosition(StabIndex, HoeheIndex).vIsMarked = True Then
					retValue = True
					Exit For
				End If
			Next
			If retValue = True Then
				Exit For
			End If
		Next

		isMarked = retValue
	End Function

	''' <summary>
	''' Matches only an exact slot centre, so PosX and PosY should come from getKugelKoord. A point
	''' that is no slot centre returns False.
	''' </summary>
	Public Function isMarked(ByVal PosX As Integer, ByVal PosY As Integer) As Boolean
		Dim StabIndex, HoeheIndex As Integer
		Dim retValue As Boolean = False
		Dim found As Boolean = False

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If PosX = vPosition(StabIndex, HoeheIndex).vPosX And PosY = vPosition(StabIndex, HoeheIndex).vPosY Then
					retValue = vPosition(StabIndex, HoeheIndex).vIsMarked
					found = True
					Exit For
				End If
			Next

			If found = True Then
				Exit For
			End If
		Next

		isMarked = retValue
	End Function

	''' <summary>
	''' Draws a black frame on g and sets the flag. The invalidated area is vMarkerSF because a
	''' DrawRectangle frame spans one pixel more than its Width and Height. Returns False and draws
	''' nothing when the point is no slot centre.
	''' </summary>
	Public Function setMarker(ByVal canvas As PictureBox, ByVal g As Graphics, ByVal PosX As Integer, ByVal PosY As Integer) As Boolean
		Dim StabIndex, HoeheIndex As Integer
		Dim retValue As Boolean = False

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If PosX = vPosition(StabIndex, HoeheIndex).vPosX And PosY = vPosition(StabIndex, HoeheIndex).vPosY Then
					Dim pen As New Pen(Color.Black)

					g.DrawRectangle(pen, vPosition(StabIndex, HoeheIndex).vMarker)
					pen.Dispose()
					canvas.Invalidate(vPosition(StabIndex, HoeheIndex).vMarkerSF)

					vPosition(StabIndex, HoeheIndex).vIsMarked = True
					retValue = True
					Exit For
				End If
			Next
			If retValue = True Then
				Exit For
			End If
		Next

		setMarker = retValue
	End Function

	''' <summary>
	''' Erases the frame of the first marked slot, searching in rod then height order, by copying
	''' vMarkerSF from srcBmp. It then repaints the ball if the slot is occupied and reports the
	''' slot in vMarkerPos. With no marked slot it returns False and leaves vMarkerPos unchanged.
	''' </summary>
	Public Function resetMarker(ByVal canvas As PictureBox, ByVal g As Graphics, ByRef vMarkerPos As scrPos) As Boolean
		Dim StabIndex, HoeheIndex As Integer
		Dim retValue As Boolean = False

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If vPosition(StabIndex, HoeheIndex).vIsMarked = True Then
					g.DrawImage(srcBmp, vPosition(StabIndex, HoeheIndex).vMarkerSF, _
											vPosition(StabIndex, HoeheIndex).vMarkerSF, GraphicsUnit.Pixel)
					vPosition(StabIndex, HoeheIndex).vIsMarked = False
					If vPosition(StabIndex, HoeheIndex).vBesetzt Then
						' The background copy also covers the ball, so an occupied slot must be
						' painted again.
						vPosition(StabIndex, HoeheIndex).Kugel.paint(g, vPosition(StabIndex, HoeheIndex).vPosX, vPosition(StabIndex, HoeheIndex).vPosY)
					End If
					canvas.Invalidate(vPosition(StabIndex, HoeheIndex).vMarkerSF)

					vMarkerPos.i = StabIndex
					vMarkerPos.j = HoeheIndex

					retValue = True
					Exit For
				End If
			Next
			If retValue = True Then
				Exit For
			End If
		Next

		resetMarker = retValue
	End Function

	''' <summary>
	''' PosX and PosY are the target slot centre, and the source is the marked slot. On success
	''' ZugZeit, KugelNr and KugelZiel are set for the caller, and the ball is shown at the target
	''' either animated or redrawn at once.
	''' </summary>
	Public Function moveKugel(ByVal canvas As PictureBox, ByVal g As Graphics, ByVal PosX As Integer, ByVal PosY As Integer, ByVal vMoveHoeheMax As Integer, _
														ByRef ZugZeit As Integer, ByRef KugelNr As Integer, ByRef KugelZiel As Integer) As Boolean
		Dim vPosIsValid As Boolean = False
		Dim StabIndex, HoeheIndex As Integer
		Dim vMarkerPos As scrPos
		Dim x1, y1 As Integer
		Dim Radius As Integer
		Dim moveRec As Rectangle
		Dim vy As Integer
		Dim vMove As Integer
		vMove = configData.KugelGeschwindigkeit

		moveRec = New Rectangle
		' Step size in pixels for all three animation legs, e.g. vMoveHoeheMax 100 gives 2 pixels
		' per frame, and at least 1 so that a low lift height still ends.
		vy = Math.Max(1, CInt(vMoveHoeheMax / 50))

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If PosX = vPosition(StabIndex, HoeheIndex).vPosX And PosY = vPosition(StabIndex, HoeheIndex).vPosY Then
					' Clicking an occupied slot only removes the marker and reports no move.
					If vPosition(StabIndex, HoeheIndex).vBesetzt = True Then
						resetMarker(canvas, g, vMarkerPos)
						vPosIsValid = False
						Exit For
					End If
					' resetMarker both clears the marker and yields the source slot. With nothing
					' marked there is no move.
					If (resetMarker(canvas, g, vMarkerPos) = True) Then
						If isMoveOk(vMarkerPos.i, vMarkerPos.j, StabIndex, HoeheIndex) = True Then
							ZugZeit = ZeitmessungEnde()
							KugelNr = vPosition(vMarkerPos.i, vMarkerPos.j).Kugel.KugelNr
							' The target written as the digits of rod and height counted from 1.
							' For example, rod index 2 and height index 0 give "3" & "1" = 31.
							KugelZiel = CType((StabIndex + 1).ToString + (HoeheIndex + 1).ToString, Integer)

							' All slot data moves to the target before the source is cleared,
							' since the animation below reads the ball only from the target slot.
							vPosition(StabIndex, HoeheIndex).Kugel = vPosition(vMarkerPos.i, vMarkerPos.j).Kugel
							vPosition(StabIndex, HoeheIndex).vBesetzt = True

							Radius = vPosition(StabIndex, HoeheIndex).Kugel.radius

							vPosition(StabIndex, HoeheIndex).vKugelNr = vPosition(vMarkerPos.i, vMarkerPos.j).vKugelNr
							vPosition(StabIndex, HoeheIndex).vFarbe = vPosition(vMarkerPos.i, vMarkerPos.j).vFarbe

							vPosition(vMarkerPos.i, vMarkerPos.j).Kugel = Nothing
							vPosition(vMarkerPos.i, vMarkerPos.j).vBesetzt = False
							vPosition(vMarkerPos.i, vMarkerPos.j).vKugelNr = 0
							vPosition(vMarkerPos.i, vMarkerPos.j).vFarbe = ""

							' The animation has three legs: up to y = vMoveHoeheMax, across to the
							' target x, then down to the target y. Each step copies the old square
							' back from srcBmp, advances by vy without overshooting, draws the
							' ball bitmap and waits vMove.
							If configData.KugelBewegungZeigen = "j" Then
								' The square is 2 * Radius + 2 wide, the same size as vMarkerSF,
								' so each erase covers the whole ball.
								moveRec.Height = Radius * 2 + 2
								moveRec.Width = Radius * 2 + 2

								x1 = vPosition(vMarkerPos.i, vMarkerPos.j).vPosX
								y1 = vPosition(vMarkerPos.i, vMarkerPos.j).vPosY

								moveRec.X = x1 - Radius - 1

								While y1 > vMoveHoeheMax
									moveRec.Y = y1 - Radius - 1
									g.DrawImage(srcBmp, moveRec, moveRec, GraphicsUnit.Pixel)
									canvas.Invalidate(moveRec)

									y1 = y1 - vy
									If (y1 < vMoveHoeheMax) Then
										y1 = vMoveHoeheMax
									End If

									moveRec.Y = y1 - Radius - 1
									g.DrawImageUnscaled(vPosition(StabIndex, HoeheIndex).Kugel.KugelBmp, moveRec.X, moveRec.Y)
									canvas.Invalidate(moveRec)

									wait(vMove)
								End While

								' Erases the ball at the top of the lift. The horizontal loop does
								' not run when source and target share the same x, so this erase
								' is needed in that case.
								moveRec.Y = y1 - Radius - 1
								g.DrawImage(srcBmp, moveRec, moveRec, GraphicsUnit.Pixel)

								' When the target rod index is lower than the source's, x
								' decreases step by step to the target centre. Otherwise it
								' increases.
								If StabIndex < vMarkerPos.i Then
									While x1 > vPosition(StabIndex, HoeheIndex).vPosX
										moveRec.X = x1 - Radius - 1
										g.DrawImage(srcBmp, moveRec, moveRec, GraphicsUnit.Pixel)
										canvas.Invalidate(moveRec)

										x1 = x1 - vy
										If (x1 < vPosition(StabIndex, HoeheIndex).vPosX) Then
											x1 = vPosition(StabIndex, HoeheIndex).vPosX
										End If

										moveRec.X = x1 - Radius - 1
										g.DrawImageUnscaled(vPosition(StabIndex, HoeheIndex).Kugel.KugelBmp, moveRec.X, moveRec.Y)
										canvas.Invalidate(moveRec)

										wait(vMove)
									End While

								Else
									While x1 < vPosition(StabIndex, HoeheIndex).vPosX
										moveRec.X = x1 - Radius - 1
										g.DrawImage(srcBmp, moveRec, moveRec, GraphicsUnit.Pixel)
										canvas.Invalidate(moveRec)

										x1 = x1 + vy
										If (x1 > vPosition(StabIndex, HoeheIndex).vPosX) Then
											x1 = vPosition(StabIndex, HoeheIndex).vPosX
										End If

										moveRec.X = x1 - Radius - 1
										g.DrawImageUnscaled(vPosition(StabIndex, HoeheIndex).Kugel.KugelBmp, moveRec.X, moveRec.Y)
										canvas.Invalidate(moveRec)

										wait(vMove)
									End While

								End If
								moveRec.X = x1 - Radius - 1

								While y1 < vPosition(StabIndex, HoeheIndex).vPosY
									moveRec.Y = y1 - Radius - 1
									g.DrawImage(srcBmp, moveRec, moveRec, GraphicsUnit.Pixel)
									canvas.Invalidate(moveRec)

									y1 = y1 + vy
									If (y1 > vPosition(StabIndex, HoeheIndex).vPosY) Then
										y1 = vPosition(StabIndex, HoeheIndex).vPosY
									End If

									moveRec.Y = y1 - Radius - 1
									g.DrawImageUnscaled(vPosition(StabIndex, HoeheIndex).Kugel.KugelBmp, moveRec.X, moveRec.Y)
									canvas.Invalidate(moveRec)

									wait(vMove)
								End While
							Else
								' Without animation, the source area is restored from srcBmp,
								' which removes the ball that resetMarker repainted there. The
								' ball is then drawn at the target.
								g.DrawImage(srcBmp, vPosition(vMarkerPos.i, vMarkerPos.j).vMarkerSF, _
								vPosition(vMarkerPos.i, vMarkerPos.j).vMarkerSF, GraphicsUnit.Pixel)
								vPosition(StabIndex, HoeheIndex).Kugel.paint(g, vPosition(StabIndex, HoeheIndex).vPosX, vPosition(StabIndex, HoeheIndex).vPosY)
							End If

							canvas.Invalidate(vPosition(StabIndex, HoeheIndex).vMarkerSF)
							vPosIsValid = True
							Exit For
						End If
					End If
				End If
			Next
			If vPosIsValid = True Then
				Exit For
			End If
		Next

		' Runs on every call, whether or not a move was made.
		ZeitmessungStart()
		moveKugel = vPosIsValid
	End Function
	''' <summary>
	''' Only slots occupied in Zielposition are compared, by ball number, so empty goal slots accept
	''' anything. Reading Zielposition.Position works because Private applies to the class, not to
	''' the instance.
	''' </summary>
	Public Function istZielPosition(ByVal Zielposition As clPosition) As Boolean
		Dim retValue As Boolean = True
		Dim StabIndex, HoeheIndex As Integer

		Dim KugelNr As Integer

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				KugelNr = vPosition(StabIndex, HoeheIndex).vKugelNr
				If (KugelNr <> Zielposition.Position(StabIndex, HoeheIndex).vKugelNr) And Zielposition.Position(StabIndex, HoeheIndex).vBesetzt = True Then
					retValue = False
					Exit For
				End If
			Next
			If retValue = False Then
				Exit For
			End If
		Next
		istZielPosition = retValue
	End Function
	''' <summary>
	''' Indices are zero-based. A move needs an occupied source with nothing above it, an empty
	''' target, no upward move on the same rod, and a target that is the bottom slot or rests on an
	''' occupied slot. Example: on rod 2 with heights 0 and 1 taken, source (2, 0) fails because (2,
	''' 1) is occupied.
	''' </summary>
	Public Function isMoveOk(ByVal StabVon As Integer, ByVal HoeheVon As Integer, ByVal StabZu As Integer, ByVal HoeheZu As Integer) As Boolean
		Dim retValue As Boolean

		retValue = True
		If vPosition(StabVon, HoeheVon).vBesetzt = False Then
			retValue = False
		ElseIf vPosition(StabZu, HoeheZu).vBesetzt = True Then
			retValue = False
		ElseIf HoeheZu > HoeheVon And StabZu = StabVon Then
			retValue = False
		End If

		If retValue = True Then
			' AndAlso keeps HoeheVon + 1 inside the rod, because the top slot of a rod has no slot
			' above it.
			If (HoeheVon < StabVon) AndAlso (vPosition(StabVon, HoeheVon + 1).vBesetzt = True) Then
				retValue = False
			End If
			If HoeheZu > 0 AndAlso vPosition(StabZu, HoeheZu - 1).vBesetzt = False Then
				retValue = False
			End If
		End If

		isMoveOk = retValue
	End Function
	''' <summary>
	''' Stab and Hoehe count from 1. A pair outside the triangle matches no cell and changes
	''' nothing.
	''' </summary>
	Public Sub setKugelPositionKoordinaten(ByVal Stab As Integer, ByVal Hoehe As Integer, ByVal PosX As Integer, ByVal PosY As Integer)
		Dim StabIndex, HoeheIndex As Integer
		Stab -= 1
		Hoehe -= 1

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If StabIndex = Stab And HoeheIndex = Hoehe Then
					vPosition(StabIndex, HoeheIndex).vPosX = PosX
					vPosition(StabIndex, HoeheIndex).vPosY = PosY
				End If
			Next
		Next
	End Sub
	''' <summary>
	''' Like the method above, and also sets the slot's marker frame around the ball of this radius
	''' and vMarkerSF, the area that encloses frame and ball.
	''' </summary>
	Public Sub setKugelPositionKoordinaten(ByVal Stab As Integer, ByVal Hoehe As Integer, ByVal PosX As Integer, ByVal PosY As Integer, ByVal Radius As Integer)
		setKugelPositionKoordinaten(Stab, Hoehe, PosX, PosY)
		If Stab >= 1 And Hoehe >= 1 And Hoehe <= Stab And Stab <= 3 Then
			' Example: centre (100, 200) and Radius 20 give a frame at (79, 179) of size 41, which
			' DrawRectangle draws over 42 pixels. vMarkerSF gets size 42 at the same corner.
			vPosition(Stab - 1, Hoehe - 1).vMarker = New Rectangle(PosX - Radius - 1, PosY - Radius - 1, Radius * 2 + 1, Radius * 2 + 1)
			vPosition(Stab - 1, Hoehe - 1).vMarkerSF = New Rectangle(PosX - Radius - 1, PosY - Radius - 1, Radius * 2 + 2, Radius * 2 + 2)
		End If
	End Sub
	''' <summary>
	''' Stab and Hoehe count from 1, as in setKugelPositionKoordinaten. Only the data is stored, so
	''' createKugeln must run afterwards to create the ball objects.
	''' </summary>
	Public Sub setKugelPosition(ByVal KugelNr As Integer, ByVal KugelFarbe As String, ByVal Stab As Integer, ByVal Hoehe As Integer)
		Dim StabIndex, HoeheIndex As Integer
		Stab -= 1
		Hoehe -= 1

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If StabIndex = Stab And HoeheIndex = Hoehe Then
					vPosition(StabIndex, HoeheIndex).vBesetzt = True
					vPosition(StabIndex, HoeheIndex).vKugelNr = KugelNr
					vPosition(StabIndex, HoeheIndex).vFarbe = KugelFarbe
				End If
			Next
		Next
	End Sub


	''' <summary>
	''' Replaces any existing ball object in each occupied slot with a new one of the given radius.
	''' </summary>
	Public Sub createKugeln(ByVal KugelRadius As Integer)
		Dim StabIndex, HoeheIndex As Integer
		Dim Kugel As clKugel

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If vPosition(StabIndex, HoeheIndex).vBesetzt = True Then
					Kugel = New clKugel(vPosition(StabIndex, HoeheIndex).vKugelNr, vPosition(StabIndex, HoeheIndex).vFarbe, KugelRadius)
					vPosition(StabIndex, HoeheIndex).Kugel = Kugel
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Draws by Kugel rather than vBesetzt, so slots marked occupied before createKugeln stay
	''' blank.
	''' </summary>
	Public Sub paint(ByVal g As Graphics)
		Dim StabIndex, HoeheIndex As Integer
		Dim Kugel As clKugel

		For StabIndex = 0 To 2
			For HoeheIndex = 0 To StabIndex
				If vPosition(StabIndex, HoeheIndex).Kugel IsNot Nothing Then
					Kugel = vPosition(StabIndex, HoeheIndex).Kugel
					Kugel.paint(g, vPosition(StabIndex, HoeheIndex).vPosX, vPosition(StabIndex, HoeheIndex).vPosY)
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Returns a copy of the structure, so changes to the result do not reach the board.
	''' </summary>
	Private ReadOnly Property Position(ByVal i As Integer, ByVal j As Integer) As scrKugelPos
		Get
			Position = vPosition(i, j)
		End Get

	End Property

End Class
