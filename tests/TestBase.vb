Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test starts on a fresh database made from the shipped src/planungstest.sql, reached through
''' |DataDirectory| as the program reaches its own, with the globals set as frmMain_Load sets them.
''' </summary>
Public MustInherit Class TestBase
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "planungstest-" & Guid.NewGuid().ToString("N"))
    ''' <summary>Answers every dialog, so that none waits for a hand that is not there.</summary>
    Protected ReadOnly Shown As New DialogAnswer()

    Protected Sub New()
        ' The program writes and reads dates with the German regional settings.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Directory.CreateDirectory(Folder)
        Using con As New SqliteConnection("Data Source=" & Path.Combine(Folder, "planungstest.sdf"))
            con.Open()
            Using cmd As SqliteCommand = con.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "planungstest.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        AppDomain.CurrentDomain.SetData("DataDirectory", Folder)
        mGlobal.strHomeDir = Folder
        mGlobal.SetFontSizes()
        mGlobal.Patient = Nothing
        mGlobal.sd = New GetSetDbData()
        mGlobal.configData = New clConfig()
        mGlobal.configData.loadConfigData()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Shown.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        SqliteConnection.ClearAllPools()
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Stores a patient the way frmPatDaten does behind its demo check.</summary>
    Protected Shared Function StorePatient(ByVal Name As String, Optional ByVal Geburtsdatum As String = "20.05.1960") As clPatient
        Dim p As New clPatient(Name, "Erika", "w"c, Geburtsdatum, 13, 3, 2)
        Assert.True(p.SavePatient())
        Return p
    End Function

    ''' <summary>
    ''' Records a finished run of tasks 1 to 8 (two practice tasks, then six of serie A) as frmTOL and
    ''' clSpielFlaeche record it, and saves it as frmMain does. Task n + 2 takes moves(n) moves and the
    ''' solved flags; each move takes 2 s, the first 6 s.
    ''' </summary>
    Protected Shared Sub SaveRun(ByVal p As clPatient, ByVal moves() As Integer, Optional ByVal solved() As Boolean = Nothing, Optional ByVal status As String = "Test abgeschlossen")
        p.addTest(CStr(Now), "A", "Eingangsuntersuchung")
        p.Set_StartZeitpunkt(CStr(Now))
        For au As Integer = 1 To 8
            Dim n As Integer = If(au <= 2, 2, moves(au - 3))
            p.addAufgabe(au, If(au <= 2, au + 1, au))
            For zug As Integer = 1 To n
                p.addZugZeiten(au, zug, If(zug = 1, 6000, 2000), 1, 31)
            Next
            p.addErgebnisAufgabe(au, n, 0, 0, If(au <= 2 OrElse solved Is Nothing, True, solved(au - 3)))
        Next
        p.Set_Status(status)
        p.Set_EndZeitpunkt(CStr(Now))
        p.SaveTestErgebnisse()
    End Sub

    ''' <summary>The rows of the results list, as frmErgebnis loads them.</summary>
    Protected Shared Function TestList() As DataTable
        Dim grid As New DataGridView With {.BindingContext = New BindingContext()}
        mGlobal.sd.Open()
        mGlobal.sd.loadTestErgebnisLst(grid)
        mGlobal.sd.close()
        Return CType(grid.DataSource, DataTable)
    End Function

    ''' <summary>A patient of the results list with its test loaded, as frmErgebnis builds it.</summary>
    Protected Shared Function LoadResult(ByVal row As DataRow) As clPatient
        Dim p As New clPatient(row("id_patient"), row("Name"), row("Vorname"), row("Geburtsdatum"))
        p.addTest(row("id_test"), row("Datum"), row("Serie"), row("TestStatus"))
        p.Set_Status(row("Status"))
        mGlobal.sd.Open()
        mGlobal.sd.loadTestErgebnisse(p)
        mGlobal.sd.close()
        Return p
    End Function
End Class

''' <summary>
''' Answers the program's own dialogs while a test runs: message boxes are closed with Answer and
''' their texts kept; a file dialog is given FileName.
''' </summary>
Public NotInheritable Class DialogAnswer
    Implements IDisposable

    Private WithEvents vTimer As New Timer With {.Interval = 200}
    Public ReadOnly Texts As New List(Of String)
    Public ReadOnly Dialogs As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public FileName As String

    Public Sub New()
        vTimer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles vTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Dialogs of the Windows Forms library itself; the program's own forms are left alone.
            If Not f.Visible OrElse f.GetType().Assembly IsNot GetType(Form).Assembly OrElse Dialogs.Contains(f.GetHashCode().ToString()) Then Continue For
            Dialogs.Add(f.GetHashCode().ToString())
            Texts.Add(String.Join(" ", f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))) & " " & f.Text)
            Dim nameBox As ComboBox = Children(Of ComboBox)(f).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            If FileName IsNot Nothing AndAlso nameBox IsNot Nothing Then
                ' A file dialog: its name box gets FileName and its upper button (Save, Open) confirms.
                nameBox.Text = FileName
                Children(Of Button)(f).OrderBy(Function(b) b.Top).First().PerformClick()
            Else
                f.DialogResult = Answer
            End If
        Next
    End Sub

    Private Shared Function Children(Of T As Control)(ByVal c As Control) As IEnumerable(Of T)
        Return c.Controls.OfType(Of T)().Concat(c.Controls.Cast(Of Control)().SelectMany(Function(child) Children(Of T)(child)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        vTimer.Dispose()
    End Sub
End Class
