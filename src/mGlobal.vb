''' <summary>
''' Holds the program's shared state and helpers: data-access, configuration and patient references,
''' fonts chosen from the screen size, fixed UI and message text, a start/stop timer, and parsing
''' and age helpers. Module fields initialize on first access in declaration order, so the primary
''' monitor size is read once and later calls to SetFontSizes map it to the public font fields.
''' ZeitmessungStart and ZeitmessungEnde share vStartTime. isDate and both ExactAge overloads parse
''' with strFormat_ddMMyyyy, so a text date accepted by isDate also parses in ExactAge(String).
''' </summary>
Module mGlobal

#Region "Globals"

    ''' <summary>
    ''' None of these three has an initializer, so each stays Nothing until code elsewhere assigns
    ''' it; reading a member before that throws a NullReferenceException.
    ''' </summary>
    Public sd As GetSetDbData
    Public configData As clConfig
    Public Patient As clPatient

#End Region


#Region "ComputerDisplay"

    ''' <summary>
    ''' Each value uses the same "WidthxHeight" form that SetFontSizes builds from XAufl and YAufl,
    ''' so a screen size matches only if both numbers are equal.
    ''' </summary>
    Private Const Aufl_1920x1080 As String = "1920x1080"
    Private Const Aufl_1680x1050 As String = "1680x1050"
    Private Const Aufl_1600x1024 As String = "1600x1024"
    Private Const Aufl_1600x900 As String = "1600x900"
    Private Const Aufl_1440x900 As String = "1440x900"
    Private Const Aufl_1366x768 As String = "1366x768"
    Private Const Aufl_1360x768 As String = "1360x768"
    Private Const Aufl_1280x1024 As String = "1280x1024"
    Private Const Aufl_1280x960 As String = "1280x960"
    Private Const Aufl_1280x800 As String = "1280x800"
    Private Const Aufl_1280x768 As String = "1280x768"
    Private Const Aufl_1280x720 As String = "1280x720"
    Private Const Aufl_1152x864 As String = "1152x864"
    Private Const Aufl_1024x768 As String = "1024x768"

    ''' <summary>
    ''' Read once when the module first initializes; XAufl and YAufl copy it and do not follow later
    ''' resolution changes. This line must stay above the next two, because initializers run in
    ''' textual order and a later position would leave both at 0.
    ''' </summary>
    Private desktopSize As Size = Windows.Forms.SystemInformation.PrimaryMonitorSize
    Private YAufl As Integer = desktopSize.Height
    Private XAufl As Integer = desktopSize.Width

#End Region

#Region "Strings"

    Public Const PatientMaxAlter As Integer = 90
    Public Const PatientMinAlter As Integer = 1

    ''' <summary>
    ''' |DataDirectory| is the ADO.NET substitution token, resolved at run time to the application's
    ''' data directory.
    ''' </summary>
    Public Const strDBConnection As String = "Data Source=|DataDirectory|\planungstest.sdf;Password=<DB_PASSWORD>"

    Public strHomeDir As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    ''' <summary>
    ''' Both flags are mutable and start as True; code outside this module decides whether they
    ''' change.
    ''' </summary>
    Public isDemoVersion As Boolean = True
    Public makeAuswertung As Boolean = True

    Public Const strFormat_ddMMyyyy_HHmmss As String = "dd.MM.yyyy HH:mm:ss"
    Public Const strFormat_ddMMyyyy_HHmm As String = "dd.MM.yyyy HH:mm"
    Public Const strFormat_ddMMyyyy As String = "dd.MM.yyyy"

    ''' <summary>
    ''' The eight fonts below share this family and differ only in point size; they are created once
    ''' and then handed out by reference through the public font fields.
    ''' </summary>
    Private fontFamily As New FontFamily("Microsoft Sans Serif")
    Private fontSF8 As New Font(fontFamily, 8, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF9 As New Font(fontFamily, 9, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF10 As New Font(fontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF11 As New Font(fontFamily, 11, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF12 As New Font(fontFamily, 12, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF13 As New Font(fontFamily, 13, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF14 As New Font(fontFamily, 14, FontStyle.Regular, GraphicsUnit.Point)
    Private fontSF16 As New Font(fontFamily, 16, FontStyle.Regular, GraphicsUnit.Point)

    'Config-Data

    '>>>Farben

    Public StabFarbe As Color = Color.DarkGray
    ''' <summary>
    ''' Reading My.Forms.frmMain here creates the form's default instance if none exists yet, as a
    ''' side effect of the module's first access.
    ''' </summary>
    Public HinterGrundFarbeZielFlaeche As Color = My.Forms.frmMain.BackColor
    Public HinterGrundFarbeSpielFlaeche As Color = Color.White

    ''' <summary>
    ''' Nothing until SetFontSizes or SetFontSizes_Alt runs, so one of them must be called before
    ''' any control uses these fields.
    ''' </summary>
    Public fontSmall As Font
    Public fontBig As Font
    Public fontXXBig As Font
    Public fontImportAnweisung As Font
    Public fontTestAnweisung As Font

    ''' <summary>
    ''' Chooses fonts by width alone. Unlike SetFontSizes, it gives fontTestAnweisung 12 pt or 11 pt
    ''' instead of 10 pt or 9 pt.
    ''' </summary>
    Public Sub SetFontSizes_Alt()
        If XAufl > 1200 Then
            fontSmall = fontSF10
            fontBig = fontSF12
            fontXXBig = fontSF14
            fontImportAnweisung = fontSF10
            fontTestAnweisung = fontSF12
        Else
            fontSmall = fontSF9
            fontBig = fontSF10
            fontXXBig = fontSF11
            fontImportAnweisung = fontSF9
            fontTestAnweisung = fontSF11
        End If
    End Sub



    ''' <summary>
    ''' Maps the exact screen size to one of two font sets: 10/12/14 pt, or 9/10/11 pt for 1280x720,
    ''' 1152x864 and 1024x768. Example: 1280x720 gets the smaller set even though its width exceeds
    ''' 1200.
    ''' </summary>
    Public Sub SetFontSizes()

        ' At 1920x1080 this builds "1920x1080", which equals Aufl_1920x1080 exactly; a string
        ' match is used, not a numeric comparison.
        Dim strFontSizes As String = XAufl.ToString + "x" + YAufl.ToString

        Select Case strFontSizes
            Case Aufl_1920x1080
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1680x1050
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1600x1024
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1600x900
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1440x900
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1366x768
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1360x768
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1280x1024
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1280x960
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1280x800
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1280x768
                fontSmall = fontSF10
                fontBig = fontSF12
                fontXXBig = fontSF14
                fontImportAnweisung = fontSF10
                fontTestAnweisung = fontSF10
            Case Aufl_1280x720
                fontSmall = fontSF9
                fontBig = fontSF10
                fontXXBig = fontSF11
                fontImportAnweisung = fontSF9
                fontTestAnweisung = fontSF9
            Case Aufl_1152x864
                fontSmall = fontSF9
                fontBig = fontSF10
                fontXXBig = fontSF11
                fontImportAnweisung = fontSF9
                fontTestAnweisung = fontSF9
            Case Aufl_1024x768
                fontSmall = fontSF9
                fontBig = fontSF10
                fontXXBig = fontSF11
                fontImportAnweisung = fontSF9
                fontTestAnweisung = fontSF9
            Case Else
                ' Sizes not listed fall back to a width test. For example, 1400x1050 matches no
                ' case, and since 1400 > 1200 it gets the 10/12/14 pt set.
                If XAufl > 1200 Then
                    fontSmall = fontSF10
                    fontBig = fontSF12
                    fontXXBig = fontSF14
                    fontImportAnweisung = fontSF10
                    fontTestAnweisung = fontSF10
                Else
                    fontSmall = fontSF9
                    fontBig = fontSF10
                    fontXXBig = fontSF11
                    fontImportAnweisung = fontSF9
                    fontTestAnweisung = fontSF9
                End If
        End Select

    End Sub

    Public Const strTestAnweisung As String = "Der Test besteht aus drei farbigen Kugeln (rot,gelb,blau) und drei verschieden langen Stäben  (1,2,3). Auf den kurzen Stab Nr.1 passt nur eine Kugel, auf den mittleren Stab Nr.2 passen zwei und auf den langen Stab Nr. 3 passen alle drei Kugeln. Sie müssen die Kugeln Zug um Zug so umstecken, dass ihre Anordnung genau einer vorgegebenen Zielposition entspricht. Das Umstecken der Kugeln erfolgt so, dass zuerst die Kugel angeklickt wird, mit der gezogen werden soll und danach die Stelle, an die die Kugel platziert werden soll. Mit der rechten Maustaste kann die Auswahl der Kugel rückgängig gemacht werden. Die Kugeln können dabei nur auf Stäbe gesteckt werden, auf denen noch Plätze frei sind. Für jede der folgenden Aufgaben wird Ihnen die Anzahl der Züge angegeben, die nötig sind, um das Ziel zu erreichen. Verwenden Sie in jedem Fall so wenig Züge wie möglich. Die Reihenfolge, in der Sie die Kugeln umstecken, bleibt Ihnen überlassen. Überlegen Sie sich aber bei jeder Aufgabe genau, wie Sie vorgehen wollen, bevor Sie mit dem Umstecken beginnen. Es gibt keine Zeitbeschränkung! " & vbCrLf & vbCrLf & "Zu Beginn des Tests kommen erst einmal zwei Probedurchgänge zum Üben. "
    Public Const strImportAnweisung_OldVersion As String = "Aktivieren Sie die Checkbox bei den Datensätzen die Sie importieren wollen." & vbCrLf & vbCrLf & "Vor dem Import müssen die Datensätze wie folgt bearbeitet werden: " & vbCrLf & "1. Ersetzen Sie in der Spalte - Alter / Geburtsdatum - das Lebensalter durch das Geburtsdatum im Format tt.mm.jjjj" & vbCrLf & "2. Ergänzen Sie in der Spalte - Dauer - die Länge der schulischen und beruflichen Ausbildung in ganzen Jahren."
    Public Const strImportAnweisung_NewVersion As String = "Aktivieren Sie die Checkbox bei den Datensätzen die Sie importieren wollen."

    ''' <summary>
    ''' nStab and nHoehe are 3 and nAufgaben is 6; the constants only hold these values, and the
    ''' code that uses them is elsewhere.
    ''' </summary>
    Public Const nStab As Integer = 3
    Public Const nHoehe As Integer = 3
    Public Const nAufgaben As Integer = 6

    Public Const lblTextA1 As String = "Aufgabe Nr:"
    Public Const lblTextA2 As String = "erforderliche Züge:"
    Public Const lblTextA3 As String = "gemachte Zuege:"
    Public Const lblTextA4 As String = "Fehler:"
    ''' <summary>
    ''' The "#..." parts, such as #nte and #zuege, are literal placeholder tokens; nothing in this
    ''' module replaces them. lblM1TextErr1 has no #zuege token, while lblM1TextErr2 carries one for
    ''' the count.
    ''' </summary>
    Public Const lblM1Text As String = "Sie haben die #nte. Aufgabe mit der minimalen Anzahl von #zuege Zügen richtig gelöst!"
    Public Const lblM1TextErr1 As String = "Achtung: Sie haben für die #nte. Aufgabe einen Zug zuviel benötigt."
    Public Const lblM1TextErr2 As String = "Achtung: Sie haben für die #nte. Aufgabe #zuege Züge zuviel benötigt."
    Public Const lblM1TextErr3 As String = "Dieser Zug ist nicht möglich."
    Public Const lblM2Text As String = "Bitte versuchen Sie bei der nächsten Aufgabe so wenig Züge wie möglich zu machen, indem Sie zuerst im Kopf vorausplanen!"
    Public Const lblM1TextEnde As String = "Der Test ist beendet !!"
    Public Const lblM3Text As String = "Jetzt folgen die richtigen Testaufgaben !!"
    Public Const lblAgM1Text As String = "Alle Testaufgaben im Überblick"
    Public Const lblAgM2Text As String = "Die Aufgaben 1 und 2 sind Übungsaufgaben"
    Public Const lblAgM3Text As String = "Aufgabe #aunrA und #aunrB sind #nzug-Zug-Aufgaben"

    Public Const TestStatus_Eingang As String = "Eingangsuntersuchung"
    Public Const TestStatus_Verlauf As String = "Verlaufssuntersuchung"
    Public Const Status_TestOk As String = "Test abgeschlossen"
    Public Const Status_TestAbbruch As String = "Test abgebrochen"
    Public Const Status_AufgabeAbbruch As String = "Aufgabe abgebrochen"
    Public Const ohneWert As String = "-"

    Public Const MsgFragePatientWaehlen As String = "Bitte wählen Sie zuerst einen Patienten," & vbCrLf & "oder erlauben Sie die Testdurchführung ohne Patienten."
    ''' <summary>
    ''' #Name, #Vorname and #GebDatum stay in the text as written; a caller must replace them before
    ''' showing the message.
    ''' </summary>
    Public Const MsgPatientSchonVorhanden As String = "Der Patient: #Name, #Vorname, Geburtsdatum: #GebDatum ist schon vorhanden." & vbCrLf & "Bitte wählen Sie den Patienten nach Betätigung des Suchen-Buttons in der Liste aus."
    Public Const MSGPatientDatumFormat As String = "Bitte geben Sie das Datum in der Form tt.mm.jjjj ein."
    Public Const MSGPatientAlterIstGroesserAlsMaxAlter As String = "Der Patient ist älter als #PatientMaxAlter Jahre. " & vbCrLf & "Eine Auswertung wird nicht erstellt."
    Public Const MSGPatientAlterIstInDerZukunft As String = "Das eingegebene Geburtsdatum liegt nicht weit genug in der Vergangenheit " & vbCrLf & "oder liegt in der Zukunft."
    Public Const MSGPatientGesamtDauerAusbildung As String = "Bitte geben Sie die Gesamtdauer der schulischen und beruflichen Ausbildung in Jahren an."
    Public Const MSGPatientGesamtDauerAusbildungZuKlein As String = "Bitte geben Sie eine Zahl größer als 0 ein."
    Public Const MSGPatientAlleFelderAusfuellenOderPatientLaden As String = "Bitte füllen Sie alle Felder aus, oder laden " & vbCrLf & "Sie einen bereits vorhandenen Patienten."
    Public Const MSGPatientAenderungPatientenDatenSpeichern As String = "Sie haben Änderungen an den Patientendaten vorgenommen." & vbCrLf & "Wollen Sie diese Änderungen speichern?"
    Public Const MSGPatientDemoversion As String = "Achtung: Demo-Version!" & vbCrLf & "Das Speichern von Patientendaten ist nicht möglich."
    Public Const MSGAltDatenDemoversion As String = "Achtung: Demo-Version!" & vbCrLf & "Das Importieren von Patientendaten ist nicht möglich."
    Public Const MsgFrageImportTestDaten As String = "Wollen Sie Patienten und Testergebnisse anderer Planungstestinstallationen importieren?"
    Public Const MsgImportAnweisungDatensaetze As String = "Bitte korrigieren Sie die Werte in den rot hinterlegten Zellen."
    Public Const MsgExportErfolgreich As String = "Export in Datei erfolgreich: "
    Public Const MsgImportErfolgreich As String = "Es wurden #ImportRows Datensätze importiert. Es sind #ImportErrors Fehler aufgetreten"
    Public Const MsgImportKeineDatensaetze As String = "Es wurden keine Datensätze zum importieren markiert."
    Public Const MsgFragePatientLoeschen As String = "Achtung: Wollen Sie den Patienten und seine Testergebnisse löschen?"
    Public Const MsgFrageTestLoeschen As String = "Achtung: Wollen Sie diesen Test und seine Ergebnisse löschen?"
    Public Const MsgFragePatientLoeschenNichtGewaehlt As String = "Kein Patient zum Löschen ausgewählt bzw. vorhanden."
    Public Const MsgFrageTestLoeschenNichtGewaehlt As String = "Kein Testergebnis zum Löschen ausgewählt bzw. vorhanden."
    Public Const MsgFrageAufgabeAbbruchOK As String = "Wollen Sie die Ausführung dieser Aufgabe abbrechen?"
    Public Const MsgFrageTestAbbruchOK As String = "Wollen Sie die Ausführung des Tests abbrechen?"
    Public Const MsgInitialisierungsFehler As String = "Fehler beim Initialisieren der Anwendung: "
    Public Const MsgImportDateiFehler As String = "Die Datei #FileName hat nicht das richtige Format oder ist fehlerhaft!"
    Public Const MsgExportFehlgeschlagen As String = "Export in Datei fehlgeschlagen: "
    Public Const MsgImportFehlgeschlagen As String = "Import fehlgeschlagen: "

    ''' <summary>
    ''' Every entry ends in vbCrLf so the error detail appended after it starts on a new line.
    ''' #TabName and #ClassName are literal tokens for the caller to replace.
    ''' </summary>
    Public Const ErrMsgConnect As String = "Fehler bei Verbindung zur Datenbank: " & vbCrLf
    Public Const ErrMsgSelect As String = "Fehler beim Lesen in der Tabelle #TabName: " & vbCrLf
    Public Const ErrMsgInsert As String = "Fehler beim Einfügen in der Tabelle #TabName: " & vbCrLf
    Public Const ErrMsgUpdate As String = "Fehler beim Aktualisieren in der Tabelle #TabName: " & vbCrLf
    Public Const ErrMsgDelete As String = "Fehler beim Löschen in der Tabelle #TabName: " & vbCrLf
    Public Const ErrMsgClass As String = "Fehler in Klasse <#ClassName>: " & vbCrLf
    Public Const ErrMsgPDF As String = "Fehler bei der Erstellung des Ergebnis-PDFs: " & vbCrLf

#End Region

    ''' <summary>
    ''' Measures text without a visible control by drawing onto a throwaway 1x1 bitmap; only the
    ''' Graphics object is needed, not the bitmap's size. Both are disposed before the result is
    ''' returned.
    ''' </summary>
    Public Function MeasureString(ByVal Text As String, ByVal vFont As Font) As SizeF
        Dim MyBitmap As New Bitmap(1, 1)
        Dim Graphic As Graphics = Graphics.FromImage(MyBitmap)
        ' Assigning to the function name sets the return value; the Return below returns that same
        ' value.
        MeasureString = Graphic.MeasureString(Text, vFont)
        Graphic.Dispose()
        MyBitmap.Dispose()
        Return MeasureString
    End Function


#Region "Zeitmessung"
    '#############################################################################################################

    Private vStartTime As DateTime = Now

    ''' <summary>
    ''' Resets the shared start time. Without this call, ZeitmessungEnde measures from the module's
    ''' first initialization.
    ''' </summary>
    Public Sub ZeitmessungStart()
        vStartTime = Now
    End Sub

    ''' <summary>
    ''' Returns the milliseconds since the last ZeitmessungStart, using the local clock Now for both
    ''' readings.
    ''' </summary>
    Public Function ZeitmessungEnde() As Integer
        Dim vDiff As TimeSpan = (Now - vStartTime)
        ' CInt throws an OverflowException if more than about 24.8 days have passed, because the
        ' value no longer fits an Integer. It also rounds fractional milliseconds.
        Dim vMilliSec As Integer = CInt(vDiff.TotalMilliseconds)
        Return vMilliSec
    End Function

#End Region

#Region "Funktionen"
    '#############################################################################################################

    Public Sub wait(ByVal interval As Integer)
        ' ***********************************************************
        ' interval = Wartezeit in Millisekunden
        ' verwenden: zB. wait(1000) -> das Programm wartet 1000ms
        ' sollte in Prozeduren verwendet werden, welche Zeitintervalle ueberbruecken müssen
        ' Im Gegensatz zu Sleep reagiert das Programm auf Eingaben
        ' ***********************************************************
        Dim sw As New Stopwatch
        sw.Start()
        ' Busy-waits while pumping the message queue, so clicks and other event handlers can run
        ' inside this call. An interval of 0 or less returns at once.
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub


    ''' <summary>
    ''' Computes full years from whole calendar-month boundaries, then subtracts one if the birthday
    ''' falls later in the same month. Example: born 20.05.1980, tested 10.05.2020: 480 months / 12
    ''' = 40, same month and 20 &gt; 10, so 39.
    ''' </summary>
    Public Function ExactAge(ByVal Birthday As Date, ByVal TestDatum As Date) As Integer
        ' DateDiff by month counts month boundaries crossed, ignoring days. For 20.05.1980 to
        ' 10.04.2020 it gives 479; 479 / 12 = 39.92, floored to 39, with no day check needed
        ' because the months differ.
        Dim vAge As Integer = CInt(Math.Floor(DateDiff(Microsoft.VisualBasic.DateInterval.Month, Birthday, TestDatum) / 12))

        Dim vMonth As Integer = Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Month, Birthday)

        'Wenn der Geburtsmonat der Monat des Testdatums ist, muss man den Tag auch noch vergleichen
        'Ist der Geburtstag noch nicht erreicht, dann muss das Alter um eins verringert werden
        If (vMonth = Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Month, TestDatum) AndAlso _
            Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Day, Birthday) > Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Day, TestDatum)) Then
            vAge -= 1
        End If

        Return vAge
    End Function

    ''' <summary>
    ''' Same calculation as the overload above, but against the current date and from text in the
    ''' form dd.MM.yyyy. Any parse failure, including Nothing, returns 0, which cannot be told apart
    ''' from a real age of 0.
    ''' </summary>
    Public Function ExactAge(ByVal DateString As String) As Integer
        Try
            ' The invariant culture fixes how the date is parsed regardless of the user's regional
            ' settings; the exact format must match or an exception leads to the 0 result.
            Dim Birthday As Date = DateTime.ParseExact(DateString, strFormat_ddMMyyyy, Globalization.CultureInfo.InvariantCulture)
            Dim vAge As Integer = CInt(Math.Floor(DateDiff(Microsoft.VisualBasic.DateInterval.Month, Birthday, Date.Now) / 12))

            Dim vMonth As Integer = Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Month, Birthday)

            If (vMonth = Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Month, Date.Now) AndAlso _
                Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Day, Birthday) > Microsoft.VisualBasic.DatePart(Microsoft.VisualBasic.DateInterval.Day, Date.Now)) Then
                vAge -= 1
            End If

            Return vAge

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Accepts only text that Integer.Parse takes under the current culture. Empty text, Nothing,
    ''' decimals and values outside the Integer range all throw and give False.
    ''' </summary>
    Public Function isNumber(ByVal NumberString As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim vNumber As Integer = Integer.Parse(NumberString)
            result = True
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' True only if the text parses with the exact dd.MM.yyyy pattern; other separators or orders
    ''' give False.
    ''' </summary>
    Public Function isDate(ByVal DateString As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim Birthday As Date = DateTime.ParseExact(DateString, strFormat_ddMMyyyy, Globalization.CultureInfo.InvariantCulture)
            result = True
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Converts a seconds value in text to whole milliseconds. For example, "2" becomes 2000. CDbl
    ''' follows the current culture's decimal separator, and text it rejects gives 0.
    ''' </summary>
    Public Function getZugZeitMsec(ByVal vZugZeit As String) As Integer
        Try
            Return CInt(CDbl(vZugZeit) * 1000)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Const MaxLenString_ZugZeitenAusgabe As Integer = 70

#End Region

#Region "HochGestellte"

    ''' <summary>
    ''' Declared as Const Char so they can be joined into the Const strings MsgLegende3 and
    ''' MsgLegende4 at compile time.
    ''' </summary>
    Public Const HochGestellte1 As Char = ChrW(&HB9)
    Public Const HochGestellte2 As Char = ChrW(&HB2)
    Public Const HochGestellte3 As Char = ChrW(&HB3)

#End Region


    ''' <summary>
    ''' Upper-cases the first character and lower-cases the rest, so "mÜLLER" becomes "Müller" and
    ''' "a" becomes "A".
    ''' </summary>
    Public Function setFirstLettertoUpper(ByVal InStr As String) As String
        Try
            ' For an empty string, Substring(0, 1) throws; for Nothing, the call throws a
            ' NullReferenceException. Both are caught below.
            InStr = InStr.Substring(0, 1).ToUpper + InStr.Substring(1, InStr.Length - 1).ToLower
        Catch ex As Exception
            ' Any failure yields an empty string, not the input.
            InStr = ""
        End Try
        Return InStr
    End Function

    ''' <summary>
    ''' Prefixes the four-part assembly version from the project settings with "V ".
    ''' </summary>
    Public Function VersionInfo() As String
        Return "V " + My.Application.Info.Version.ToString
    End Function

    ''' <summary>
    ''' "#Version" is a literal token in the name, and the index starts at 0; neither is changed in
    ''' this module.
    ''' </summary>
    Public pdfName As String = "PlaTest#VersionTempPDF"
    Public pdfNameIdx As Integer = 0

    Public Const NZeiten_ExportCSVFile_V31 As Integer = 20
    Public Const NZeiten_ExportCSVFile_V32 As Integer = 10
    ''' <summary>
    ''' Starts at the V31 count. Being a variable, it can be switched to the V32 count.
    ''' </summary>
    Public NZeiten_ExportCSVFile As Integer = NZeiten_ExportCSVFile_V31

    ''' <summary>
    ''' These legend texts are fixed; the formulas they state are not computed here.
    ''' </summary>
    Public Const MsgLegende1 As String = "Planungskoeffizienten: Qualität = Optimale Zugzahl / Anzahl beötigter Züge. Zeit = Zeit bis zum ersten Zug * 100 / Gesamtzeit der Züge."
    Public Const MsgLegende2 As String = "Wurden eine oder mehr Aufgaben nicht zu Ende geführt, dann wird nur die Anzahl der richtig gelösten Aufgaben ausgewertet."
    Public Const MsgLegende3 As String = HochGestellte1 & ": Achtung Grobnormen! Bitte Cut-Off-Werte verwenden."
    Public Const MsgLegende4 As String = HochGestellte2 & ": Alters- und bildungskorrigierte Rohwerte."

    ''' <summary>
    ''' This text has no placeholder tokens and can be shown unchanged.
    ''' </summary>
    Public Const MsgTestAbbruch As String = "Der Test wurde abgebrochen. Ein Auswertung wird nicht erstellt."

End Module
