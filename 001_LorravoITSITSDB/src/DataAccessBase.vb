''' <summary>
''' Maps two database tables, [dbo].[tblUpdate] and [dbo].[tblTruck], to row objects and DataTables
''' through the ITSDB object that each collection receives. For each table, a row class holds one
''' record's column values, and a collection class builds SELECT, INSERT, UPDATE and DELETE
''' statements, fills their parameters through AddParameter and runs them via ITSDB. Reads go from
''' CreateGetCommand through an IDataReader into MapRecords, which yields row objects, or into
''' MapRecordsToDataTable, which loads a DataTable shaped by CreateDataTable. Writes go the other
''' way: MapRow turns edited DataRows back into row objects for Insert, Update and
''' DeleteByPrimaryKey. Paged reads share one convention for the ByRef totalRecordCount: passing 0
''' asks for the full count, and any other value comes back as -1.
''' </summary>
Public MustInherit Class tblUpdateRow_Base
    ' Fields
    Private _currentDatabaseVersion As String
    Private _applicationUpdateFileVersion As String
    ''' <summary>
    ''' Raw bytes of the update file; the field stays Nothing when the database column is DBNull,
    ''' because MapRecords and MapRow then skip the assignment.
    ''' </summary>
    Private _applicationUpdateFile() As Byte

    ' Properties
    Public Property CurrentDatabaseVersion() As String
        Get
            Return _currentDatabaseVersion
        End Get
        Set(ByVal Value As String)
            _currentDatabaseVersion = Value
        End Set
    End Property

    Public Property ApplicationUpdateFileVersion() As String
        Get
            Return _applicationUpdateFileVersion
        End Get
        Set(ByVal Value As String)
            _applicationUpdateFileVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets the array reference itself, so a caller that changes the array's contents also
    ''' changes what this row holds and what Insert or Update will send.
    ''' </summary>
    Public Property ApplicationUpdateFile() As Byte()
        Get
            Return _applicationUpdateFile
        End Get
        Set(ByVal Value() As Byte)
            _applicationUpdateFile = Value
        End Set
    End Property

    ' Methods
    Public Overrides Function ToString() As String
        ' Starts with the runtime type name, so a subclass shows its own name; the byte array is
        ' left out of the text.
        Dim s As New System.Text.StringBuilder(Me.GetType().Name)
        s.Append(":")
        s.Append("  CurrentDatabaseVersion=")
        s.Append(CurrentDatabaseVersion)
        s.Append("  ApplicationUpdateFileVersion=")
        s.Append(ApplicationUpdateFileVersion)
        Return s.ToString()
    End Function
End Class

''' <summary>
''' Concrete row type with no members of its own; the collection methods create and return instances
''' of this type.
''' </summary>
Public Class tblUpdateRow
    Inherits tblUpdateRow_Base

End Class

''' <summary>
''' Data access for [dbo].[tblUpdate], keyed by CurrentDatabaseVersion; every command is created and
''' run through the ITSDB given to the constructor.
''' </summary>
Public MustInherit Class tblUpdateCollection_Base

    ' Constants
    Public Const CurrentDatabaseVersionColumnName As String = "CurrentDatabaseVersion"
    ''' <summary>
    ''' The column name constants serve as reader ordinal names, DataTable column names and
    ''' parameter names, but the bracketed names inside the SQL texts are written out separately, so
    ''' a renamed column must be changed in both places.
    ''' </summary>
    Public Const ApplicationUpdateFileVersionColumnName As String = "ApplicationUpdateFileVersion"
    Public Const ApplicationUpdateFileColumnName As String = "ApplicationUpdateFile"

    ' Fields
    Private _db As ITSDB

    ' Constructors
    Public Sub New(ByVal db As ITSDB)
        ' The db reference is stored as given and used by every later call.
        _db = db
    End Sub

    ' Properties
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property

    ' Methods
    Public Overridable Function GetAll() As tblUpdateRow()
        ' Reads the whole table, with no filter or ordering, into row objects.
        Return MapRecords(CreateGetAllCommand)
    End Function

    Public Overridable Function GetAllAsDataTable() As DataTable
        ' Same query as GetAll, loaded into a DataTable built by CreateDataTable instead.
        Return MapRecordsToDataTable(CreateGetAllCommand)
    End Function

    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        Return CreateGetCommand(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Returns the first row matching whereSql, or Nothing when there is none; with no ORDER BY,
    ''' which row comes first is up to the database.
    ''' </summary>
    Public Function GetRow(ByVal whereSql As String) As tblUpdateRow
        Dim matches As tblUpdateRow()
        Dim totalRecordCount As Integer = -1
        ' A length of 1 with a count of -1 lets MapRecords stop reading right after the first
        ' match instead of scanning the rest.
        matches = GetAsArray(whereSql, Nothing, 0, 1, totalRecordCount)
        If 0 = matches.Length Then
            Return Nothing
        Else
            Return matches(0)
        End If
    End Function

    ''' <summary>
    ''' Unpaged overload: start 0 and Integer.MaxValue length take every row, and -1 skips the total
    ''' count.
    ''' </summary>
    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblUpdateRow()
        Dim totalRecordCount As Integer = -1
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Paged read: startIndex rows are skipped, at most length rows are mapped, and
    ''' totalRecordCount follows the 0/-1 protocol described in MapRecords.
    ''' </summary>
    Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblUpdateRow()
        ' The Using block disposes the reader even when mapping throws, such as on a negative
        ' startIndex.
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecords(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        Dim totalRecordCount As Integer = -1
        Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
    End Function

    Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    ''' <summary>
    ''' Builds SELECT * for the table; whereSql and orderBySql are SQL fragments placed verbatim
    ''' after WHERE and ORDER BY.
    ''' </summary>
    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        Dim cmdText As String = "SELECT * FROM [dbo].[tblUpdate]"
        ' A Nothing or empty fragment leaves its clause out entirely, so passing Nothing for both
        ' selects every row unordered.
        If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then cmdText += " WHERE " + whereSql
        If Not orderBySql Is Nothing AndAlso 0 < orderBySql.Length Then cmdText += " ORDER BY " + orderBySql
        Return _db.CreateCommand(cmdText)
    End Function

    ''' <summary>
    ''' Looks up one row by its key through a parameter rather than text; returns Nothing when no
    ''' row matches.
    ''' </summary>
    Public Overridable Function GetByPrimaryKey(ByVal currentDatabaseVersion As String) As tblUpdateRow
        Dim whereSql As String = "[CurrentDatabaseVersion]=" + _db.CreateSqlParameterName(CurrentDatabaseVersionColumnName)
        Dim cmd As IDbCommand = CreateGetCommand(whereSql, Nothing)
        ' The parameter is added under the same column name used to build the placeholder, which
        ' ties the value to that placeholder.
        AddParameter(cmd, CurrentDatabaseVersionColumnName, currentDatabaseVersion)
        Dim rows As tblUpdateRow() = MapRecords(cmd)
        If 0 = rows.Length Then
            Return Nothing
        Else
            Return rows(0)
        End If
    End Function

    ''' <summary>
    ''' Inserts all three columns from the row object; nothing is returned, so failures surface only
    ''' as exceptions from ExecuteNonQuery.
    ''' </summary>
    Public Overridable Sub Insert(ByVal value As tblUpdateRow)
        Dim cmdText As String = "INSERT INTO [dbo].[tblUpdate] " + _
            "([CurrentDatabaseVersion], [ApplicationUpdateFileVersion], [ApplicationUpdateFile]) " + _
            "VALUES (" + _db.CreateSqlParameterName(CurrentDatabaseVersionColumnName) + ", " + _db.CreateSqlParameterName(ApplicationUpdateFileVersionColumnName) + ", " + _db.CreateSqlParameterName(ApplicationUpdateFileColumnName) + ")"
        Dim cmd As IDbCommand = _db.CreateCommand(cmdText)
        AddParameter(cmd, CurrentDatabaseVersionColumnName, value.CurrentDatabaseVersion)
        AddParameter(cmd, ApplicationUpdateFileVersionColumnName, value.ApplicationUpdateFileVersion)
        ' Sent as DbType.Binary; when the row holds no file the value passed is Nothing.
        AddParameter(cmd, ApplicationUpdateFileColumnName, value.ApplicationUpdateFile)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Rewrites the two non-key columns of the row whose key equals value.CurrentDatabaseVersion
    ''' and returns True when at least one row was affected; the key itself cannot be changed here
    ''' because it only appears in WHERE.
    ''' </summary>
    Public Overridable Function Update(ByVal value As tblUpdateRow) As Boolean
        Dim cmdText As String = "UPDATE [dbo].[tblUpdate] SET [ApplicationUpdateFileVersion]=" + _db.CreateSqlParameterName(ApplicationUpdateFileVersionColumnName) + ", " + "[ApplicationUpdateFile]=" + _db.CreateSqlParameterName(ApplicationUpdateFileColumnName) + " WHERE " + "[CurrentDatabaseVersion]=" + _db.CreateSqlParameterName(CurrentDatabaseVersionColumnName)
        Dim cmd As IDbCommand = _db.CreateCommand(cmdText)
        ' Parameters are added in the same order their placeholders appear in the statement text:
        ' the two SET columns first, then the key.
        AddParameter(cmd, ApplicationUpdateFileVersionColumnName, value.ApplicationUpdateFileVersion)
        AddParameter(cmd, ApplicationUpdateFileColumnName, value.ApplicationUpdateFile)
        AddParameter(cmd, CurrentDatabaseVersionColumnName, value.CurrentDatabaseVersion)
        Return (0 <> cmd.ExecuteNonQuery())
    End Function

    ''' <summary>
    ''' Convenience overload that accepts changes on each processed row.
    ''' </summary>
    Public Sub Update(ByVal table As DataTable)
        Update(table, True)
    End Sub

    ''' <summary>
    ''' Pushes each Added, Modified or Deleted DataRow to the database one statement at a time;
    ''' Unchanged and Detached rows fall through the Select Case untouched.
    ''' </summary>
    Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        Dim rows As DataRowCollection = table.Rows
        ' Walks from the last row down because AcceptChanges on a deleted row removes it from
        ' table.Rows, which would shift the indexes of rows still to be visited in a forward loop.
        For i As Integer = rows.Count - 1 To 0 Step -1
            Dim row As DataRow = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    Insert(MapRow(row))
                    If acceptChanges Then row.AcceptChanges()
                Case DataRowState.Deleted
                    ' A deleted row's current values cannot be read, so the deletion is undone
                    ' first to make the key readable again.
                    row.RejectChanges()
                    Try
                        DeleteByPrimaryKey(CStr(row(CurrentDatabaseVersionColumnName)))
                    Finally
                        ' Runs even if the database delete throws, so the row is always marked
                        ' Deleted again before the exception propagates.
                        row.Delete()
                    End Try
                    ' For a Deleted row, AcceptChanges removes it from the table; without
                    ' acceptChanges it stays in the Deleted state.
                    If acceptChanges Then row.AcceptChanges()
                Case DataRowState.Modified
                    Update(MapRow(row))
                    If acceptChanges Then row.AcceptChanges()
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Deletes by the key taken from the row object; other properties are ignored.
    ''' </summary>
    Public Function Delete(ByVal value As tblUpdateRow) As Boolean
        Return DeleteByPrimaryKey(value.CurrentDatabaseVersion)
    End Function

    ''' <summary>
    ''' Returns True when the keyed delete removed one or more rows, and False when the key was not
    ''' found.
    ''' </summary>
    Public Overridable Function DeleteByPrimaryKey(ByVal currentDatabaseVersion As String) As Boolean
        Dim whereSql As String = "[CurrentDatabaseVersion]=" + _db.CreateSqlParameterName(CurrentDatabaseVersionColumnName)
        Dim cmd As IDbCommand = CreateDeleteCommand(whereSql)
        AddParameter(cmd, CurrentDatabaseVersionColumnName, currentDatabaseVersion)
        Return (0 < cmd.ExecuteNonQuery)
    End Function

    ''' <summary>
    ''' Runs DELETE with whereSql inserted verbatim and returns the number of rows removed.
    ''' </summary>
    Public Function Delete(ByVal whereSql As String) As Integer
        Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
    End Function

    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim cmdText As String = "DELETE FROM [dbo].[tblUpdate]"
        If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then cmdText += " WHERE " + whereSql
        Return _db.CreateCommand(cmdText)
    End Function

    ''' <summary>
    ''' An empty string makes CreateDeleteCommand omit WHERE, so every row of the table is deleted
    ''' and the count returned.
    ''' </summary>
    Public Function DeleteAll() As Integer
        Return Delete("")
    End Function

    ''' <summary>
    ''' Opens a reader on the command and maps all its rows, disposing the reader afterwards.
    ''' </summary>
    Protected Function MapRecords(ByVal command As IDbCommand) As tblUpdateRow()
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecords(reader)
        End Using
    End Function

    ''' <summary>
    ''' Passes -1, so no total is counted; with Integer.MaxValue as length, every row is read
    ''' anyway.
    ''' </summary>
    Protected Function MapRecords(ByVal reader As IDataReader) As tblUpdateRow()
        Dim totalRecordCount As Integer = -1
        Return MapRecords(reader, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Copies a window of reader rows into tblUpdateRow objects. Example: startIndex 2, length 3,
    ''' 10 rows, totalRecordCount 0: index starts at -2, rows 1 and 2 reach -1 and 0 and are
    ''' skipped, rows 3 to 5 reach 1 to 3 and are mapped, and the loop keeps reading to row 10 so
    ''' index ends at 8 and the total becomes 8 + 2 = 10. With -1 instead, reading stops at row 5
    ''' and the total comes back as -1.
    ''' </summary>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblUpdateRow()
        If startIndex < 0 Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        If length < 0 Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        ' Ordinals are looked up once by name, so the reader's column order does not matter here,
        ' but a missing column throws before any row is read.
        Dim currentDatabaseVersionColumnIndex As Integer = reader.GetOrdinal(CurrentDatabaseVersionColumnName)
        Dim applicationUpdateFileVersionColumnIndex As Integer = reader.GetOrdinal(ApplicationUpdateFileVersionColumnName)
        Dim applicationUpdateFileColumnIndex As Integer = reader.GetOrdinal(ApplicationUpdateFileColumnName)
        Dim rows As New ArrayList()
        ' index counts rows relative to the window start; it becomes positive only once startIndex
        ' rows have been passed.
        Dim index As Integer = -startIndex
        Do While reader.Read()
            index += 1
            ' A length of 0 maps nothing, and since index never equals 0 inside this branch, the
            ' loop reads to the end of the results.
            If index > 0 And index <= length Then
                Dim c As New tblUpdateRow()
                rows.Add(c)
                ' The key is read without a DBNull check, unlike the two columns below it.
                c.CurrentDatabaseVersion = Convert.ToString(reader.GetValue(currentDatabaseVersionColumnIndex))
                If Not reader.IsDBNull(applicationUpdateFileVersionColumnIndex) Then c.ApplicationUpdateFileVersion = Convert.ToString(reader.GetValue(applicationUpdateFileVersionColumnIndex))
                If Not reader.IsDBNull(applicationUpdateFileColumnIndex) Then c.ApplicationUpdateFile = CType(reader.GetValue(applicationUpdateFileColumnIndex), Byte())
                ' When no count was requested, reading stops once the window is full.
                If index = length And 0 <> totalRecordCount Then Exit Do
            End If
        Loop
        ' Only an incoming 0 turns into a real count; index + startIndex equals the number of rows
        ' read, which is every row because the early exit was skipped.
        If 0 = totalRecordCount Then
            totalRecordCount = index + startIndex
        Else
            totalRecordCount = -1
        End If
        ' ToArray with the element type produces a typed tblUpdateRow array, which is empty rather
        ' than Nothing when no rows were mapped.
        Return CType(rows.ToArray(GetType(tblUpdateRow)), tblUpdateRow())
    End Function

    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecordsToDataTable(reader)
        End Using
    End Function

    ''' <summary>
    ''' Passes 0, so this overload also computes the full count, which is then discarded.
    ''' </summary>
    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        Dim totalRecordCount As Integer = 0
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Same windowing and count rules as MapRecords, but it loads raw values into a DataTable from
    ''' CreateDataTable.
    ''' </summary>
    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        If startIndex < 0 Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        If length < 0 Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        Dim totalColumnCount As Integer = reader.FieldCount
        Dim index As Integer = -startIndex
        Dim table As DataTable = CreateDataTable()
        table.BeginLoadData()
        ' One buffer sized from FieldCount is reused for every row; LoadDataRow copies the values
        ' into the table, so reuse is harmless.
        Dim values(totalColumnCount - 1) As Object
        Do While reader.Read()
            index += 1
            If index > 0 And index <= length Then
                reader.GetValues(values)
                ' Values are matched to columns by position, so SELECT * must return columns in
                ' the order CreateDataTable defines them; True leaves each loaded row Unchanged,
                ' so Update(table) ignores it until it is edited.
                table.LoadDataRow(values, True)
                If index = length And 0 <> totalRecordCount Then Exit Do
            End If
        Loop
        table.EndLoadData()
        If 0 = totalRecordCount Then
            totalRecordCount = index + startIndex
        Else
            totalRecordCount = -1
        End If
        Return table
    End Function

    ''' <summary>
    ''' Converts a DataRow back into a row object for Insert and Update, reading the columns by name
    ''' from the row's own table.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblUpdateRow
        Dim dataValue As tblUpdateRow = New tblUpdateRow()
        Dim c As DataColumn
        Dim cc As DataColumnCollection = row.Table.Columns
        c = cc(CurrentDatabaseVersionColumnName)
        ' A null cell leaves the property at Nothing instead of attempting a cast.
        If Not row.IsNull(c) Then dataValue.CurrentDatabaseVersion = CType(row(c), String)
        c = cc(ApplicationUpdateFileVersionColumnName)
        If Not row.IsNull(c) Then dataValue.ApplicationUpdateFileVersion = CType(row(c), String)
        c = cc(ApplicationUpdateFileColumnName)
        If Not row.IsNull(c) Then dataValue.ApplicationUpdateFile = CType(row(c), Byte())
        Return dataValue
    End Function

    ''' <summary>
    ''' Defines the DataTable schema; MaxLength and AllowDBNull are enforced by the DataTable when
    ''' values are loaded or edited, before any database call.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        ' The following table may be used to define 
        ' the schema to be used while creating 
        ' DataTables in the CreateDataTable method
        Dim schemaTable As New DataTable()
        schemaTable.TableName = "tblUpdate"

        Dim c As DataColumn
        c = schemaTable.Columns.Add(CurrentDatabaseVersionColumnName, GetType(System.String))
        ' A CurrentDatabaseVersion longer than 50 characters is rejected by the DataTable.
        c.MaxLength = 50
        c.AllowDBNull = False
        c = schemaTable.Columns.Add(ApplicationUpdateFileVersionColumnName, GetType(System.String))
        c.MaxLength = 10
        c = schemaTable.Columns.Add(ApplicationUpdateFileColumnName, GetType(System.Byte()))
        Return schemaTable
    End Function

    ''' <summary>
    ''' Chooses the DbType from the column name and adds the parameter through ITSDB; the two text
    ''' columns use AnsiString and the file uses Binary.
    ''' </summary>
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
        Dim p As IDbDataParameter
        Select Case paramName
            Case CurrentDatabaseVersionColumnName
                p = _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
            Case ApplicationUpdateFileVersionColumnName
                p = _db.AddParameter(cmd, paramName, DbType.AnsiString, value)
            Case ApplicationUpdateFileColumnName
                p = _db.AddParameter(cmd, paramName, DbType.Binary, value)
            Case Else
                ' Any name other than the three column constants throws, which catches misspelled
                ' parameter names at the call site.
                Throw New ArgumentException("Unknown parameter name (" + paramName + ").")
        End Select
        Return p
    End Function

End Class

''' <summary>
''' The Friend constructor lets only code in this assembly create the collection.
''' </summary>
Public Class tblUpdateCollection
    Inherits tblUpdateCollection_Base

    ' Constructors
    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub

End Class

''' <summary>
''' Holds one [dbo].[tblTruck] record: a text key, a description and a Decimal rate.
''' </summary>
Public MustInherit Class tblTruckRow_Base
    ' Fields
    Private _truckNum As String
    Private _truckDescription As String
    ''' <summary>
    ''' A Decimal field, so an unset or null-cell rate reads as 0 rather than Nothing.
    ''' </summary>
    Private _rate As Decimal

    ' Properties
    Public Property TruckNum() As String
        Get
            Return _truckNum
        End Get
        Set(ByVal Value As String)
            _truckNum = Value
        End Set
    End Property

    Public Property TruckDescription() As String
        Get
            Return _truckDescription
        End Get
        Set(ByVal Value As String)
            _truckDescription = Value
        End Set
    End Property

    Public Property Rate() As Decimal
        Get
            Return _rate
        End Get
        Set(ByVal Value As Decimal)
            _rate = Value
        End Set
    End Property

    ' Methods
    Public Overrides Function ToString() As String
        ' Unlike the update row's text, all three values appear here, including Rate formatted by
        ' StringBuilder.Append.
        Dim s As New System.Text.StringBuilder(Me.GetType().Name)
        s.Append(":")
        s.Append("  TruckNum=")
        s.Append(TruckNum)
        s.Append("  TruckDescription=")
        s.Append(TruckDescription)
        s.Append("  Rate=")
        s.Append(Rate)
        Return s.ToString()
    End Function
End Class

''' <summary>
''' Concrete truck row with no added members; the truck collection creates and returns this type.
''' </summary>
Public Class tblTruckRow
    Inherits tblTruckRow_Base

End Class

''' <summary>
''' Data access for [dbo].[tblTruck], keyed by TruckNum, built the same way as the update collection
''' but with Unicode text and currency parameters.
''' </summary>
Public MustInherit Class tblTruckCollection_Base

    ' Constants
    Public Const TruckNumColumnName As String = "TruckNum"
    Public Const TruckDescriptionColumnName As String = "TruckDescription"
    ''' <summary>
    ''' Used for reader lookups, DataTable columns and parameter names, while the SQL texts spell
    ''' out [Rate] by hand.
    ''' </summary>
    Public Const RateColumnName As String = "Rate"

    ' Fields
    Private _db As ITSDB

    ' Constructors
    Public Sub New(ByVal db As ITSDB)
        ' Stores the ITSDB instance that every truck command is created and executed through.
        _db = db
    End Sub

    ' Properties
    Protected ReadOnly Property Database() As ITSDB
        Get
            Return _db
        End Get
    End Property

    ' Methods
    Public Overridable Function GetAll() As tblTruckRow()
        ' Every truck row, unfiltered and unordered, as an array.
        Return MapRecords(CreateGetAllCommand)
    End Function

    Public Overridable Function GetAllAsDataTable() As DataTable
        Return MapRecordsToDataTable(CreateGetAllCommand)
    End Function

    Protected Overridable Function CreateGetAllCommand() As IDbCommand
        Return CreateGetCommand(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' First truck matching whereSql, or Nothing when none matches.
    ''' </summary>
    Public Function GetRow(ByVal whereSql As String) As tblTruckRow
        Dim matches As tblTruckRow()
        Dim totalRecordCount As Integer = -1
        ' Start 0 and length 1 with a count of -1 stop the reader after the first row.
        matches = GetAsArray(whereSql, Nothing, 0, 1, totalRecordCount)
        If 0 = matches.Length Then
            Return Nothing
        Else
            Return matches(0)
        End If
    End Function

    Public Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String) As tblTruckRow()
        Dim totalRecordCount As Integer = -1
        Return GetAsArray(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Paged truck read; totalRecordCount is 0 on entry to request the total and -1 afterwards
    ''' otherwise.
    ''' </summary>
    Public Overridable Function GetAsArray(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblTruckRow()
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecords(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    Public Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String) As DataTable
        Dim totalRecordCount As Integer = -1
        Return GetAsDataTable(whereSql, orderBySql, 0, Integer.MaxValue, totalRecordCount)
    End Function

    Public Overridable Function GetAsDataTable(ByVal whereSql As String, ByVal orderBySql As String, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(CreateGetCommand(whereSql, orderBySql))
            Return MapRecordsToDataTable(reader, startIndex, length, totalRecordCount)
        End Using
    End Function

    Protected Overridable Function CreateGetCommand(ByVal whereSql As String, ByVal orderBySql As String) As IDbCommand
        ' whereSql and orderBySql are appended as given; Nothing or an empty string drops the
        ' clause.
        Dim cmdText As String = "SELECT * FROM [dbo].[tblTruck]"
        If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then cmdText += " WHERE " + whereSql
        If Not orderBySql Is Nothing AndAlso 0 < orderBySql.Length Then cmdText += " ORDER BY " + orderBySql
        Return _db.CreateCommand(cmdText)
    End Function

    ''' <summary>
    ''' Parameterized lookup by TruckNum; an unknown key yields Nothing.
    ''' </summary>
    Public Overridable Function GetByPrimaryKey(ByVal truckNum As String) As tblTruckRow
        Dim whereSql As String = "[TruckNum]=" + _db.CreateSqlParameterName(TruckNumColumnName)
        Dim cmd As IDbCommand = CreateGetCommand(whereSql, Nothing)
        AddParameter(cmd, TruckNumColumnName, truckNum)
        Dim rows As tblTruckRow() = MapRecords(cmd)
        If 0 = rows.Length Then
            Return Nothing
        Else
            Return rows(0)
        End If
    End Function

    ''' <summary>
    ''' Writes a new truck row; Rate goes out as a Currency parameter.
    ''' </summary>
    Public Overridable Sub Insert(ByVal value As tblTruckRow)
        Dim cmdText As String = "INSERT INTO [dbo].[tblTruck] " + _
            "([TruckNum], [TruckDescription], [Rate]) " + _
            "VALUES (" + _db.CreateSqlParameterName(TruckNumColumnName) + ", " + _db.CreateSqlParameterName(TruckDescriptionColumnName) + ", " + _db.CreateSqlParameterName(RateColumnName) + ")"
        Dim cmd As IDbCommand = _db.CreateCommand(cmdText)
        AddParameter(cmd, TruckNumColumnName, value.TruckNum)
        AddParameter(cmd, TruckDescriptionColumnName, value.TruckDescription)
        ' Rate is a Decimal, so a row whose rate was never set inserts 0.
        AddParameter(cmd, RateColumnName, value.Rate)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Updates description and rate for the row with value.TruckNum and returns False when no row
    ''' has that key.
    ''' </summary>
    Public Overridable Function Update(ByVal value As tblTruckRow) As Boolean
        Dim cmdText As String = "UPDATE [dbo].[tblTruck] SET [TruckDescription]=" + _db.CreateSqlParameterName(TruckDescriptionColumnName) + ", " + "[Rate]=" + _db.CreateSqlParameterName(RateColumnName) + " WHERE " + "[TruckNum]=" + _db.CreateSqlParameterName(TruckNumColumnName)
        Dim cmd As IDbCommand = _db.CreateCommand(cmdText)
        AddParameter(cmd, TruckDescriptionColumnName, value.TruckDescription)
        AddParameter(cmd, RateColumnName, value.Rate)
        AddParameter(cmd, TruckNumColumnName, value.TruckNum)
        ' Any nonzero affected count, not just 1, gives True.
        Return (0 <> cmd.ExecuteNonQuery())
    End Function

    Public Sub Update(ByVal table As DataTable)
        Update(table, True)
    End Sub

    ''' <summary>
    ''' Same write-back rules as the update collection: backward walk, Unchanged rows skipped, each
    ''' change sent as its own statement.
    ''' </summary>
    Public Overridable Sub Update(ByVal table As DataTable, ByVal acceptChanges As Boolean)
        Dim rows As DataRowCollection = table.Rows
        For i As Integer = rows.Count - 1 To 0 Step -1
            Dim row As DataRow = rows(i)
            Select Case row.RowState
                Case DataRowState.Added
                    Insert(MapRow(row))
                    If acceptChanges Then row.AcceptChanges()
                Case DataRowState.Deleted
                    ' Restores the original values so TruckNum can be read from a row marked
                    ' Deleted.
                    row.RejectChanges()
                    Try
                        ' CStr on the restored cell; the schema forbids a null TruckNum, so a key
                        ' is present.
                        DeleteByPrimaryKey(CStr(row(TruckNumColumnName)))
                    Finally
                        row.Delete()
                    End Try
                    ' With acceptChanges, the deleted row leaves table.Rows, which the backward
                    ' loop tolerates.
                    If acceptChanges Then row.AcceptChanges()
                Case DataRowState.Modified
                    Update(MapRow(row))
                    If acceptChanges Then row.AcceptChanges()
            End Select
        Next
    End Sub

    Public Function Delete(ByVal value As tblTruckRow) As Boolean
        Return DeleteByPrimaryKey(value.TruckNum)
    End Function

    ''' <summary>
    ''' True only if at least one row with the given TruckNum was removed.
    ''' </summary>
    Public Overridable Function DeleteByPrimaryKey(ByVal truckNum As String) As Boolean
        Dim whereSql As String = "[TruckNum]=" + _db.CreateSqlParameterName(TruckNumColumnName)
        Dim cmd As IDbCommand = CreateDeleteCommand(whereSql)
        AddParameter(cmd, TruckNumColumnName, truckNum)
        Return (0 < cmd.ExecuteNonQuery)
    End Function

    ''' <summary>
    ''' Deletes rows matching the raw whereSql text and returns how many were removed; Nothing or an
    ''' empty string deletes all rows.
    ''' </summary>
    Public Function Delete(ByVal whereSql As String) As Integer
        Return CreateDeleteCommand(whereSql).ExecuteNonQuery()
    End Function

    Protected Overridable Function CreateDeleteCommand(ByVal whereSql As String) As IDbCommand
        Dim cmdText As String = "DELETE FROM [dbo].[tblTruck]"
        If Not whereSql Is Nothing AndAlso 0 < whereSql.Length Then cmdText += " WHERE " + whereSql
        Return _db.CreateCommand(cmdText)
    End Function

    ''' <summary>
    ''' Removes every truck row by passing an empty filter.
    ''' </summary>
    Public Function DeleteAll() As Integer
        Return Delete("")
    End Function

    Protected Function MapRecords(ByVal command As IDbCommand) As tblTruckRow()
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecords(reader)
        End Using
    End Function

    Protected Function MapRecords(ByVal reader As IDataReader) As tblTruckRow()
        Dim totalRecordCount As Integer = -1
        Return MapRecords(reader, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Windowed mapping into tblTruckRow. Example: startIndex 5 over 3 rows with totalRecordCount
    ''' 0: index goes -4, -3, -2, nothing is mapped, an empty array is returned, and the total
    ''' becomes -2 + 5 = 3.
    ''' </summary>
    Protected Overridable Function MapRecords(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As tblTruckRow()
        If startIndex < 0 Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        If length < 0 Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        Dim truckNumColumnIndex As Integer = reader.GetOrdinal(TruckNumColumnName)
        Dim truckDescriptionColumnIndex As Integer = reader.GetOrdinal(TruckDescriptionColumnName)
        Dim rateColumnIndex As Integer = reader.GetOrdinal(RateColumnName)
        Dim rows As New ArrayList()
        Dim index As Integer = -startIndex
        Do While reader.Read()
            index += 1
            If index > 0 And index <= length Then
                Dim c As New tblTruckRow()
                rows.Add(c)
                ' All three columns are converted without DBNull checks; CreateDataTable marks
                ' each one non-nullable.
                c.TruckNum = Convert.ToString(reader.GetValue(truckNumColumnIndex))
                c.TruckDescription = Convert.ToString(reader.GetValue(truckDescriptionColumnIndex))
                c.Rate = Convert.ToDecimal(reader.GetValue(rateColumnIndex))
                ' Ends the read once length rows are mapped, unless a total was requested with 0.
                If index = length And 0 <> totalRecordCount Then Exit Do
            End If
        Loop
        If 0 = totalRecordCount Then
            totalRecordCount = index + startIndex
        Else
            totalRecordCount = -1
        End If
        ' Returns a typed array; an empty window gives a zero-length array.
        Return CType(rows.ToArray(GetType(tblTruckRow)), tblTruckRow())
    End Function

    Protected Function MapRecordsToDataTable(ByVal command As IDbCommand) As DataTable
        Using reader As IDataReader = _db.ExecuteReader(command)
            Return MapRecordsToDataTable(reader)
        End Using
    End Function

    Protected Function MapRecordsToDataTable(ByVal reader As IDataReader) As DataTable
        ' 0 requests the count; with 4 rows, index ends at 4 and the discarded total is 4.
        Dim totalRecordCount As Integer = 0
        Return MapRecordsToDataTable(reader, 0, Integer.MaxValue, totalRecordCount)
    End Function

    ''' <summary>
    ''' Loads the window of reader values into a tblTruck DataTable under the same count protocol as
    ''' MapRecords.
    ''' </summary>
    Protected Overridable Function MapRecordsToDataTable(ByVal reader As IDataReader, ByVal startIndex As Integer, ByVal length As Integer, ByRef totalRecordCount As Integer) As DataTable
        If startIndex < 0 Then Throw New ArgumentOutOfRangeException("startIndex", startIndex, "StartIndex cannot be less than zero.")
        If length < 0 Then Throw New ArgumentOutOfRangeException("length", length, "Length cannot be less than zero.")
        Dim totalColumnCount As Integer = reader.FieldCount
        Dim index As Integer = -startIndex
        Dim table As DataTable = CreateDataTable()
        table.BeginLoadData()
        Dim values(totalColumnCount - 1) As Object
        Do While reader.Read()
            index += 1
            If index > 0 And index <= length Then
                reader.GetValues(values)
                ' Positional load: the third reader column must be the Rate value.
                table.LoadDataRow(values, True)
                If index = length And 0 <> totalRecordCount Then Exit Do
            End If
        Loop
        table.EndLoadData()
        If 0 = totalRecordCount Then
            totalRecordCount = index + startIndex
        Else
            totalRecordCount = -1
        End If
        Return table
    End Function

    ''' <summary>
    ''' Builds a truck row from a DataRow; null cells keep the property defaults, Nothing for text
    ''' and 0 for Rate.
    ''' </summary>
    Protected Overridable Function MapRow(ByVal row As DataRow) As tblTruckRow
        Dim dataValue As tblTruckRow = New tblTruckRow()
        Dim c As DataColumn
        Dim cc As DataColumnCollection = row.Table.Columns
        c = cc(TruckNumColumnName)
        If Not row.IsNull(c) Then dataValue.TruckNum = CType(row(c), String)
        c = cc(TruckDescriptionColumnName)
        If Not row.IsNull(c) Then dataValue.TruckDescription = CType(row(c), String)
        c = cc(RateColumnName)
        ' Casts the cell to Decimal; the schema types Rate as Decimal, so values loaded through
        ' this table already have that type.
        If Not row.IsNull(c) Then dataValue.Rate = CType(row(c), Decimal)
        Return dataValue
    End Function

    ''' <summary>
    ''' Schema for truck DataTables; all three columns reject nulls, so a new DataRow must get every
    ''' value before it is added.
    ''' </summary>
    Protected Overridable Function CreateDataTable() As DataTable
        ' The following table may be used to define 
        ' the schema to be used while creating 
        ' DataTables in the CreateDataTable method
        Dim schemaTable As New DataTable()
        schemaTable.TableName = "tblTruck"

        Dim c As DataColumn
        c = schemaTable.Columns.Add(TruckNumColumnName, GetType(System.String))
        ' TruckNum is limited to 4 characters; a longer value is rejected when set in the
        ' DataTable.
        c.MaxLength = 4
        c.AllowDBNull = False
        c = schemaTable.Columns.Add(TruckDescriptionColumnName, GetType(System.String))
        c.MaxLength = 100
        c.AllowDBNull = False
        c = schemaTable.Columns.Add(RateColumnName, GetType(System.Decimal))
        c.AllowDBNull = False
        Return schemaTable
    End Function

    ''' <summary>
    ''' Maps each truck column name to its DbType; any other name throws ArgumentException.
    ''' </summary>
    Protected Overridable Function AddParameter(ByVal cmd As IDbCommand, ByVal paramName As String, ByVal value As Object) As IDbDataParameter
        Dim p As IDbDataParameter
        Select Case paramName
            Case TruckNumColumnName
                p = _db.AddParameter(cmd, paramName, DbType.String, value)
            Case TruckDescriptionColumnName
                p = _db.AddParameter(cmd, paramName, DbType.String, value)
            Case RateColumnName
                ' Rate is sent as DbType.Currency rather than a general decimal type.
                p = _db.AddParameter(cmd, paramName, DbType.Currency, value)
            Case Else
                Throw New ArgumentException("Unknown parameter name (" + paramName + ").")
        End Select
        Return p
    End Function

End Class

''' <summary>
''' Concrete truck collection; its Friend constructor limits creation to this assembly.
''' </summary>
Public Class tblTruckCollection
    Inherits tblTruckCollection_Base

    ' Constructors
    Friend Sub New(ByVal db As ITSDB)
        MyBase.New(db)
    End Sub

End Class
