' Stand-in for SQL Server Compact 4.0 (System.Data.SqlServerCe), whose Windows-native engine cannot run
' under Mono. It holds only the members that GetSetDbData calls and runs the program's SQL on SQLite
' through Mono.Data.Sqlite, covering what SQL Compact does and SQLite does not, as far as that SQL uses it.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend ReadOnly Sqlite As SqliteConnection

        ''' <summary>
        ''' Takes "Data Source=...;Password=...". |DataDirectory| is resolved as ADO.NET does: the
        ''' AppDomain's "DataDirectory" value, else the program's folder. The password is ignored.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim source As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Dim dataDirectory As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
            If String.IsNullOrEmpty(dataDirectory) Then dataDirectory = AppDomain.CurrentDomain.BaseDirectory
            source = source.Replace("|DataDirectory|", dataDirectory.TrimEnd("\"c, "/"c) & "\").Replace("\"c, Path.DirectorySeparatorChar)
            ' Like SQL Compact, a missing database file is an error, not a new empty database.
            Sqlite = New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand(Me)
        End Function
    End Class

    Public Class SqlCeParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly vList As New List(Of SqlCeParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
            Dim p As New SqlCeParameter With {.ParameterName = parameterName, .Value = value}
            vList.Add(p)
            Return p
        End Function

        Public Function Contains(ByVal parameterName As String) As Boolean
            Return vList.Exists(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Default Public ReadOnly Property Item(ByVal parameterName As String) As SqlCeParameter
            Get
                Return vList.Find(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Sub Clear()
            vList.Clear()
        End Sub

        Friend ReadOnly Property All As List(Of SqlCeParameter)
            Get
                Return vList
            End Get
        End Property
    End Class

    Public Class SqlCeCommand
        Private Const IsoFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private Shared ReadOnly GermanDate As New Regex("^\d{2}\.\d{2}\.\d{4}( \d{2}:\d{2}(:\d{2})?)?$|^\d{2}:\d{2}:\d{2}$")
        Private ReadOnly vConnection As SqlCeConnection

        Public Property CommandText As String
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Friend Sub New(ByVal connection As SqlCeConnection)
            vConnection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = ToSqlite()
                Try
                    Return c.ExecuteNonQuery()
                Catch ex As SqliteException When ex.Message.Contains("UNIQUE")
                    Throw New DataException("In einen eindeutigen Index kann kein doppelter Wert eingefügt werden. " & ex.Message, ex)
                End Try
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using c As SqliteCommand = ToSqlite()
                Return c.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Translates the SQL Compact dialect: @@IDENTITY is the id of the row just inserted, and
        ''' CONVERT(datetime, @p, 104) compares a dd.MM.yyyy date. Dates are stored as sortable
        ''' "yyyy-MM-dd HH:mm:ss" text; a string in the German form that the program writes is taken as
        ''' a date, as SQL Compact converts it for a datetime column (a time alone falls on 01.01.1900).
        ''' Char values are stored as their letter.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As String = Regex.Replace(CommandText, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "CONVERT\s*\(\s*datetime\s*,\s*(@\w+)\s*,\s*104\s*\)", "$1", RegexOptions.IgnoreCase)
            Dim c As SqliteCommand = vConnection.Sqlite.CreateCommand()
            c.CommandText = sql
            For Each p As SqlCeParameter In Parameters.All
                Dim value As Object = p.Value
                If TypeOf value Is Char Then
                    value = value.ToString()
                ElseIf TypeOf value Is String AndAlso GermanDate.IsMatch(CStr(value)) Then
                    Dim s As String = CStr(value)
                    If s.Length = 8 Then s = "01.01.1900 " & s
                    value = Date.ParseExact(s, {"dd.MM.yyyy", "dd.MM.yyyy HH:mm", "dd.MM.yyyy HH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
                End If
                If TypeOf value Is Date Then value = CDate(value).ToString(IsoFormat, CultureInfo.InvariantCulture)
                c.Parameters.AddWithValue(p.ParameterName, value)
            Next
            Return c
        End Function

        ''' <summary>
        ''' Reads the rows into the table, giving columns the types SQL Compact would: Int32 for int
        ''' columns, Date for datetime columns, Double for float columns and String for text.
        ''' </summary>
        Friend Function Fill(ByVal table As DataTable) As Integer
            Dim n As Integer = 0
            Using c As SqliteCommand = ToSqlite(), reader As SqliteDataReader = c.ExecuteReader()
                Dim types(reader.FieldCount - 1) As Type
                For i As Integer = 0 To reader.FieldCount - 1
                    Dim declared As String = reader.GetDataTypeName(i).ToLowerInvariant()
                    If declared.Contains("int") Then
                        types(i) = GetType(Integer)
                    ElseIf declared.Contains("date") Then
                        types(i) = GetType(Date)
                    ElseIf declared.Contains("float") OrElse declared.Contains("real") Then
                        types(i) = GetType(Double)
                    ElseIf declared.Contains("char") OrElse declared.Contains("text") Then
                        types(i) = GetType(String)
                    Else
                        types(i) = GetType(Object)
                    End If
                    If Not table.Columns.Contains(reader.GetName(i)) Then table.Columns.Add(reader.GetName(i), types(i))
                Next
                While reader.Read()
                    Dim row As DataRow = table.NewRow()
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim value As Object = reader.GetValue(i)
                        If TypeOf value Is String AndAlso types(i) Is GetType(Date) Then
                            value = Date.ParseExact(CStr(value), IsoFormat, CultureInfo.InvariantCulture)
                        ElseIf Not IsDBNull(value) AndAlso types(i) IsNot GetType(Object) Then
                            value = Convert.ChangeType(value, types(i), CultureInfo.InvariantCulture)
                        End If
                        row(reader.GetName(i)) = value
                    Next
                    table.Rows.Add(row)
                    n += 1
                End While
            End Using
            Return n
        End Function
    End Class

    Public Class SqlCeDataAdapter
        Private ReadOnly vCommand As SqlCeCommand

        Public Sub New(ByVal command As SqlCeCommand)
            vCommand = command
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return vCommand.Fill(dataTable)
        End Function
    End Class

End Namespace
