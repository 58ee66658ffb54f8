' Stand-in for System.Data.OleDb on Excel workbooks (the Jet 4.0 and ACE 12.0 providers), which
' Mono does not implement. It reads .xls and .xlsx with ExcelDataReader and answers the sheet list
' and SELECT <columns or *> FROM [sheet$] [WHERE ...] as the forms send them. With HDR=NO the
' columns are named F1..Fn; with HDR=YES (the default) the first row gives the names.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Property DataSource As String
            Get
                Return If(ContainsKey("Data Source"), CStr(Me("Data Source")), "")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property

        Public Property Provider As String
            Get
                Return If(ContainsKey("Provider"), CStr(Me("Provider")), "")
            End Get
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        ' Each worksheet's name and rows, in workbook order, read when the connection opens.
        Private _sheets As List(Of KeyValuePair(Of String, List(Of Object())))
        Private _hasHeader As Boolean

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String

        Public Sub Open()
            Dim builder As New OleDbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim extended As String = If(builder.ContainsKey("Extended Properties"), CStr(builder("Extended Properties")), "")
            _hasHeader = Not Regex.IsMatch(extended, "HDR\s*=\s*NO", RegexOptions.IgnoreCase)
            _sheets = New List(Of KeyValuePair(Of String, List(Of Object())))
            Using stream As Stream = File.Open(FindPath(builder.DataSource), FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                  reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim cells(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To reader.FieldCount - 1
                            cells(i) = reader.GetValue(i)
                        Next
                        rows.Add(cells)
                    End While
                    _sheets.Add(New KeyValuePair(Of String, List(Of Object()))(reader.Name, rows))
                Loop While reader.NextResult()
            End Using
        End Sub

        Public Sub Close()
            _sheets = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>
        ''' One row a worksheet, TABLE_NAME being its name and a trailing $, quoted when the name
        ''' holds more than letters, digits and underscores, sorted by name as the providers list them.
        ''' </summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            If schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException("Only OleDbSchemaGuid.Tables is supported.")
            Dim table As New DataTable("Tables")
            table.Columns.Add("TABLE_NAME", GetType(String))
            table.Columns.Add("TABLE_TYPE", GetType(String))
            Dim names = _sheets.Select(Function(s) If(Regex.IsMatch(s.Key, "^[\p{L}_][\p{L}\p{N}_]*$"), s.Key & "$", "'" & s.Key.Replace("'", "''") & "$'"))
            For Each name As String In names.OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
                table.Rows.Add(name, "TABLE")
            Next
            Return table
        End Function

        ''' <summary>
        ''' Runs SELECT <columns or *> FROM [sheet$] with an optional WHERE made of IS [NOT] NULL and
        ''' IN (...) tests joined by AND, which a DataView filter reads in the same syntax and, like
        ''' the providers, compares text without regard to case.
        ''' </summary>
        Friend Function Query(commandText As String) As DataTable
            Dim m As Match = Regex.Match(commandText, "^\s*SELECT\s+(.+?)\s+FROM\s+\[([^\]]+)\]\s*(?:WHERE\s+(.+?))?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Throw New InvalidOperationException("Unsupported statement: " & commandText)
            Dim tableName As String = m.Groups(2).Value
            Dim sheetName As String = Regex.Replace(tableName, "^'(.*)'$", "$1").Replace("''", "'")
            If sheetName.EndsWith("$") Then sheetName = sheetName.Substring(0, sheetName.Length - 1)
            Dim sheet = _sheets.FirstOrDefault(Function(s) String.Equals(s.Key, sheetName, StringComparison.OrdinalIgnoreCase))
            If sheet.Value Is Nothing Then Throw New InvalidOperationException("The database engine could not find the object '" & tableName & "'.")

            Dim view As New DataView(ToTable(sheet.Value))
            If m.Groups(3).Success Then view.RowFilter = m.Groups(3).Value
            Dim columns As String = m.Groups(1).Value.Trim()
            If columns = "*" Then Return view.ToTable()
            Dim names As String() = columns.Split(","c).Select(Function(c) c.Trim().Trim("["c, "]"c)).ToArray()
            If names.Any(Function(n) Not view.Table.Columns.Contains(n)) Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Return view.ToTable(False, names)
        End Function

        ''' <summary>
        ''' Types each column as its values are typed (Double, DateTime, String, Boolean); a column
        ''' holding several types, or none, is text, as IMEX=1 reads mixed columns. An empty sheet
        ''' has the one column F1.
        ''' </summary>
        Private Function ToTable(rows As List(Of Object())) As DataTable
            Dim table As New DataTable()
            Dim width As Integer = Math.Max(1, If(rows.Count = 0, 0, rows.Max(Function(r) r.Length)))
            Dim first As Integer = If(_hasHeader, 1, 0)
            Dim cell = Function(r As Object(), c As Integer) If(c < r.Length, r(c), Nothing)
            For c As Integer = 0 To width - 1
                Dim name As String = "F" & (c + 1)
                If _hasHeader AndAlso rows.Count > 0 Then
                    Dim header As String = Convert.ToString(cell(rows(0), c), CultureInfo.CurrentCulture)
                    If header <> "" AndAlso Not table.Columns.Contains(header) Then name = header
                End If
                Dim col As Integer = c
                Dim types = rows.Skip(first).Select(Function(r) cell(r, col)).Where(Function(v) v IsNot Nothing).Select(Function(v) v.GetType()).Distinct().ToList()
                table.Columns.Add(name, If(types.Count = 1, types(0), GetType(String)))
            Next
            For Each r As Object() In rows.Skip(first)
                Dim values(width - 1) As Object
                For c As Integer = 0 To width - 1
                    Dim v As Object = cell(r, c)
                    If v Is Nothing Then
                        values(c) = DBNull.Value
                    ElseIf table.Columns(c).DataType Is GetType(String) Then
                        values(c) = AsText(v)
                    Else
                        values(c) = v
                    End If
                Next
                table.Rows.Add(values)
            Next
            Return table
        End Function

        ' A date without a time reads as the short date of the current culture.
        Private Shared Function AsText(value As Object) As String
            If TypeOf value Is DateTime AndAlso CDate(value).TimeOfDay = TimeSpan.Zero Then Return CDate(value).ToString("d", CultureInfo.CurrentCulture)
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>
        ''' The forms upper-case the path; where that path does not exist, each part of it is looked
        ''' up in its folder without regard to case.
        ''' </summary>
        Private Shared Function FindPath(fileName As String) As String
            If File.Exists(fileName) OrElse Directory.Exists(fileName) Then Return fileName
            Dim folder As String = Path.GetDirectoryName(fileName)
            If String.IsNullOrEmpty(folder) Then Return fileName
            folder = FindPath(folder)
            If Not Directory.Exists(folder) Then Return fileName
            Dim name As String = Path.GetFileName(fileName)
            Dim found As String = Directory.GetFileSystemEntries(folder).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), name, StringComparison.OrdinalIgnoreCase))
            Return If(found, fileName)
        End Function
    End Class

    Public Class OleDbCommand

        Public Property CommandText As String

        Public Property Connection As OleDbConnection

        Public Function ExecuteReader() As DataTableReader
            Return Connection.Query(CommandText).CreateDataReader()
        End Function
    End Class
End Namespace
