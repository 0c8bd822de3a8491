''' <summary>
''' Wraps one SQL Server Compact connection and runs every query and change of the program through
''' it: lookup tables for combo boxes, configuration values, patients, tests with their per-task
''' values and move times, and the scoring of a finished test against norm tables. The connection,
''' command and data adapter are fields shared by all methods, and each data method puts a fresh
''' command into cmd before use, so calls must not overlap. Open must come before the insert, update
''' and delete methods, because ExecuteNonQuery and ExecuteScalar need an open connection, while
''' DataAdapter.Fill opens and closes a closed connection by itself. Apart from the constructor,
''' Open and close, each method catches its own exceptions, shows a message box built from the
''' Err/Msg text constants and returns a neutral value instead of throwing.
''' </summary>
Public Class GetSetDbData
    Private vConStr As String
    ''' <summary>
    ''' Single connection shared by all methods; it is created in the constructor and opened or
    ''' closed only through Open and close.
    ''' </summary>
    Private con As SqlServerCe.SqlCeConnection
    ''' <summary>
    ''' Holds the command of the most recent call; every data method overwrites it, so its
    ''' parameters belong only to the statement currently running.
    ''' </summary>
    Private cmd As SqlServerCe.SqlCeCommand
    ''' <summary>
    ''' Adapter of the most recent select; it is replaced on each query and only used to fill local
    ''' DataTables.
    ''' </summary>
    Private da As SqlServerCe.SqlCeDataAdapter

    ''' <summary>
    ''' Only builds the connection object for the database file in the data directory; nothing is
    ''' opened here. If building it fails, the error is shown and rethrown, so a caller never gets
    ''' an instance without a connection.
    ''' </summary>
    Public Sub New()
        Try
            con = New SqlServerCe.SqlCeConnection("Data Source=|DataDirectory|\" & "planungstest.sdf;Password=<password>")
        Catch ex As Exception
            ' The connection error text is prefixed to the exception message, and the exception is
            ' then passed on to the caller.
            MessageBox.Show(ErrMsgConnect & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens only from the Closed state, so repeated calls do no harm; call it before any insert,
    ''' update or delete.
    ''' </summary>
    Public Sub Open()
        If (con.State = ConnectionState.Closed) Then
            con.Open()
        End If
    End Sub

    ''' <summary>
    ''' Closes only an open connection; calling it twice or before Open does nothing.
    ''' </summary>
    Public Sub close()
        If (con.State = ConnectionState.Open) Then
            con.Close()
        End If
    End Sub


#Region "setter/getter Konfigurationsdaten"

    ''' <summary>
    ''' Loads every row of tblName into a ComboBox and puts an extra row with id 0 at index 0, so
    ''' the box starts with an entry whose display column is empty and whose value is 0. The table
    ''' must have an id column and a column named colName.
    ''' </summary>
    Public Sub setcmbxData(ByVal tblName As String, ByVal colName As String, ByVal cmbBox As ComboBox)
        Dim vTypenWerteTbl As DataTable

        Try
            cmd = con.CreateCommand
            ' Table names cannot be bound as parameters, so the name is bracket-quoted and each ]
            ' doubled; a name such as a]b becomes [a]]b] and stays one identifier.
            cmd.CommandText = "select * from [" & tblName.Replace("]", "]]") & "]"
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            vTypenWerteTbl = New DataTable
            da.Fill(vTypenWerteTbl)
            ' NewRow gives a row with all of the table's columns empty; only id is set, to 0.
            Dim vNewRow As DataRow = vTypenWerteTbl.NewRow
            vNewRow("id") = 0
            vTypenWerteTbl.Rows.InsertAt(vNewRow, 0)
            ' DataSource is set before DisplayMember and ValueMember; both names must match
            ' columns of the filled table, else the binding throws and the catch shows the
            ' message.
            cmbBox.DataSource = vTypenWerteTbl
            cmbBox.DisplayMember = colName
            cmbBox.ValueMember = "id"
        Catch ex As Exception
            ' The #TabName placeholder in the select error text is replaced by the table that
            ' failed.
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", tblName) & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads all rows of tb_config into an ArrayList of scrTypeValue, one item per row in the order
    ''' the database returns them. The list is created before the query, so on error the caller gets
    ''' the items read so far, possibly none, and never Nothing.
    ''' </summary>
    Public Function loadConfigData() As ArrayList
        Dim scrTypeValue As scrTypeValue
        Dim ConfigDataTable As DataTable = New DataTable
        loadConfigData = New ArrayList
        Try
            cmd = con.CreateCommand
            ' Only the three columns that are copied into scrTypeValue are read.
            cmd.CommandText = "select id, typ, value from tb_config "
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(ConfigDataTable)
            ' An empty table runs no iteration and gives an empty list without error.
            For vRow As Integer = 0 To ConfigDataTable.Rows.Count - 1
                scrTypeValue = New scrTypeValue
                scrTypeValue.id = ConfigDataTable.Rows(vRow)("id")
                scrTypeValue.Typ = ConfigDataTable.Rows(vRow)("typ")
                scrTypeValue.Value = ConfigDataTable.Rows(vRow)("value")
                loadConfigData.Add(scrTypeValue)
            Next

        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_config") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Writes the value of each scrTypeValue in configDataLst back to the tb_config row with the
    ''' same id and returns the total number of rows changed. Example: three entries whose ids all
    ''' exist give 1 + 1 + 1 = 3, and an id missing from the table adds 0. On error the sum up to
    ''' the failing entry is returned, and the updates run before it stay written.
    ''' </summary>
    Public Function saveConfigData(ByVal configDataLst As ArrayList) As Integer
        Dim vScrTypeValue As scrTypeValue
        Dim gResult As Integer = 0

        Try
            cmd = con.CreateCommand
            cmd.CommandText = "update tb_config set value = @value where id = @id"
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            For vIndex = 0 To configDataLst.Count - 1
                ' Each element must be a scrTypeValue; CType throws for any other type, and the
                ' catch then ends the loop.
                vScrTypeValue = CType(configDataLst(vIndex), scrTypeValue)
                ' The two parameters are added on the first pass and only their values are
                ' replaced afterwards, so the one command serves all entries without duplicate
                ' parameter names.
                If (Not cmd.Parameters.Contains("@value")) Then
                    cmd.Parameters.AddWithValue("@value", vScrTypeValue.Value)
                Else
                    cmd.Parameters("@value").Value = vScrTypeValue.Value
                End If
                If (Not cmd.Parameters.Contains("@id")) Then
                    cmd.Parameters.AddWithValue("@id", vScrTypeValue.id)
                Else
                    cmd.Parameters("@id").Value = vScrTypeValue.id
                End If
                gResult = gResult + cmd.ExecuteNonQuery
            Next

            saveConfigData = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgUpdate.Replace("#TabName", "tb_config") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            saveConfigData = gResult
        Finally
        End Try

    End Function
#End Region

#Region "Patientenliste"
    ''' <summary>
    ''' Lists all patients. The left join keeps patients without an education entry, shown as "-".
    ''' The id columns stay in the table for later lookups and are hidden in the grid again after
    ''' each load, which makes the grid's columns anew.
    ''' </summary>
    Public Sub loadPatLst(ByVal dtgrdvwPatLst As DataGridView)
        Try
            cmd = con.CreateCommand
            ' Ausbildung shows '-' where the left join finds no education row; the alias names
            ' become the grid's column headers.
            cmd.CommandText = "SELECT t1.name as Name, t1.vorname as Vorname, t1.geburtsdatum as Geburtsdatum, t1.geschlecht as Geschlecht, CASE WHEN t2.bezeichnung IS NULL THEN '-' ELSE t2.bezeichnung END AS Ausbildung, t1.ausbildungsjahre as AusbildungsJahre, t1.timestamp as AnlegeZeitpunkt, t1.id AS id, t1.id_ausbildung, t1.id_diagnose " & _
                              "FROM tb_patient AS t1 LEFT OUTER JOIN " & _
                              "tb_ausbildung AS t2 ON t1.id_ausbildung = t2.id"

            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            Dim vPatientenTbl As New DataTable
            da.Fill(vPatientenTbl)
            dtgrdvwPatLst.DataSource = vPatientenTbl
            dtgrdvwPatLst.Columns("id").Visible = False
            dtgrdvwPatLst.Columns("id_ausbildung").Visible = False
            dtgrdvwPatLst.Columns("id_diagnose").Visible = False
        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_patient") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a patient with the current time as creation timestamp and returns the new row's
    ''' identity, or -1 when the insert fails. The birth date goes in as the string the caller
    ''' passes; converting it is left to the database.
    ''' </summary>
    Public Function insertPatData(ByVal Name As String, ByVal Vorname As String, ByVal Geschlecht As Char, ByVal GebDatum As String, ByVal AusbildungsJahre As Integer, ByVal id_ausbildung As Integer, ByVal id_diagnose As Integer) As Integer
        Dim gResult As Integer = 0
        Dim vID_patient As Integer = -1
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "insert into tb_patient (name, vorname, geschlecht, geburtsdatum, id_ausbildung, id_diagnose, timestamp, ausbildungsjahre) values(@Name,@Vorname,@Geschlecht,@GebDatum,@id_ausbildung,@id_diagnose,@Timestamp,@AusbildungsJahre)"
            cmd.Parameters.AddWithValue("@Name", Name)
            cmd.Parameters.AddWithValue("@Vorname", Vorname)
            cmd.Parameters.AddWithValue("@Geschlecht", Geschlecht)
            cmd.Parameters.AddWithValue("@GebDatum", GebDatum)
            cmd.Parameters.AddWithValue("@id_ausbildung", id_ausbildung)
            cmd.Parameters.AddWithValue("@id_diagnose", id_diagnose)
            ' The timestamp comes from the client clock at insert time, not from the database.
            cmd.Parameters.AddWithValue("@Timestamp", Date.Now)
            cmd.Parameters.AddWithValue("@AusbildungsJahre", AusbildungsJahre)
            gResult = cmd.ExecuteNonQuery
            ' @@IDENTITY is read on the same connection right after the insert, so it gives the id
            ' that insert just generated. The earlier parameters stay on the command, but the new
            ' text does not use them.
            cmd.CommandText = "SELECT @@IDENTITY"
            vID_patient = Convert.ToInt32(cmd.ExecuteScalar())

            insertPatData = vID_patient
        Catch ex As Exception
            ' A duplicate patient is recognised only by this German provider message text; under
            ' another message language the generic insert error is shown instead. The duplicate
            ' message names the patient by name, first name and birth date.
            If ex.Message.Contains("In einen eindeutigen Index kann kein doppelter Wert eingefügt werden") Then
                MessageBox.Show(MsgPatientSchonVorhanden.Replace("#Name", Name).Replace("#Vorname", Vorname).Replace("#GebDatum", GebDatum), "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(ErrMsgInsert.Replace("#TabName", "tb_patient") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' -1 comes back for duplicates and for other failures alike; if the insert succeeded
            ' but reading the identity failed, the row exists even though -1 is returned.
            insertPatData = vID_patient
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Overwrites all editable fields of the patient with the given id and leaves the creation
    ''' timestamp alone. Returns True whenever the statement runs, even if no row has that id, and
    ''' False only when an exception is caught.
    ''' </summary>
    Public Function updatePatData(ByVal id As Integer, ByVal Name As String, ByVal Vorname As String, ByVal Geschlecht As Char, ByVal GeburtsDatum As String, ByVal AusbildungsJahre As Integer, ByVal id_ausbildung As Integer, ByVal id_diagnose As Integer) As Boolean
        Dim gResult As Integer = -1
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "update tb_patient set name = @Name, vorname = @Vorname, geschlecht = @Geschlecht, geburtsdatum = @Geburtsdatum, AusbildungsJahre = @AusbildungsJahre, id_ausbildung = @id_ausbildung, id_diagnose = @id_diagnose where id = @id"
            cmd.Parameters.AddWithValue("@Name", Name)
            cmd.Parameters.AddWithValue("@Vorname", Vorname)
            cmd.Parameters.AddWithValue("@Geschlecht", Geschlecht)
            cmd.Parameters.AddWithValue("@Geburtsdatum", GeburtsDatum)
            cmd.Parameters.AddWithValue("@AusbildungsJahre", AusbildungsJahre)
            cmd.Parameters.AddWithValue("@id_ausbildung", id_ausbildung)
            cmd.Parameters.AddWithValue("@id_diagnose", id_diagnose)
            cmd.Parameters.AddWithValue("@id", id)
            gResult = cmd.ExecuteNonQuery

            updatePatData = True
        Catch ex As Exception
            MessageBox.Show(ErrMsgUpdate.Replace("#TabName", "tb_patient") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            updatePatData = False
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Deletes the patient row with the given id and returns the number of rows removed: 1 for an
    ''' existing id, 0 for an unknown one or on error. This statement deletes only from tb_patient;
    ''' the deleteTest, deleteTestWerte and deleteTestZeiten methods take a patient id for the other
    ''' tables.
    ''' </summary>
    Public Function deletePatData(ByVal id As Integer) As Integer
        Dim gResult As Integer = 0
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_patient where id = @id "
            cmd.Parameters.AddWithValue("@id", id)
            gResult = cmd.ExecuteNonQuery


            deletePatData = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_patient") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deletePatData = gResult
        Finally
        End Try
    End Function
#End Region

#Region "Testerstellung"
    ''' <summary>
    ''' Returns all task definitions sorted by series, task number, type and ball, so the rows of
    ''' one task lie together in a fixed order. On error the empty table is returned, never Nothing.
    ''' </summary>
    Public Function loadAufgabenLst() As DataTable
        Dim gAufgabenTable As DataTable = New DataTable
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "select serie,aunr,typ,kugel,farbe,stab,position,zuege from tb_aufgaben order by serie, aunr, typ, kugel "
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(gAufgabenTable)
            loadAufgabenLst = gAufgabenTable
        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_aufgaben") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            loadAufgabenLst = gAufgabenTable
        End Try
    End Function

    ''' <summary>
    ''' Creates one test row for a patient from the caller's series, date, start and end time
    ''' strings and statuses, plus the current time as timestamp, and returns its identity. This id
    ''' is what insertTestWerte and insertTestZeiten take as id_test; 0 means the insert or the
    ''' identity read failed.
    ''' </summary>
    Public Function insertTest(ByVal id_patient As Integer, ByVal Serie As Char, ByVal Datum As String, ByVal StartZeitpunkt As String, ByVal EndZeitpunkt As String, ByVal Status As String, ByVal TestStatus As String) As Integer
        Dim gResult As Integer = 0
        Dim vId_Test As Integer = 0

        Try
            cmd = con.CreateCommand
            cmd.CommandText = "insert into tb_test (id_patient, serie, datum, start_zeitpunkt, end_zeitpunkt, status, teststatus, timestamp) values(@id_patient,@Serie,@Datum,@StartZeitpunkt,@EndZeitpunkt,@Status,@TestStatus,@Timestamp)"
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            cmd.Parameters.AddWithValue("@Serie", Serie)
            cmd.Parameters.AddWithValue("@Datum", Datum)
            cmd.Parameters.AddWithValue("@StartZeitpunkt", StartZeitpunkt)
            cmd.Parameters.AddWithValue("@EndZeitpunkt", EndZeitpunkt)
            cmd.Parameters.AddWithValue("@Status", Status)
            cmd.Parameters.AddWithValue("@TestStatus", TestStatus)
            cmd.Parameters.AddWithValue("@Timestamp", Date.Now)
            gResult = cmd.ExecuteNonQuery
            ' Same identity read as in insertPatData; it must follow the insert with no other
            ' insert on this connection in between.
            cmd.CommandText = "SELECT @@IDENTITY"
            vId_Test = Convert.ToInt32(cmd.ExecuteScalar())

            insertTest = vId_Test
        Catch ex As Exception
            MessageBox.Show(ErrMsgInsert.Replace("#TabName", "tb_test") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            insertTest = vId_Test
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Stores the results of one task of a test: the counts n_min, n_erg, n_f1 and n_f2 and erg,
    ''' which loadTestErgebnisse counts as solved only when it is 1. Returns the new row id, or 0 on
    ''' failure.
    ''' </summary>
    Public Function insertTestWerte(ByVal id_patient As Integer, ByVal id_test As Integer, ByVal au_nr As Integer, ByVal n_min As Integer, ByVal n_erg As Integer, ByVal n_f1 As Integer, ByVal n_f2 As Integer, ByVal erg As Integer) As Integer
        Dim gResult As Integer = 0
        Dim vId_TestWerte As Integer = 0

        Try
            cmd = con.CreateCommand
            cmd.CommandText = "insert into tb_testwerte (id_patient, id_test, au_nr, n_min, n_erg, n_f1, n_f2, erg, timestamp) values(@id_patient,@id_test,@au_nr,@n_min,@n_erg,@n_f1,@n_f2,@erg,@Timestamp)"
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            cmd.Parameters.AddWithValue("@id_test", id_test)
            cmd.Parameters.AddWithValue("@au_nr", au_nr)
            cmd.Parameters.AddWithValue("@n_min", n_min)
            cmd.Parameters.AddWithValue("@n_erg", n_erg)
            cmd.Parameters.AddWithValue("@n_f1", n_f1)
            cmd.Parameters.AddWithValue("@n_f2", n_f2)
            cmd.Parameters.AddWithValue("@erg", erg)
            cmd.Parameters.AddWithValue("@Timestamp", Date.Now)
            gResult = cmd.ExecuteNonQuery
            cmd.CommandText = "SELECT @@IDENTITY"
            vId_TestWerte = Convert.ToInt32(cmd.ExecuteScalar())

            insertTestWerte = vId_TestWerte
        Catch ex As Exception
            MessageBox.Show(ErrMsgInsert.Replace("#TabName", "tb_testwerte") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            insertTestWerte = vId_TestWerte
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Stores one move of a task: its number, time, ball number and target. loadTestErgebnisse
    ''' reads these back per task, ordered by zug_nr, and treats the row with zug_nr 1 as the first
    ''' move. Returns the new id, or 0 on failure.
    ''' </summary>
    Public Function insertTestZeiten(ByVal id_patient As Integer, ByVal id_test As Integer, ByVal Au_Nr As Integer, ByVal Zug_Nr As Integer, ByVal ZugZeit As Integer, ByVal Kugel_Nr As Integer, ByVal ZugZiel As Integer) As Integer
        Dim gResult As Integer = 0
        Dim vId_ZugZeit As Integer = 0

        Try
            cmd = con.CreateCommand
            cmd.CommandText = "insert into tb_zugzeiten (id_patient, id_test, au_nr, kugel_nr, zug_nr, zugzeit, zugziel, timestamp) values(@id_patient,@id_test,@au_nr,@kugel_Nr,@zug_nr,@zugzeit,@zugziel,@Timestamp)"
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            cmd.Parameters.AddWithValue("@id_test", id_test)
            cmd.Parameters.AddWithValue("@au_nr", Au_Nr)
            cmd.Parameters.AddWithValue("@kugel_nr", Kugel_Nr)
            cmd.Parameters.AddWithValue("@zug_nr", Zug_Nr)
            cmd.Parameters.AddWithValue("@zugzeit", ZugZeit)
            cmd.Parameters.AddWithValue("@zugziel", ZugZiel)
            cmd.Parameters.AddWithValue("@Timestamp", Date.Now)
            gResult = cmd.ExecuteNonQuery
            cmd.CommandText = "SELECT @@IDENTITY"
            vId_ZugZeit = Convert.ToInt32(cmd.ExecuteScalar())

            insertTestZeiten = vId_ZugZeit
        Catch ex As Exception
            MessageBox.Show(ErrMsgInsert.Replace("#TabName", "tb_zugzeiten") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            insertTestZeiten = vId_ZugZeit
        Finally
        End Try

    End Function

#End Region

#Region "Testdurchführung"

    ''' <summary>
    ''' Binds each test together with its patient data to the grid; the inner join drops patients
    ''' without tests. Rows are sorted by last name and, within one name, newest test first by
    ''' timestamp; id_patient and id_test are not hidden here, unlike the id columns in loadPatLst.
    ''' </summary>
    Public Sub loadTestErgebnisLst(ByVal dtgrdvwTestErgebnisLst As DataGridView)

        Dim vDatatable As DataTable = New DataTable
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "select name as Name, vorname as Vorname, geburtsdatum as Geburtsdatum, serie as Serie, datum as Datum, status as Status, teststatus as TestStatus, t1.id as id_patient, t2.id as id_test from tb_patient t1 join tb_test t2 on t1.id = t2.id_patient order by name, t2.timestamp desc "
            da = New SqlServerCe.SqlCeDataAdapter(cmd)

            da.Fill(vDatatable)
            dtgrdvwTestErgebnisLst.DataSource = vDatatable
        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_patient/tb_test") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Scores one test of vPatient, chosen by its Id and Id_Test, and stores each partial and
    ''' overall result in that object. It reads the patient header, the task values of the test, the
    ''' norm table rows and, per task, the move times, then fills vPatient through its add methods
    ''' in task order. Missing values are passed as '-', and decimal results as text with two
    ''' decimals and a comma. Any error ends the whole scoring with one message; results added
    ''' before the error stay in vPatient.
    ''' </summary>
    Public Sub loadTestErgebnisse(ByRef vPatient As clPatient)

        Dim gErg As Integer
        Dim vTestPatientTbl As DataTable = New DataTable
        Dim vAufgabenTbl As DataTable = New DataTable
        Dim vZugzeitTbl As DataTable = New DataTable
        Dim vNormWertTbl As DataTable = New DataTable
        Dim vGeburtsDatum As Date
        Dim vErgebnisTest As Boolean
        Dim vZug_Nr As Integer
        Dim vAge As Integer
        Dim vFehlersumme As Integer
        Dim vZugErgebnis As Integer
        Dim vN_erg As Integer
        Dim vN_min As Integer
        Dim vFehlerN_f1 As Integer
        Dim vFehlerN_f2 As Integer
        Dim vGesamtN_min As Integer
        Dim vGesamtErgebnisse As Integer
        Dim vGesamtRichtige As Integer
        Dim vQGes As String

        Dim vAfPR_Tab2 As String
        Dim vAwZ_Wert_Tab2 As String
        Dim vAwZ_Wert_Tab10 As String
        Dim vAfPR_Tab10 As String
        Dim vAwZ_Wert_Tab3 As String
        Dim vAfPR_Tab3 As String

        Dim vStartTestZeit As Date
        Dim vEndTestZeit As Date

        Dim vStarttime_AU As Date
        Dim vZugzeit As Integer
        Dim vZugZiel As Integer
        Dim vZugNr As Integer

        Dim vAu_nr As Integer

        Dim vAwZ_Wert_t1_pos_u_zeit As String
        Dim vAfPR_t1_pos_u_zeit As String
        Dim vAwZ_Wert_t1_pos_u_zeit_zu_koord As String
        Dim vAfPR_t1_pos_u_zeit_zu_koord As String


        Try
            cmd = con.CreateCommand
            cmd.CommandText = "SELECT t1.name, t1.vorname, t1.geschlecht, t1.geburtsdatum, t1.ausbildungsjahre, " &
                              "CASE WHEN t3.bezeichnung IS NULL THEN '-' ELSE t3.bezeichnung END AS Diagnose, " &
                              "CASE WHEN t4.bezeichnung IS NULL THEN '-' ELSE t4.bezeichnung END AS Ausbildung, " &
                              "t2.serie, t2.datum, t2.status, t2.teststatus, t1.id AS id_patient, t2.id AS id_test " &
                              "FROM tb_patient AS t1 INNER JOIN tb_test AS t2 ON t1.id = t2.id_patient " &
                              "LEFT OUTER JOIN tb_diagnose AS t3 ON t1.id_diagnose = t3.id " &
                              "LEFT OUTER JOIN tb_ausbildung AS t4 ON t1.id_ausbildung = t4.id WHERE t1.id = @id_patient AND t2.id = @id_test "

            cmd.Parameters.AddWithValue("@id_patient", vPatient.Id)
            cmd.Parameters.AddWithValue("@id_test", vPatient.Id_Test)
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(vTestPatientTbl)
            ' Without a matching row the header fields stay unchanged and vGeburtsDatum keeps
            ' Date's default value, which then feeds the age.
            If (vTestPatientTbl.Rows.Count > 0) Then
                vGeburtsDatum = vTestPatientTbl.Rows(0)("geburtsdatum")
                vPatient.Geschlecht = vTestPatientTbl.Rows(0)("geschlecht")
                vPatient.AusbildungsJahre = vTestPatientTbl.Rows(0)("ausbildungsjahre")
                vPatient.Ausbildung = vTestPatientTbl.Rows(0)("ausbildung")
                vPatient.Diagnose = vTestPatientTbl.Rows(0)("diagnose")
            End If

            '-- Aufgaben holen
            vAufgabenTbl.Clear()
            ' distinct collapses identical joined rows, and ordering by au_nr makes the loop add
            ' tasks in ascending task number.
            cmd.CommandText = "select distinct t1.id_patient,t2.id_test,t1.datum as testdatum,t1.start_zeitpunkt,t1.end_zeitpunkt,au_nr,n_min,n_erg,n_f1,n_f2,erg from tb_test t1 inner JOIN tb_testwerte t2 ON t1.id = t2.id_test where t1.id_patient =  @id_patient and t1.id = @id_test order by au_nr "
            ' The same command is reused, so its parameters are cleared before each new statement;
            ' otherwise the old values would still be attached.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id_patient", vPatient.Id)
            cmd.Parameters.AddWithValue("@id_test", vPatient.Id_Test)
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(vAufgabenTbl)

            '-- vNormWerte holen
            vNormWertTbl.Clear()
            ' Only norm types above 1 are read; all scoring lookups below go through the
            ' clNormWerte object built from these rows.
            cmd.CommandText = "select typ, rs, z_wert, pr from tb_normwerte where typ > 1 order by typ, rs "
            cmd.Parameters.Clear()
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(vNormWertTbl)

            'Rohwertetabellen einlesen und mit Korrekturtabellen verbunden.
            Dim vNormWerte As clNormWerte = New clNormWerte(vNormWertTbl)
            'Testergebnisse wie Fehler, Zugzeiten, Zugziele verarbeiten.
            vGesamtErgebnisse = 0
            vGesamtRichtige = 0
            vGesamtN_min = 0
            vZugErgebnis = 0
            vFehlersumme = 0


            ' '-' is the placeholder for each overall value that the branches below cannot
            ' compute.
            vAwZ_Wert_Tab2 = "-"
            vAfPR_Tab2 = "-"
            vAwZ_Wert_Tab10 = "-"
            vAfPR_Tab10 = "-"
            vQGes = "-"
            vAwZ_Wert_Tab3 = "-"
            vAfPR_Tab3 = "-"


            If (vAufgabenTbl.Rows.Count > 0) Then
                ' Test date and start and end times come from the first row; all rows of one test
                ' share them, because they join to the same tb_test row.
                vStartTestZeit = vAufgabenTbl.Rows(0)("testdatum")
                vStarttime_AU = vAufgabenTbl.Rows(0)("start_zeitpunkt")
                vEndTestZeit = vAufgabenTbl.Rows(0)("end_zeitpunkt")

                vPatient.Set_StartZeitpunkt(vStarttime_AU)
                vPatient.Set_EndZeitpunkt(vEndTestZeit)

                For vAufgabe = 0 To vAufgabenTbl.Rows.Count - 1
                    If vAufgabenTbl.Rows(vAufgabe)("au_nr") IsNot Nothing Then
                        vAu_nr = vAufgabenTbl.Rows(vAufgabe)("au_nr")

                        vN_min = vAufgabenTbl.Rows(vAufgabe)("n_min")
                        vN_erg = vAufgabenTbl.Rows(vAufgabe)("n_erg")

                        vFehlerN_f1 = vAufgabenTbl.Rows(vAufgabe)("n_f1")
                        vFehlerN_f2 = vAufgabenTbl.Rows(vAufgabe)("n_f2")

                        gErg = vAufgabenTbl.Rows(vAufgabe)("erg")
                        ' Only erg = 1 counts as solved; any other value, for example 0 or 2,
                        ' makes the task unsolved.
                        If gErg = 1 Then
                            vErgebnisTest = True
                            vGesamtErgebnisse = vGesamtErgebnisse + 1
                        Else
                            vErgebnisTest = False
                        End If

                        ' A task counts as correct when n_erg equals n_min, whether or not erg is
                        ' 1; n_min 5 with n_erg 5 counts, 5 with 6 does not.
                        If vN_min = vN_erg Then
                            vGesamtRichtige = vGesamtRichtige + 1
                        End If

                        ' Running sums over all tasks: n_min into vGesamtN_min, n_erg into
                        ' vZugErgebnis and n_f1 into vFehlersumme. They feed the overall results
                        ' after the loop.
                        vGesamtN_min = vGesamtN_min + vN_min
                        vZugErgebnis = vZugErgebnis + vN_erg
                        vFehlersumme = vFehlersumme + vFehlerN_f1

                        ' Both add calls run for each task row that reaches this point, scored or
                        ' not, so vPatient gets one task entry and one result entry per task.
                        vPatient.addAufgabe(vAu_nr, vN_min)
                        vPatient.addErgebnisAufgabe(vAu_nr, vN_erg, vFehlerN_f1, vFehlerN_f2, vErgebnisTest)

                        'Grundtabelle für Zugzeiten
                        ' id_patient, id_test, Au_nr, Kugel_nr,Zug_nr ,zugzeit, zugziel 
                        vZugzeitTbl.Clear()
                        ' Move times are queried anew for each task, filtered by patient, test and
                        ' task number and sorted by move number.
                        cmd.CommandText = "select id_patient, id_test, au_nr, kugel_nr,zug_nr,zugzeit, zugziel from tb_zugzeiten where id_patient = @id_patient and id_test = @id_test and au_nr = @au_nr order by zug_nr "
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@id_patient", vPatient.Id)
                        cmd.Parameters.AddWithValue("@id_test", vPatient.Id_Test)
                        cmd.Parameters.AddWithValue("@au_nr", vAu_nr)
                        da = New SqlServerCe.SqlCeDataAdapter(cmd)
                        da.Fill(vZugzeitTbl)

                        ' Reset for each task: the time of move 1 and the sum of all move times of
                        ' this task.
                        Dim vZugzeit_1 As Integer = 0
                        Dim vGesamtZugseit_AU As Integer = 0

                        If (vZugzeitTbl.Rows.Count > 0) Then
                            For vRows = 0 To vZugzeitTbl.Rows.Count - 1
                                vZug_Nr = vZugzeitTbl.Rows(vRows)("zug_nr")

                                'Testvariablen
                                vZugNr = vZugzeitTbl.Rows(vRows)("zug_nr")
                                vZugzeit = vZugzeitTbl.Rows(vRows)("zugzeit")
                                If (vZugNr = 1) Then
                                    vZugzeit_1 = vZugzeit
                                End If
                                ' Example: move times 12, 10 and 18 give vZugzeit_1 = 12 and
                                ' vGesamtZugseit_AU = 40.
                                vGesamtZugseit_AU = vGesamtZugseit_AU + vZugzeit

                                vZugZiel = vZugzeitTbl.Rows(vRows)("zugziel")

                                vPatient.addZugZeiten(vAu_nr, vZugNr, vZugzeit, vZug_Nr, vZugZiel)

                            Next
                        End If


                        ' Norm scoring runs only for tasks solved with at least one move; the
                        ' others get zeros and '-' entries in the else branch.
                        If (vN_erg > 0 And vErgebnisTest) Then
                            ' Age is taken from the birth date and the test date and recomputed
                            ' per scored task; the last computed value is also used after the loop
                            ' for the overall corrections, and it stays 0 if no task got here.
                            vAge = ExactAge(vGeburtsDatum, vStartTestZeit)

                            'Ziffernwert Prozdifferenz und Position u. Zeit berechnen
                            Dim vZiffernwert_t1_pos_zeit As Single
                            Dim vPdiff_t1_pos_u_zeit_zu_koord As Single
                            Dim vPdiff_t1_pos_u_zeit As Single

                            Dim vErwekoeff As Single
                            Dim vIdTab As Integer
                            Dim vIDTabKorr As Integer
                            ' VB's / divides in floating point, so n_min 5 and n_erg 7 give about
                            ' 0.714; the branch condition ensures n_erg is above 0.
                            vZiffernwert_t1_pos_zeit = vN_min / vN_erg

                            'Konvertierung von Sekunden in Prozent (0 without move times)
                            vPdiff_t1_pos_u_zeit_zu_koord = If(vGesamtZugseit_AU > 0, vZugzeit_1 * 100 / vGesamtZugseit_AU, 0)

                            ' Task numbers 1 to 6 map to norm tables 4 to 9 for the raw ratio and
                            ' to correction tables 11 to 16 for a value computed from the
                            ' first-move share, age and years of education. The raw ratio is used
                            ' unchanged as vPdiff.
                            If (vAu_nr = 1) Then
                                vIdTab = 4
                                vIDTabKorr = 11
                                vPdiff_t1_pos_u_zeit = vZiffernwert_t1_pos_zeit
                                vErwekoeff = vNormWerte.RS_Korrektur_Tab11(vPdiff_t1_pos_u_zeit_zu_koord, vAge, vPatient.AusbildungsJahre)
                            ElseIf (vAu_nr = 2) Then
                                vIdTab = 5
                                vIDTabKorr = 12
                                vPdiff_t1_pos_u_zeit = vZiffernwert_t1_pos_zeit
                                vErwekoeff = vNormWerte.RS_Korrektur_Tab12(vPdiff_t1_pos_u_zeit_zu_koord, vAge, vPatient.AusbildungsJahre)
                            ElseIf (vAu_nr = 3) Then
                                vIdTab = 6
                                vIDTabKorr = 13
                                vPdiff_t1_pos_u_zeit = vZiffernwert_t1_pos_zeit
                                vErwekoeff = vNormWerte.RS_Korrektur_Tab13(vPdiff_t1_pos_u_zeit_zu_koord, vAge, vPatient.AusbildungsJahre)
                            ElseIf (vAu_nr = 4) Then
                                vIdTab = 7
                                vIDTabKorr = 14
                                vPdiff_t1_pos_u_zeit = vZiffernwert_t1_pos_zeit
                                vErwekoeff = vNormWerte.RS_Korrektur_Tab14(vPdiff_t1_pos_u_zeit_zu_koord, vAge, vPatient.AusbildungsJahre)
                            ElseIf (vAu_nr = 5) Then
                                vIdTab = 8
                                vIDTabKorr = 15
                                vPdiff_t1_pos_u_zeit = vZiffernwert_t1_pos_zeit
                                vErwekoeff = vNormWerte.RS_Korrektur_Tab15(vPdiff_t1_pos_u_zeit_zu_koord, vAge, vPatient.AusbildungsJahre)
                            ElseIf (vAu_nr = 6) Then
                                vIdTab = 9
                                vIDTabKorr = 16
                                vPdiff_t1_pos_u_zeit = vZiffernwert_t1_pos_zeit
                                vErwekoeff = vNormWerte.RS_Korrektur_Tab16(vPdiff_t1_pos_u_zeit_zu_koord, vAge, vPatient.AusbildungsJahre)
                            End If

                            ' Both values are looked up with getZ_Wert and get_PR, the raw ratio
                            ' in table vIdTab and the corrected value in table vIDTabKorr; the
                            ' results come back as strings.
                            vAwZ_Wert_t1_pos_u_zeit = vNormWerte.getZ_Wert(vIdTab, vPdiff_t1_pos_u_zeit)
                            vAfPR_t1_pos_u_zeit = vNormWerte.get_PR(vIdTab, vPdiff_t1_pos_u_zeit)
                            vAwZ_Wert_t1_pos_u_zeit_zu_koord = vNormWerte.getZ_Wert(vIDTabKorr, vErwekoeff)
                            vAfPR_t1_pos_u_zeit_zu_koord = vNormWerte.get_PR(vIDTabKorr, vErwekoeff)
                            vPatient.addQualitaetAufgabe(vAu_nr, vZiffernwert_t1_pos_zeit, vPdiff_t1_pos_u_zeit, vPdiff_t1_pos_u_zeit_zu_koord, vErwekoeff, vAwZ_Wert_t1_pos_u_zeit, vAwZ_Wert_t1_pos_u_zeit_zu_koord, vAfPR_t1_pos_u_zeit, vAfPR_t1_pos_u_zeit_zu_koord)

                        Else
                            ' The placeholders keep one quality entry per task even when the task
                            ' was not scored.
                            vPatient.addQualitaetAufgabe(vAu_nr, 0, 0, 0, 0, "-", "-", "-", "-")
                        End If
                    End If
                Next

                'ACP berechnen
                If (vGesamtErgebnisse > 0) Then
                    Dim vRichtige As Single = vGesamtRichtige
                    Dim vRichtige_tab2 As Single
                    'Rohwerte (vZiffernwert) abfragen, Korrekturwert berechnen und anzeigen
                    vRichtige_tab2 = Math.Round(vNormWerte.RS_Korrektur_Tab2(vRichtige, vAge, vPatient.AusbildungsJahre), 0)
                    'Tabelle 2: vRichtige_tab2 als Zifferwert in die Normwerte Tab2 schicken und AwZwert und AfPR ermitteln
                    vAwZ_Wert_Tab2 = vNormWerte.getZ_Wert(2, vRichtige_tab2)
                    vAfPR_Tab2 = vNormWerte.get_PR(2, vRichtige_tab2)

                    ' Error sum and overall quality are scored only when every task is solved,
                    ' that is when the solved count equals nAufgaben.
                    If (vGesamtErgebnisse = nAufgaben) Then
                        ' Both copies hold the same error sum; the tab10 copy goes to the lookup,
                        ' and the tab11 copy only appears in the result as a two-decimal string.
                        Dim vGesamtFehler_tab10 As Single = vFehlersumme
                        Dim vGesamtFehler_tab11 As Single = vFehlersumme
                        vAwZ_Wert_Tab10 = vNormWerte.getZ_Wert(10, vGesamtFehler_tab10)
                        vAfPR_Tab10 = vNormWerte.get_PR(10, vGesamtFehler_tab10)

                        'Tabekle 3 Vorbereiten.
                        vQGes = (vGesamtN_min / vZugErgebnis).ToString("0.00").Replace(".", ",")
                        Dim vQualitaet As Single = vGesamtN_min / vZugErgebnis

                        Dim vQualitaet_tab3 As Single
                        'Rohwerte (vZiffernwert) abfragen, Korrekturwert berechnen und anzeigen
                        vQualitaet_tab3 = vNormWerte.RS_Korrektur_Tab3(vQualitaet, vAge, vPatient.AusbildungsJahre)
                        vAwZ_Wert_Tab3 = vNormWerte.getZ_Wert(3, vQualitaet_tab3)
                        vAfPR_Tab3 = vNormWerte.get_PR(3, vQualitaet_tab3)
                        ' The argument order is fixed by addErgebnisTest: the sums, the correct
                        ' count and the error sum, then the tab3, tab2 and tab10 groups.
                        vPatient.addErgebnisTest(vGesamtN_min.ToString, vZugErgebnis.ToString, vGesamtRichtige.ToString, vFehlersumme.ToString, vQGes, vQualitaet.ToString("0.00").Replace(".", ","), vQualitaet_tab3.ToString("0.00").Replace(".", ","), vAwZ_Wert_Tab3, vAfPR_Tab3, vRichtige.ToString, vRichtige_tab2.ToString("0.00").Replace(".", ","), vAwZ_Wert_Tab2, vAfPR_Tab2, vGesamtFehler_tab10.ToString, vGesamtFehler_tab11.ToString("0.00").Replace(".", ","), vAwZ_Wert_Tab10, vAfPR_Tab10)
                    Else
                        ' Some but not all tasks solved: only the tab2 group is filled, and the
                        ' error and quality groups stay '-'.
                        vPatient.addErgebnisTest(vGesamtN_min.ToString, vZugErgebnis.ToString, vGesamtRichtige.ToString, vFehlersumme.ToString, "-", "-", "-", "-", "-", vRichtige.ToString, vRichtige_tab2.ToString("0.00").Replace(".", ","), vAwZ_Wert_Tab2, vAfPR_Tab2, "-", "-", "-", "-")
                    End If
                Else
                    ' No task solved: only the three sums are passed, with '-' for everything
                    ' else.
                    vPatient.addErgebnisTest(vGesamtN_min.ToString, vZugErgebnis.ToString, vGesamtRichtige.ToString, "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-")
                End If
            Else
                ' No task rows at all: the three sums are still 0 here and are passed as "0".
                vPatient.addErgebnisTest(vGesamtN_min.ToString, vZugErgebnis.ToString, vGesamtRichtige.ToString, "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-")
            End If

        Catch ex As Exception
            ' The class-name message is used because the error may come from any of the several
            ' queries or lookups above.
            MessageBox.Show(ErrMsgClass.Replace("#ClassName", "GetSetDbData") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Removes every test of the patient and returns how many rows went, 0 if none or on error;
    ''' values and move times are removed separately by deleteTestWerte and deleteTestZeiten.
    ''' </summary>
    Public Function deleteTest(ByVal id_patient As Integer) As Integer
        Dim gResult As Integer = 0
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_test where id_patient = @id_patient "
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            gResult = cmd.ExecuteNonQuery


            deleteTest = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_test") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deleteTest = gResult
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Removes all task values of the patient across all tests and returns the number of rows
    ''' deleted, or 0.
    ''' </summary>
    Public Function deleteTestWerte(ByVal id_patient As Integer) As Integer
        Dim gResult As Integer = 0
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_testwerte where id_patient = @id_patient "
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            gResult = cmd.ExecuteNonQuery


            deleteTestWerte = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_testwerte") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deleteTestWerte = gResult
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Removes all move times of the patient across all tests and returns the number of rows
    ''' deleted, or 0.
    ''' </summary>
    Public Function deleteTestZeiten(ByVal id_patient As Integer) As Integer
        Dim gResult As Integer = 0
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_zugzeiten where id_patient = @id_patient "
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            gResult = cmd.ExecuteNonQuery

            deleteTestZeiten = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_zugzeiten") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deleteTestZeiten = gResult
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Overload for a single test: a row is deleted only when both patient id and test id match.
    ''' </summary>
    Public Function deleteTestZeiten(ByVal id_patient As Integer, ByVal id_test As Integer) As Integer
        Dim gResult As Integer = 0
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_zugzeiten where id_patient = @id_patient and id_test = @id_test"
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            cmd.Parameters.AddWithValue("@id_test", id_test)
            gResult = cmd.ExecuteNonQuery

            deleteTestZeiten = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_zugzeiten") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deleteTestZeiten = gResult
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Overload for a single test's task values; both ids must match, and 0 rows is not treated as
    ''' an error.
    ''' </summary>
    Public Function deleteTestWerte(ByVal id_patient As Integer, ByVal id_test As Integer) As Integer
        Dim gResult As Integer = 0
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_testwerte where id_patient = @id_patient and id_test = @id_test"
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            cmd.Parameters.AddWithValue("@id_test", id_test)
            gResult = cmd.ExecuteNonQuery


            deleteTestWerte = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_testwerte") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deleteTestWerte = gResult
        Finally
        End Try
    End Function

    ''' <summary>
    ''' This statement compares the test's own id column, while the task value and move time tables
    ''' filter on id_test.
    ''' </summary>
    Public Function deleteTest(ByVal id_patient As Integer, ByVal id_test As Integer) As Integer
        Dim gResult As Integer = 0

        Try
            cmd = con.CreateCommand
            cmd.CommandText = "delete from tb_test where id_patient = @id_patient and id = @id_test "
            cmd.Parameters.AddWithValue("@id_patient", id_patient)
            cmd.Parameters.AddWithValue("@id_test", id_test)
            gResult = cmd.ExecuteNonQuery


            deleteTest = gResult
        Catch ex As Exception
            MessageBox.Show(ErrMsgDelete.Replace("#TabName", "tb_test") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            deleteTest = gResult
        Finally
        End Try
    End Function

#End Region

#Region "globale Funktionen"

    ''' <summary>
    ''' Returns the id of the first education whose name starts with vAusbildung, or -1 when none
    ''' matches or on error. Because of the trailing %, 'Abi' matches any name beginning with it,
    ''' and % or _ inside the input act as wildcards too; with several matches no ORDER BY fixes
    ''' which id comes first.
    ''' </summary>
    Public Function getIdAusbildung(ByVal vAusbildung As String) As Integer
        Dim vAusbildungTbl As DataTable = New DataTable
        Dim vIDAusbildung As Integer = -1
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "select id from tb_ausbildung where bezeichnung like @bezeichnung"
            cmd.Parameters.AddWithValue("@bezeichnung", vAusbildung & "%")
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(vAusbildungTbl)
            If vAusbildungTbl.Rows.Count > 0 Then
                vIDAusbildung = vAusbildungTbl.Rows(0)("id")
            End If
            ' The temporary table is cleared and disposed once the id has been read.
            vAusbildungTbl.Clear()
            vAusbildungTbl.Dispose()

            getIdAusbildung = vIDAusbildung
        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_ausbildung") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            getIdAusbildung = vIDAusbildung
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Exact name match, unlike getIdAusbildung; -1 means no such diagnosis or an error.
    ''' </summary>
    Public Function getIdDiagnose(ByVal vDiagnose As String) As Integer
        Dim vDiagnoseTbl As DataTable = New DataTable
        Dim vIDDiagnose As Integer = -1
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "select id from tb_diagnose where bezeichnung = @bezeichnung "
            cmd.Parameters.AddWithValue("@bezeichnung", vDiagnose)
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(vDiagnoseTbl)
            If vDiagnoseTbl.Rows.Count > 0 Then
                vIDDiagnose = vDiagnoseTbl.Rows(0)("id")
            End If
            vDiagnoseTbl.Clear()
            vDiagnoseTbl.Dispose()

            getIdDiagnose = vIDDiagnose
        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_diagnose") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            getIdDiagnose = vIDDiagnose
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Finds the patient by name, first name and birth date and returns the first id, or -1. The
    ''' birth date string is converted with style 104, the dd.mm.yyyy form, so a string in another
    ''' form fails to convert and ends in the message with -1.
    ''' </summary>
    Public Function getIdPatient(ByVal vName As String, ByVal vVorName As String, ByVal vGeburtsDatum As String) As Integer
        Dim vPatientTbl As DataTable = New DataTable
        Dim vID As Integer = -1
        Try
            cmd = con.CreateCommand
            cmd.CommandText = "select id from tb_patient where name = @name and vorname = @vorname and geburtsdatum = CONVERT(datetime, @geburtsdatum, 104)  "
            cmd.Parameters.AddWithValue("@name", vName)
            cmd.Parameters.AddWithValue("@vorname", vVorName)
            cmd.Parameters.AddWithValue("@geburtsdatum", vGeburtsDatum)
            da = New SqlServerCe.SqlCeDataAdapter(cmd)
            da.Fill(vPatientTbl)
            If vPatientTbl.Rows.Count > 0 Then
                vID = vPatientTbl.Rows(0)("id")
            End If
            vPatientTbl.Clear()
            vPatientTbl.Dispose()

            getIdPatient = vID
        Catch ex As Exception
            MessageBox.Show(ErrMsgSelect.Replace("#TabName", "tb_Patient") & ex.Message, "Planungstest Info...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            getIdPatient = vID
        Finally
        End Try
    End Function

#End Region

End Class
