''' <summary>
''' The database object the collections work against. It uses the caller's open connection and
''' holds one transaction: Begin/Commit/Rollback nest, only the outermost Commit commits, and a
''' Rollback at any depth rolls back the whole transaction.
''' </summary>
Public Class ITSDB
    ''' <summary>
    ''' The connection belongs to the caller: this class never opens or closes it, and every command
    ''' and transaction it creates runs on it, so it must be open before BeginTransaction or any
    ''' command runs.
    ''' </summary>
    Private _connection As SqlClient.SqlConnection
    Private _transaction As SqlClient.SqlTransaction
    ''' <summary>
    ''' Counts Begin calls not yet matched by a Commit; 0 means no transaction of this object is
    ''' open.
    ''' </summary>
    Private _depth As Integer

    Public Sub New(ByVal connection As SqlClient.SqlConnection)
        _connection = connection
    End Sub

    ' A transaction handed in from outside is finished by its owner; once it is (Connection
    ' is Nothing) commands no longer join it.
    Public Property Transaction() As SqlClient.SqlTransaction
        Get
            Return _transaction
        End Get
        Set(ByVal value As SqlClient.SqlTransaction)
            _transaction = value
        End Set
    End Property

    Public Function CreateCommand(ByVal sql As String) As IDbCommand
        Dim cmd As New SqlClient.SqlCommand(sql, _connection)
        ' A command joins the held transaction only while it is still live. After Commit or
        ' Rollback, a SqlTransaction's Connection is Nothing, so later commands run on their own
        ' instead of failing against a finished transaction.
        If Not _transaction Is Nothing AndAlso Not _transaction.Connection Is Nothing Then cmd.Transaction = _transaction
        Return cmd
    End Function

    Public Function ExecuteReader(ByVal cmd As IDbCommand) As IDataReader
        Return cmd.ExecuteReader()
    End Function

    Public Function CreateSqlParameterName(ByVal name As String) As String
        Return "@" & name
    End Function

    Public Function AddParameter(ByVal cmd As IDbCommand, ByVal name As String, ByVal type As DbType, ByVal value As Object) As IDbDataParameter
        Dim p As IDbDataParameter = cmd.CreateParameter()
        p.ParameterName = CreateSqlParameterName(name)
        p.DbType = type
        ' Nothing is sent as DBNull.Value, so a missing value reaches the database as SQL NULL.
        If value Is Nothing Then value = DBNull.Value
        p.Value = value
        cmd.Parameters.Add(p)
        Return p
    End Function

    ' Puts the key the database gave an inserted row into its DataRow, past the key column's ReadOnly.
    Friend Shared Sub SetInsertedKey(ByVal row As DataRow, ByVal keyColumnName As String, ByVal key As Integer)
        Dim keyColumn As DataColumn = row.Table.Columns(keyColumnName)
        ' The old ReadOnly setting is kept and restored in the Finally block, so the column is put
        ' back even if the assignment throws.
        Dim wasReadOnly As Boolean = keyColumn.ReadOnly
        keyColumn.ReadOnly = False
        Try
            row(keyColumn) = key
        Finally
            keyColumn.ReadOnly = wasReadOnly
        End Try
    End Sub

    Public Sub BeginTransaction()
        ' Only the outermost Begin starts a SqlTransaction; inner calls just raise the depth.
        If _depth = 0 Then _transaction = _connection.BeginTransaction()
        _depth += 1
    End Sub

    Public Sub CommitTransaction()
        ' A Commit with nothing open is ignored.
        If _depth = 0 Then Return
        _depth -= 1
        ' For example, Begin, Begin, Commit leaves the depth at 1 and commits nothing; the second
        ' Commit brings it to 0 and commits.
        If _depth = 0 Then _transaction.Commit()
    End Sub

    Public Sub RollbackTransaction()
        If _depth = 0 Then Return
        ' The depth is cleared before the rollback, so the outer levels' later Commit or Rollback
        ' calls return early. It stays 0 even if Rollback throws.
        _depth = 0
        _transaction.Rollback()
    End Sub

    ''' <summary>
    ''' Each read of a collection property builds a new collection around this object, so all of
    ''' them share its connection and transaction; two reads give two separate objects.
    ''' </summary>
    Public ReadOnly Property tblBidCollection() As tblBidCollection
        Get
            Return New tblBidCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblBid_DetailCollection() As tblBid_DetailCollection
        Get
            Return New tblBid_DetailCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblConfigCollection() As tblConfigCollection
        Get
            Return New tblConfigCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblCustCollection() As tblCustCollection
        Get
            Return New tblCustCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblDriverCollection() As tblDriverCollection
        Get
            Return New tblDriverCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblGLAccountsCollection() As tblGLAccountsCollection
        Get
            Return New tblGLAccountsCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblGLJournalEntriesCollection() As tblGLJournalEntriesCollection
        Get
            Return New tblGLJournalEntriesCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblInvPaymentCollection() As tblInvPaymentCollection
        Get
            Return New tblInvPaymentCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblInvoiceCollection() As tblInvoiceCollection
        Get
            Return New tblInvoiceCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblMaterialCollection() As tblMaterialCollection
        Get
            Return New tblMaterialCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblPitCollection() As tblPitCollection
        Get
            Return New tblPitCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblReceiptCollection() As tblReceiptCollection
        Get
            Return New tblReceiptCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblTicketCollection() As tblTicketCollection
        Get
            Return New tblTicketCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblTruckCollection() As tblTruckCollection
        Get
            Return New tblTruckCollection(Me)
        End Get
    End Property

    Public ReadOnly Property tblUpdateCollection() As tblUpdateCollection
        Get
            Return New tblUpdateCollection(Me)
        End Get
    End Property
End Class
