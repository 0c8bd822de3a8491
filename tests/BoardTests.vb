Imports Mono.Data.Sqlite

''' <summary>The test run: the board, its rules and the saved run.</summary>
Public Class BoardTests
    Inherits TestBase

    ''' <summary>Centre of a slot on a 400 x 200 board (rod and height 1-based).</summary>
    Private Shared Function Slot(ByVal stab As Integer, ByVal hoehe As Integer) As MouseEventArgs
        ' Maps a rod and height to the pixel at a slot's centre: x is 100 per rod and y is 147 at
        ' height 1, rising 40 per level. Slot(3, 2) gives (300, 107), the point checked for blue
        ' below.
        Return New MouseEventArgs(MouseButtons.Left, 1, 100 * stab, 147 - 40 * (hoehe - 1), 0)
    End Function

    <Fact>
    Public Sub TaskIsPlayedByClicksToItsTarget()
        ' The speed is set before the board is built, and the asserts read the board right after
        ' each click, so each move must be finished by the time SpielFlaeche_Click returns.
        configData.KugelGeschwindigkeit = 0
        Patient = New clPatient()
        Patient.addTest(CStr(Now), "A", "")
        ' The form's default instance is shown first so that the labels and the canvas the board
        ' draws on exist when the board is created.
        Dim frm As frmTOL = Global.Planungstest.My.MyProject.Forms.frmTOL
        frm.Show()
        Dim aufgaben As New clAufgaben()
        aufgaben.loadAufgaben()
        ' Numbers count the two practice tasks first, so number 3 is serie A's first task: three
        ' moves, rot on rod 1, blau under gelb on rod 2, rod 3 empty.
        Dim aufgabe As clAufgaben.stcAufgabe = aufgaben.Aufgabe("A"c, 3)
        Patient.addAufgabe(3, aufgabe.zuege)
        ' The 200 and 400 produce the 400 x 200 canvas that the PictureBox lookup below picks out
        ' by its size.
        Dim board As New clSpielFlaeche(frm, typSpielflaeche.canvasSpiel, 0, 0, 200, 400, Color.DarkGray, Color.White, Patient)
        board.paint(3, aufgabe)
        Dim canvas As PictureBox = frm.Controls.OfType(Of PictureBox)().First(Function(c) c.Width = 400 AndAlso c.Height = 200)

        ' blau is under gelb: selecting it and moving it is a rule break.
        board.SpielFlaeche_Click(canvas, Slot(2, 1))
        ' The rejected attempt is later counted as one rule break (N_F1 = 1), but it adds no move
        ' time.
        board.SpielFlaeche_Click(canvas, Slot(3, 1))
        Assert.Equal("Dieser Zug ist nicht möglich.", frm.Controls.Find("lblM1", True)(0).Text)
        ' A selected ball is framed; a right click drops the selection and its frame.
        Dim bmp As Bitmap = CType(canvas.Image, Bitmap)
        ' Selects rot at Slot(1, 1), i.e. (100, 147). The two black pixels lie off the ball's
        ' centre, on the frame drawn around it.
        board.SpielFlaeche_Click(canvas, Slot(1, 1))
        Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(120, 140).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(90, 126).ToArgb())
        board.SpielFlaeche_Click(canvas, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(120, 140).ToArgb())
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(90, 126).ToArgb())
        ' Rot goes to rod 3, height 1. The message label is hidden after a legal move.
        board.SpielFlaeche_Click(canvas, Slot(1, 1))
        board.SpielFlaeche_Click(canvas, Slot(3, 1))
        Assert.False(frm.Controls.Find("lblM1", True)(0).Visible)
        ' Gelb goes from the top of rod 2 onto rod 1. Two moves are not yet the target, so Weiter
        ' stays disabled.
        board.SpielFlaeche_Click(canvas, Slot(2, 2))
        board.SpielFlaeche_Click(canvas, Slot(1, 1))
        Assert.False(frm.btnWeiter.Enabled)
        ' Blau goes onto rot on rod 3. This third move reaches the target in the minimum of three.
        board.SpielFlaeche_Click(canvas, Slot(2, 1))
        board.SpielFlaeche_Click(canvas, Slot(3, 2))

        ' N_Erg counts the three legal moves, and the one rule break is N_F1. ZugZeiten gets one
        ' entry per legal move. The third move ended on rod 3 at height 2, which is stored as
        ' KugelZiel 32.
        Dim werte As clTestWerte = Patient.getTest().getTestWerte(3)
        Assert.Equal(3, werte.N_Erg)
        Assert.Equal(1, werte.N_F1)
        Assert.True(werte.isAufgabeGeloest)
        Assert.Equal(3, Patient.getTest().ZugZeiten.Count)
        Assert.Equal(32, CType(Patient.getTest().ZugZeiten(2), clZugZeiten).KugelZiel)
        Assert.Equal("Sie haben die 3. Aufgabe mit der minimalen Anzahl von 3 Zügen richtig gelöst!", frm.Controls.Find("lblM1", True)(0).Text)
        ' lblE3 shows the moves made and lblE4 the rule breaks for the task.
        Assert.Equal("3", frm.Controls.Find("lblE3", True)(0).Text)
        Assert.Equal("1", frm.Controls.Find("lblE4", True)(0).Text)
        Assert.True(frm.btnWeiter.Enabled)
        ' The balls stand where they were moved, and the emptied slot shows the board again.
        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(300, 147).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(300, 107).ToArgb())
        Assert.Equal(Color.Yellow.ToArgb(), bmp.GetPixel(100, 147).ToArgb())
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(212, 147).ToArgb())
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(212, 128).ToArgb())

        ' On a low board the ball is lifted only a few pixels, and its move still ends.
        Dim klein As New clSpielFlaeche(frm, typSpielflaeche.canvasSpiel, 0, 250, 150, 300, Color.DarkGray, Color.White)
        ' This board gets no patient, and both clicks pass Nothing as sender. lblE3 lives on the
        ' same form, so after one finished move it shows 1.
        klein.paint(3, aufgaben.Aufgabe("B"c, 3))
        klein.SpielFlaeche_Click(Nothing, New MouseEventArgs(MouseButtons.Left, 1, 150, 80, 0))
        klein.SpielFlaeche_Click(Nothing, New MouseEventArgs(MouseButtons.Left, 1, 75, 110, 0))
        Assert.Equal("1", frm.Controls.Find("lblE3", True)(0).Text)
    End Sub

    <Fact>
    Public Sub TestStartenOpensTheBoardsAndSavesTheAbortedRunOfAStoredPatient()
        ' The patient is stored in the database, so the aborted run can be saved and found later
        ' by TestList.
        Patient = StorePatient("Muster")
        Patient.addTest(CStr(Now), "B", "Verlaufssuntersuchung")
        Dim main As New frmMain()
        main.Show()
        Dim asked As String = Nothing
        ' The test expects the start click to return only after the run window closes. The timer
        ' is what reaches the visible frmTOL while that click is still running; it stops itself
        ' once it finds the window.
        Dim abbruch As New Timer With {.Interval = 300}
        AddHandler abbruch.Tick,
            Sub()
                Dim tol As frmTOL = Application.OpenForms.OfType(Of frmTOL)().FirstOrDefault(Function(f) f.Visible)
                If tol Is Nothing Then Return
                abbruch.Stop()
                Assert.Equal("2", tol.Controls.Find("lblE2", True)(0).Text)
                ' No keeps the run going; Yes ends it.
                Shown.Answer = DialogResult.No
                tol.btnAbbruch.PerformClick()
                asked = Patient.getTest().Status
                Shown.Answer = DialogResult.Yes
                tol.btnAbbruch.PerformClick()
            End Sub
        abbruch.Start()
        main.btnTestStarten.PerformClick()
        abbruch.Dispose()

        ' Only Yes ends the run. The saved row keeps serie B and the status "Test abgebrochen".
        Assert.Contains(Shown.Texts, Function(t) t.Contains("Wollen Sie die Ausführung des Tests abbrechen?"))
        Assert.Null(asked)
        Dim list As DataTable = TestList()
        Assert.Equal(1, list.Rows.Count)
        Assert.Equal("Test abgebrochen", list.Rows(0)("Status"))
        Assert.Equal("B", list.Rows(0)("Serie"))
    End Sub

    <Fact>
    Public Sub AbbruchEndsARunWhoseSerieHasNoTasks()
        ' SQLite opens the test database file directly and empties tb_aufgaben, so the run window
        ' starts with a serie that has no tasks.
        Using con As New SqliteConnection("Data Source=" & Path.Combine(Folder, "planungstest.sdf")), cmd As SqliteCommand = con.CreateCommand()
            con.Open()
            cmd.CommandText = "DELETE FROM tb_aufgaben"
            cmd.ExecuteNonQuery()
        End Using
        Patient = New clPatient()
        Patient.addTest(CStr(Now), "A", "")
        Dim tol As New frmTOL()
        tol.Show()
        Shown.Answer = DialogResult.Yes
        ' Even with no task loaded, answering Yes still sets the aborted status on the patient's
        ' test.
        tol.btnAbbruch.PerformClick()
        Assert.Equal("Test abgebrochen", Patient.getTest().Status)
    End Sub

    <Fact>
    Public Sub OnlyTheTopBallMovesOntoAFreeSlotThatRestsOnAnother()
        ' rot on rod 1, blau under gelb on rod 3, rod 2 empty (indices are 0-based).
        Dim pos As New clPosition()
        ' setKugelPosition takes ball id, colour, rod and height, all 1-based. isMoveOk takes
        ' from-rod, from-height, to-rod and to-height, all 0-based.
        pos.setKugelPosition(1, "rot", 1, 1)
        pos.setKugelPosition(3, "blau", 3, 1)
        pos.setKugelPosition(2, "gelb", 3, 2)
        ' Gelb is the top ball on rod 3 and moves to the bottom of empty rod 2. Rot moves onto
        ' gelb at rod 3, height 3.
        Assert.True(pos.isMoveOk(2, 1, 1, 0))
        Assert.True(pos.isMoveOk(0, 0, 2, 2))
        ' Refused in order: blau is covered; height 2 on empty rod 2 would float; rod 3, height 2
        ' is taken; rod 2 has no ball; and a move onto the same rod is refused.
        Assert.False(pos.isMoveOk(2, 0, 1, 0))
        Assert.False(pos.isMoveOk(0, 0, 1, 1))
        Assert.False(pos.isMoveOk(0, 0, 2, 1))
        Assert.False(pos.isMoveOk(1, 0, 0, 0))
        Assert.False(pos.isMoveOk(2, 1, 2, 2))
    End Sub

    <Fact>
    Public Sub TargetIsReachedOnlyWithEveryBallInPlace()
        Dim pos As New clPosition()
        pos.setKugelPosition(1, "rot", 1, 1)
        pos.setKugelPosition(2, "gelb", 2, 1)
        pos.setKugelPosition(3, "blau", 3, 1)
        Dim ziel As New clPosition()
        ziel.setKugelPosition(1, "rot", 1, 1)
        ziel.setKugelPosition(2, "gelb", 2, 1)
        ziel.setKugelPosition(3, "blau", 3, 1)
        Assert.True(pos.istZielPosition(ziel))
        Dim andere As New clPosition()
        andere.setKugelPosition(1, "rot", 1, 1)
        ' Gelb and blau swap rods. Rot alone matching the target is not enough.
        andere.setKugelPosition(3, "blau", 2, 1)
        andere.setKugelPosition(2, "gelb", 3, 1)
        Assert.False(pos.istZielPosition(andere))
    End Sub

    <Fact>
    Public Sub SavedRunKeepsTheSeriesTasksAsTasksOneToSix()
        Dim p As clPatient = StorePatient("Muster")
        ' The array gives the moves taken per task. The serie minimums are 3 to 8, so task 2 (5
        ' against 4) and task 6 (9 against 8) exceed them.
        SaveRun(p, {3, 5, 5, 6, 7, 9})
        Dim list As DataTable = TestList()
        Assert.Equal(1, list.Rows.Count)
        Assert.Equal("Test abgeschlossen", list.Rows(0)("Status"))
        Dim test As clTest = LoadResult(list.Rows(0)).getTest()
        Assert.Equal(6, test.TestErgebnisse.Count)
        Assert.Equal(3, test.getTestWerte(1).N_Min)
        Assert.Equal(4, test.getTestWerte(2).N_Min)
        Assert.Equal(5, test.getTestWerte(2).N_Erg)
        Assert.Equal(8, test.getTestWerte(6).N_Min)
        ' Every move gets one time entry, 35 in all. A task's first move is saved as 6 s, shown
        ' with a German decimal comma.
        Assert.Equal(3 + 5 + 5 + 6 + 7 + 9, test.ZugZeiten.Count)
        Assert.Equal("6,00", test.getZugZeit(1, 1))
        Assert.Equal(p.getTest().TestStartZeitpunkt, test.TestStartZeitpunkt)
    End Sub
End Class
