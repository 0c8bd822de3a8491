' Builds one PDF report with one page per patient in the list and then saves it and opens it. All
' drawing runs inside crtPDFPage, which walks the list in order, fetches each patient's test
' through getTest, and draws three blocks from fixed point coordinates: header data, per-task
' results with a totals row, and, when makeAuswertung is set, an evaluation block. The evaluation
' has three outcomes, chosen from the test status and the patient's age. Layout variables, fonts
' and pens are shared by all pages. The document is written to disk only once, after the last
' page, so one run produces a single file.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>
''' Holds no fields; all state lives in locals of crtPDFPage and in module-level values it reads,
''' such as pdfNameIdx, which it also changes.
''' </summary>
Public Class clPDF
    ''' <summary>
    ''' Expects an ArrayList of clPatient objects; each item becomes one page, in list order. The
    ''' test data is read from each patient's getTest result, and nothing else is passed in.
    ''' </summary>
    Public Sub crtPDFPage(ByVal vPatienten As ArrayList)
        ' With an empty list no document is built, no file is written, pdfNameIdx is not
        ' incremented and nothing is opened.
        If (vPatienten.Count > 0) Then
            Dim dFilename As String
            ' A single document collects every page, so all patients in one call end up in the
            ' same file.
            Dim document As New PdfDocument

            ' Set PDF Info...
            document.Info.Title = "Auswertung Planungstest"

            ' All coordinates are PDF points, with y growing downward from the top edge. The
            ' sections stack top-down: header at 40, patient grid at 80, results at 250 to 260,
            ' evaluation at 510 to 520, legend near the bottom.
            Dim iTopHead As Int32 = 40
            Dim iX_Head As Int32 = 40
            Dim iXDate As Int32 = 410
            Dim iTopTestStatus As Int32 = 70
            Dim iTopPatientData As Int32 = 80
            Dim iPatientDataOffset As Int32 = 25
            Dim iPatientDataX1 As Int32 = 40
            Dim iPatientDataX2 As Int32 = 160
            Dim iPatientDataX3 As Int32 = 320
            Dim iPatientDataX4 As Int32 = 440
            ' iTopTestResults is the y of the rule above the results block; iTopResultHead is the
            ' y of its heading. Each following row is iTestResultOffset lower.
            Dim iTopTestResults As Int32 = 250
            ' Results rows: the column headers sit at 260 + 25 = 285, and task n sits at 260 + 25
            ' * (n + 1), so task 1 is at 310.
            Dim iTopResultHead As Int32 = 260
            Dim iTestResultOffset As Int32 = 25
            Dim iX_AufgabeNr As Int32 = 40
            Dim iX_StepsNre As Int32 = 100
            Dim iX_FehlerNre As Int32 = 150
            Dim iX_ComplZeitAnfang As Int32 = 210
            ' The evaluation block mirrors the results layout: the rule at 510, the heading at
            ' 520, then rows every 25 points.
            Dim iTopEvalHead As Int32 = 510
            Dim iTopEvaluation As Int32 = 520
            Dim iEvalOffset As Int32 = 25
            ' Nine column positions for the evaluation table. ROW1, ROW2 and ROW6 take
            ' left-aligned labels. ROW3 to ROW5 and ROW7 to ROW9 are the left edges of
            ' right-aligned value columns.
            Dim iX_EvalROW1 As Int32 = 40
            Dim iX_EvalROW2 As Int32 = 120
            Dim iX_EvalROW3 As Int32 = 200
            Dim iX_EvalROW4 As Int32 = 250
            Dim iX_EvalROW5 As Int32 = 290
            Dim iX_EvalROW6 As Int32 = 340
            Dim iX_EvalROW7 As Int32 = 420
            Dim iX_EvalROW8 As Int32 = 470
            Dim iX_EvalROW9 As Int32 = 510
            ' Legend lines start at x 40 and get a 500-point-wide rectangle, unlike the 25-point
            ' rectangles used for table cells.
            Dim iX_Legende As Int32 = 40
            Dim iLegendeWidth As Int32 = 500
            Dim iX_Comment As Int32 = 30
            Dim iX_GesStart As Int32 = 40
            ' iColWidth does two jobs. It is the nominal cell width, and it is added to a column's
            ' x so that right-aligned text ends at x + 25.
            Dim iColWidth As Int32 = 25
            Dim iTextHeight As Int32 = 15

            ' These small offsets are added to the end y of drawn rules.
            Dim iLineXSpace As Int32 = 1
            Dim iLineYSpace As Int32 = 2
            ' The page loop starts at this index, and with 0 every patient in the list is printed.
            Dim iFirstPatient As Int32 = 0

            Dim iFontHead As XFont
            Dim iFontBodyRSm As XFont
            Dim iFontSm As XFont

            Dim graph As XGraphics
            Dim iRightEdge As Int32
            Dim iX_GesEnd As Int32

            Dim pdfPage As PdfPage
            Dim pdfPageWidth As Int32
            Dim pdfPageHeight As Int32

            Dim iLnSlim As XPen
            Dim iLnBold As XPen

            Dim iTextWidth As Int32
            Dim Patient As clPatient

            Dim iTopLegende2 As Int32
            Dim iTopLegende1 As Int32
            Dim iTopLegende3 As Int32

            Dim pdfPageText As String
            Dim iTopLegende4 As Int32
            Dim Test As clTest
            Dim pTestwerte As clTestWerte
            Dim iTestValueIdx As Int32
            Dim iLoopIdx As Int32
            Dim iNumAbgebr As Int32 ' Ungültige Aufgaben

            ' Each pass adds a new page and recomputes all page-dependent positions. The fonts and
            ' pens are rebuilt on every page too, and the same local variables are overwritten
            ' each time.
            For nextPlPage As Int32 = iFirstPatient To vPatienten.Count - 1
                ' The ArrayList item is an Object and is converted to clPatient on assignment. An
                ' item of another type makes this line throw.
                Patient = vPatienten(nextPlPage)
                pdfPage = document.AddPage()

                ' Width.Point is a Double, and assigning it to Int32 rounds it to the nearest
                ' whole number. For example, 595.28 becomes 595.
                pdfPageWidth = pdfPage.Width.Point
                pdfPageHeight = pdfPage.Height.Point

                ' The legend lines are placed relative to the bottom edge, 10 points apart. For
                ' example, on a page 842 points high they sit at 792, 802, 812 and 822.
                iTopLegende1 = pdfPageHeight - 50
                iTopLegende2 = pdfPageHeight - 40
                iTopLegende3 = pdfPageHeight - 30
                iTopLegende4 = pdfPageHeight - 20

                ' Right end of the short rule drawn above the "Ges:" totals row, which spans only
                ' the Nr, Züge and Fehler columns from x 40 to 180.
                iX_GesEnd = 180

                ' Right end of the evaluation table rules, 50 points in from the page edge; 545 on
                ' a 595-point-wide page.
                iRightEdge = pdfPageWidth - 50

                ' Create an XGraphics object for drawing text...
                graph = XGraphics.FromPdfPage(pdfPage)

                ' Various XFont objects we'll be using...
                iFontHead = New XFont("Verdana", 12, XFontStyle.Bold)
                ' The fonts are Verdana at 12 bold for headings, 10 regular for body text and 7
                ' regular for the legend.
                iFontBodyRSm = New XFont("Verdana", 10, XFontStyle.Regular)
                iFontSm = New XFont("Verdana", 7, XFontStyle.Regular)

                ' iLnSlim is the 1-point pen for section and table rules; iLnBold is the 2-point
                ' pen used only under the report header.
                iLnSlim = New XPen(XColors.Black, 1)
                iLnBold = New XPen(XColors.Black, 2)

                ' Every value in the result and evaluation sections comes from this test object
                ' and the per-task values it returns.
                Test = Patient.getTest()

                '.....................................................................................................................................
                '            Kopfdaten
                '.....................................................................................................................................

                ' Titel
                pdfPageText = "Planungstest-Ergebnisse"
                ' Each DrawString in this method positions text by the top-left corner of its
                ' XRect, so the X and Y of the rectangle are what place the text.
                graph.DrawString(pdfPageText, iFontHead, XBrushes.Black, New XRect(iX_Head, iTopHead, iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Druckdatum
                pdfPageText = "Ausdruck vom: " & Now.ToString(strFormat_ddMMyyyy)
                ' The print date uses the current time, formatted with strFormat_ddMMyyyy, and
                ' starts at x 410 on the header line.
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iXDate, iTopHead, iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Heavy rule from x 30 to 30 points short of the right page edge. Its end y is
                ' iLineYSpace lower than its start, so it runs from y 70 to y 72.
                graph.DrawLine(iLnBold, iX_Comment, iTopTestStatus, pdfPage.Width.Point - 30, iTopTestStatus + iLineYSpace)


                ' PATIENT
                pdfPageText = "Proband"
                ' The patient grid has four columns. Labels sit at X1 and X3 and values at X2 and
                ' X4, with row k at 80 + 25 * k. The heading takes row 0.
                graph.DrawString(pdfPageText, iFontHead, XBrushes.Black, New XRect(iPatientDataX1, iTopPatientData, iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Patientenname
                pdfPageText = "Name:"
                ' Row 1 holds name and diagnosis at y 105. Rows 2 to 5 follow at 130, 155, 180 and
                ' 205, pairing patient fields on the left with test fields on the right.
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX1, iTopPatientData + (iPatientDataOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Patient.Name
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX2, iTopPatientData + (iPatientDataOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Patientendiagnose
                pdfPageText = "Diagnose:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX3, iTopPatientData + (iPatientDataOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Patient.Diagnose
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX4, iTopPatientData + (iPatientDataOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                'Patientenvorname
                pdfPageText = "Vorname:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX1, iTopPatientData + (iPatientDataOffset * 2), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Patient.Vorname
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX2, iTopPatientData + (iPatientDataOffset * 2), iColWidth, iTextHeight), XStringFormats.TopLeft)
                'Teststatus
                pdfPageText = "Testatus:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX3, iTopPatientData + (iPatientDataOffset * 2), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Test.TestStatus
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX4, iTopPatientData + (iPatientDataOffset * 2), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Patientengeschlecht
                pdfPageText = "Geschlecht:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX1, iTopPatientData + (iPatientDataOffset * 3), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Patient.Geschlecht
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX2, iTopPatientData + (iPatientDataOffset * 3), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Aufgabenserie
                pdfPageText = "Aufgabenserie:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX3, iTopPatientData + (iPatientDataOffset * 3), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Test.AufgabenSerie
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX4, iTopPatientData + (iPatientDataOffset * 3), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Patientengeburtsdatum
                pdfPageText = "Geburtsdatum:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX1, iTopPatientData + (iPatientDataOffset * 4), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Patient.Geburtsdatum
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX2, iTopPatientData + (iPatientDataOffset * 4), iColWidth, iTextHeight), XStringFormats.TopLeft)
                'Testdatum
                pdfPageText = "Datum:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX3, iTopPatientData + (iPatientDataOffset * 4), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' The test date is printed as the day part and the time part joined by one space.
                pdfPageText = Test.TestDatumTag & " " & Test.TestDatumZeit
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX4, iTopPatientData + (iPatientDataOffset * 4), iColWidth, iTextHeight), XStringFormats.TopLeft)

                ' Ausbildungsdauer
                pdfPageText = "Ausbildungsdauer:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX1, iTopPatientData + (iPatientDataOffset * 5), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' AusbildungsJahreStr is printed as is, followed by the word "Jahre".
                pdfPageText = Patient.AusbildungsJahreStr & " Jahre"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX2, iTopPatientData + (iPatientDataOffset * 5), iColWidth, iTextHeight), XStringFormats.TopLeft)
                'Status
                pdfPageText = "Status:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX3, iTopPatientData + (iPatientDataOffset * 5), iColWidth, iTextHeight), XStringFormats.TopLeft)
                pdfPageText = Test.Status
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iPatientDataX4, iTopPatientData + (iPatientDataOffset * 5), iColWidth, iTextHeight), XStringFormats.TopLeft)
                '===============================================================================================================================
                '                ERGEBNISSE
                '===============================================================================================================================
                graph.DrawLine(iLnSlim, iX_Comment, iTopTestResults, pdfPage.Width.Point - 30, iTopTestResults + iLineXSpace)
                '------------------------------------------------------------
                'Ergebnisse
                pdfPageText = "Ergebnisse"
                ' Heading of the results table, left-aligned at the Nr column.
                graph.DrawString(pdfPageText, iFontHead, XBrushes.Black, New XRect(iX_AufgabeNr, iTopResultHead, iColWidth, iTextHeight), XStringFormats.TopLeft)
                'Nr  
                pdfPageText = "Nr"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_AufgabeNr, iTopResultHead + (iTestResultOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Züge
                pdfPageText = "Züge"
                ' Right alignment: the text starts at column x + 25 minus its measured width. If
                ' "Züge" measures 24 points, it starts at 101 and ends at 125, in line with the
                ' numbers below it.
                iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_StepsNre + iColWidth - iTextWidth, iTopResultHead + (iTestResultOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                'Fehler
                pdfPageText = "Fehler"
                iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                ' The same right alignment is used for the Fehler column, whose right edge is 150
                ' + 25 = 175.
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_FehlerNre + iColWidth - iTextWidth, iTopResultHead + (iTestResultOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                ' Zeitstrahl-Daten
                pdfPageText = "Zeiten"
                ' The times column is left-aligned at x 210 and gets no measurement, because its
                ' text length varies.
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_ComplZeitAnfang, iTopResultHead + (iTestResultOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)

                ' Aufgaben 1 ... 6
                iNumAbgebr = 0
                ' Runs over the tasks 1 to nAufgaben. The task number is always printed, even when
                ' no values exist for that task.
                For iLoopIdx = 1 To nAufgaben
                    pdfPageText = iLoopIdx.ToString()
                    ' The row y is 260 + 25 * (index + 1); task 3, for example, is at 360.
                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_AufgabeNr, iTopResultHead + (iTestResultOffset * (iLoopIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                    ' If getTest returns no values for a task, the step, error and time cells of
                    ' that row stay blank.
                    pTestwerte = Test.getTestWerte(iLoopIdx)
                    If Not pTestwerte Is Nothing Then
                        ' The number before the slash is iLoopIdx + 2, and after the slash comes
                        ' N_Erg. Task 1 therefore shows "3 / " followed by its N_Erg value.
                        pdfPageText = (iLoopIdx + 2).ToString & " / " & pTestwerte.N_Erg.ToString()
                        iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                        graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_StepsNre) + iColWidth - iTextWidth, iTopResultHead + (iTestResultOffset * (iLoopIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                        ' N_F1 is shown right-aligned in the Fehler column.
                        pdfPageText = pTestwerte.N_F1.ToString()
                        iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                        graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_FehlerNre) + iColWidth - iTextWidth, iTopResultHead + (iTestResultOffset * (iLoopIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                        ' ZugZeiten is the text shown in the times column. It is checked for the
                        ' Status_AufgabeAbbruch marker before it is drawn.
                        pdfPageText = pTestwerte.ZugZeiten
                        ' Comparing upper-cased copies makes the marker test case-insensitive.
                        ' IndexOf returns -1 when the marker is absent, so any position counts as
                        ' a hit.
                        If pdfPageText.ToUpper().IndexOf(Status_AufgabeAbbruch.ToUpper()) > -1 Then
                            iNumAbgebr += 1
                            ' Replace with CompareMethod.Text deletes every occurrence of the
                            ' marker regardless of case. The marker is then put once at the front,
                            ' followed by " - ". Trim only removes spaces at both ends, so a gap
                            ' left in the middle stays.
                            pdfPageText = Status_AufgabeAbbruch & " - " & Replace(pdfPageText, Status_AufgabeAbbruch, "", Compare:=CompareMethod.Text).Trim()
                        End If
                        ' Long times text is cut to MaxLenString_ZugZeitenAusgabe - 1 characters
                        ' plus "...". With a limit of 40, a 50-character text becomes 39
                        ' characters plus the ellipsis, 42 in all.
                        If pdfPageText.Length > MaxLenString_ZugZeitenAusgabe Then
                            pdfPageText = pdfPageText.Substring(0, MaxLenString_ZugZeitenAusgabe - 1) & "..."
                        End If
                        graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_ComplZeitAnfang, iTopResultHead + (iTestResultOffset * (iLoopIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                    End If


                Next
                '------------------------------------------------------------
                ' Gesamttest
                graph.DrawLine(iLnSlim, iX_GesStart, iTopResultHead + Math.Round(iTestResultOffset * 7.75), iX_GesEnd, iTopResultHead + Math.Round(iTestResultOffset * 7.75) + iLineXSpace)

                ' The totals row uses multiplier 8, so it sits at 460. The short rule above it
                ' sits at 260 + Round(25 * 7.75) = 260 + 194 = 454.
                pdfPageText = "Ges:"
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_AufgabeNr, iTopResultHead + (iTestResultOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                ' The Züge total shows NMinGes and NErgGes joined by a slash, right-aligned like
                ' the task rows above it.
                pdfPageText = Test.NMinGes & " / " & Test.NErgGes
                iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_StepsNre) + iColWidth - iTextWidth, iTopResultHead + (iTestResultOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                ' NFehlerGes is assigned to the String variable and is right-aligned under the
                ' Fehler column.
                pdfPageText = Test.NFehlerGes
                iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_FehlerNre) + iColWidth - iTextWidth, iTopResultHead + (iTestResultOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                ' =============================================================================================================================================================================
                '                               Auswertung
                ' =============================================================================================================================================================================
                If makeAuswertung = True Then
                    ' Three outcomes. A test with status Status_TestOk and an age within
                    ' PatientMaxAlter gets the full table and legend. An older patient gets an age
                    ' notice. Any other status gets MsgTestAbbruch. Only the first outcome draws
                    ' the legend.
                    If Test.Status = Status_TestOk Then
                        ' The limit is inclusive: a person aged PatientMaxAlter at testing is
                        ' scored, and anyone older gets the age message.
                        If Patient.LebensAlterBeiTestDurchführung <= PatientMaxAlter Then
                            ' Nur für Pat kleiner 91 Jahre, da sons keine Invalides output
                            graph.DrawLine(iLnSlim, iX_Comment, iTopEvalHead, pdfPage.Width.Point - 30, iTopEvalHead + iLineXSpace)
                            '------------------------------------------------------------
                            'Auswertung
                            pdfPageText = "Auswertung"
                            ' Evaluation heading, with the rule at y 510 drawn just before it.
                            graph.DrawString(pdfPageText, iFontHead, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation, iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' Rohwert
                            pdfPageText = "Rohwert"
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            ' Column headers for the left block. The raw value, Z and PR columns
                            ' end at 225, 275 and 315.
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW3 + iColWidth - iTextWidth, iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' ZWert
                            pdfPageText = "Z-Wert"
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW4 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' PR-Wert
                            pdfPageText = "PR"
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW5 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' Rohwert
                            pdfPageText = "Rohwert"
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            ' The same three headers repeat for the right block. Those columns end
                            ' at 445, 495 and 535.
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW7 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' ZWert
                            pdfPageText = "Z-Wert"
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW8 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' PR-Wert
                            pdfPageText = "PR"
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW9 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            '------------------------------------------------------------
                            ' Aufgaben 1 ... 6
                            graph.DrawLine(iLnSlim, iX_EvalROW2 - 10, iTopEvaluation + (iEvalOffset * 1), iX_EvalROW2 - 10, iTopEvaluation + Math.Round(iEvalOffset * 9.5))
                            ' Two vertical separators at x 110 and 330, 10 points left of the ROW2
                            ' and ROW6 labels. They run from 545 down to 520 + Round(25 * 9.5).
                            ' Math.Round rounds 237.5 to the even 238, so they end at 758 and also
                            ' cover the Qualität² row at 745.
                            graph.DrawLine(iLnSlim, iX_EvalROW6 - 10, iTopEvaluation + (iEvalOffset * 1), iX_EvalROW6 - 10, iTopEvaluation + Math.Round(iEvalOffset * 9.5))
                            ' Rule under the column headers at 520 + Round(43.75) = 564, between
                            ' the header row at 545 and task 1 at 570.
                            graph.DrawLine(iLnSlim, iX_EvalROW1, iTopEvaluation + Math.Round(iEvalOffset * 1.75), iRightEdge, iTopEvaluation + Math.Round(iEvalOffset * 1.75) + iLineXSpace)
                            ' One evaluation row per task at 520 + 25 * (index + 1), so task 1 is
                            ' at 570. The row label is printed even when the task has no values.
                            For iTestValueIdx = 1 To nAufgaben
                                pdfPageText = "Aufgabe " & iTestValueIdx.ToString()
                                graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                                pTestwerte = Test.getTestWerte(iTestValueIdx)
                                ' Without values for a task, only its "Aufgabe n" label appears in
                                ' the evaluation table.
                                If Not pTestwerte Is Nothing Then
                                    pdfPageText = "Qualität¹:"
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW2, iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                                    ' Quality values fill the left block: AS_Q_String, Z_Q and
                                    ' PR_Q, each right-aligned against its column end.
                                    pdfPageText = pTestwerte.AS_Q_String()
                                    iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                                    ' Here the rectangle width is the measured text width, not
                                    ' iColWidth. Placement is unchanged, because only the top-left
                                    ' corner positions the text.
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW3) + iColWidth - iTextWidth, iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iTextWidth, iTextHeight), XStringFormats.TopLeft)

                                    pdfPageText = pTestwerte.Z_Q
                                    iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW4 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iTextWidth, iTextHeight), XStringFormats.TopLeft)

                                    pdfPageText = pTestwerte.PR_Q
                                    iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW5 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iTextWidth, iTextHeight), XStringFormats.TopLeft)

                                    pdfPageText = "Zeit²:"
                                    ' The time label starts the right block at x 340, after the
                                    ' second separator.
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW6, iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iColWidth, iTextHeight), XStringFormats.TopLeft)

                                    ' Time values fill the right block: AS_Zeit_String, Z_Zeit and
                                    ' PR_Zeit.
                                    pdfPageText = pTestwerte.AS_Zeit_String()
                                    iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW7) + iColWidth - iTextWidth, iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iTextWidth, iTextHeight), XStringFormats.TopLeft)

                                    pdfPageText = pTestwerte.Z_Zeit
                                    iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW8 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iTextWidth, iTextHeight), XStringFormats.TopLeft)

                                    pdfPageText = pTestwerte.PR_Zeit
                                    iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                                    graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW9 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * (iTestValueIdx + 1)), iTextWidth, iTextHeight), XStringFormats.TopLeft)
                                End If
                            Next

                            '------------------------------------------------------------
                            ' Gesamttest
                            graph.DrawLine(iLnSlim, iX_EvalROW1, iTopEvaluation + Math.Round(iEvalOffset * 7.75), iRightEdge, iTopEvaluation + Math.Round(iEvalOffset * 7.75) + iLineXSpace)

                            ' The totals row is at 520 + 25 * 8 = 720. The rule drawn just before
                            ' it is at 520 + Round(193.75) = 714.
                            pdfPageText = "Gesamttest"
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = "Richtige²:"
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW2, iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            ' Total correct answers go in the left block as raw value, Z and PR
                            ' from the test object.
                            pdfPageText = Test.ASRichtigeGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW3) + iColWidth - iTextWidth, iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.ZRichtigeGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW4 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.PRRichtigeGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW5 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = "Regelbrüche¹:"
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW6, iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            ' Total rule breaks go in the right block on the same row.
                            pdfPageText = Test.ASFehlerGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW7) + iColWidth - iTextWidth, iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.ZFehlerGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW8 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.PRFehlerGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW9 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 8), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = "Qualität²:"
                            ' A second totals row at 520 + 25 * 9 = 745 holds only the overall
                            ' quality, in the left block.
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW2, iTopEvaluation + (iEvalOffset * 9), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.ASQGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW3) + iColWidth - iTextWidth, iTopEvaluation + (iEvalOffset * 9), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.ZQGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW4 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 9), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = Test.PRQGes
                            iTextWidth = graph.MeasureString(pdfPageText, iFontBodyRSm).Width
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect((iX_EvalROW5 + iColWidth - iTextWidth), iTopEvaluation + (iEvalOffset * 9), iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = MsgLegende1
                            ' The four legend texts are drawn in the small font at the bottom
                            ' positions computed per page, 10 points apart.
                            graph.DrawString(pdfPageText, iFontSm, XBrushes.Black, New XRect(iX_Legende, iTopLegende1, iLegendeWidth, iTextHeight), XStringFormats.TopLeft)
                            pdfPageText = MsgLegende2
                            graph.DrawString(pdfPageText, iFontSm, XBrushes.Black, New XRect(iX_Legende, iTopLegende2, iLegendeWidth, iTextHeight), XStringFormats.TopLeft)
                            pdfPageText = MsgLegende3
                            graph.DrawString(pdfPageText, iFontSm, XBrushes.Black, New XRect(iX_Legende, iTopLegende3, iLegendeWidth, iTextHeight), XStringFormats.TopLeft)
                            pdfPageText = MsgLegende4
                            graph.DrawString(pdfPageText, iFontSm, XBrushes.Black, New XRect(iX_Legende, iTopLegende4, iLegendeWidth, iTextHeight), XStringFormats.TopLeft)

                        Else
                            'Zu Alter
                            graph.DrawLine(iLnSlim, iX_Comment, iTopEvalHead, pdfPage.Width.Point - 30, iTopEvalHead + iLineXSpace)
                            '------------------------------------------------------------
                            'Auswertung
                            pdfPageText = "Auswertung"
                            ' Too-old branch: it keeps the same rule and heading, but draws no
                            ' table or legend.
                            graph.DrawString(pdfPageText, iFontHead, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation, iColWidth, iTextHeight), XStringFormats.TopLeft)

                            pdfPageText = "Der Patient ist älter als #PatientMaxAlter Jahre."
                            ' The placeholder in the text is replaced with the current
                            ' PatientMaxAlter value, so the message follows that value.
                            pdfPageText = pdfPageText.Replace("#PatientMaxAlter", PatientMaxAlter.ToString())
                            graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                            ' DrawString breaks no lines, so the second line is drawn on its own.
                            graph.DrawString("Eine Auswertung wird nicht erstellt.", iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation + (iEvalOffset * 1) + iTextHeight, iColWidth, iTextHeight), XStringFormats.TopLeft)
                        End If
                    Else
                        'Test abgebrochen
                        graph.DrawLine(iLnSlim, iX_Comment, iTopEvalHead, pdfPage.Width.Point - 30, iTopEvalHead + iLineXSpace)
                        '------------------------------------------------------------
                        'Auswertung
                        pdfPageText = "Auswertung"
                        ' Branch for any status other than Status_TestOk. Only the heading and the
                        ' MsgTestAbbruch text are drawn.
                        graph.DrawString(pdfPageText, iFontHead, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation, iColWidth, iTextHeight), XStringFormats.TopLeft)

                        pdfPageText = MsgTestAbbruch
                        graph.DrawString(pdfPageText, iFontBodyRSm, XBrushes.Black, New XRect(iX_EvalROW1, iTopEvaluation + (iEvalOffset * 1), iColWidth, iTextHeight), XStringFormats.TopLeft)
                    End If
                End If '.... Auswertung

            Next nextPlPage

            ' Saving and opening happen once, after all pages. Any exception from building the
            ' path, writing the file or starting the viewer is caught here and shown to the user.
            Try
                'PdfName=Name Proband unf pdfNameIdx= fortlaufende Nummer, da sonst PDF überschrieben wird 
                pdfNameIdx += 1
                ' The counter goes up before the save, so a failed save still uses up a number.
                ' The name is strHomeDir, a backslash, pdfName, the counter and ".pdf"; with
                ' counter 3 it ends in pdfName followed by "3.pdf".
                dFilename = strHomeDir & "\" & pdfName & pdfNameIdx.ToString() & ".pdf"
                ' Writes the whole document, with all patient pages, to the computed path.
                document.Save(dFilename)
                ' Passing the file path to Process.Start asks the system to open the PDF with its
                ' associated program.
                Process.Start(dFilename)
            Catch ex As Exception
                ' The error dialog shows ErrMsgPDF followed by the exception message, and the
                ' method then returns normally.
                MessageBox.Show(ErrMsgPDF & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub


End Class
