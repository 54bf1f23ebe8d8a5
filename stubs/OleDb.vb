' REPLACEMENT: stands in for the four System.Data.OleDb classes that NSTLOADR's database storage
' names (OleDbConnection, OleDbCommand, OleDbDataReader, OleDbTransaction). The OLE DB provider for
' Oracle (MSDAORA) and an Oracle server can't be had here: the work is handed on to MySqlConnector
' and a MariaDB server in sql_mode=ORACLE (stubs/oracle-dsn-setup makes the dsn's database, user,
' the dictionary views and TO_DATE). Only the members that FrmMain calls. Built into NSTLOADR as
' the namespace NSTLOADR.OleDb, which the code's "OleDb." names reach before System.Data.OleDb.
' The dsn of the connection string is the database; the server comes from the appSettings entry
' "OleDbServer" of NSTLOADR.exe.config.
Imports MySqlConnector

Namespace OleDb
    Public Class OleDbConnection
        Friend ReadOnly Inner As New MySqlConnection

        ''' <summary>Takes "Provider=...; Data Source=dsn; User ID=u; Password=p".</summary>
        Public WriteOnly Property ConnectionString As String
            Set(ByVal value As String)
                Dim oledb As New System.Data.Common.DbConnectionStringBuilder
                oledb.ConnectionString = value
                Dim b As New MySqlConnectionStringBuilder
                b.Server = System.Configuration.ConfigurationManager.AppSettings("OleDbServer")
                b.Database = oledb("Data Source")
                b.UserID = oledb("User ID")
                b.Password = oledb("Password")
                Inner.ConnectionString = b.ConnectionString
            End Set
        End Property

        Public Sub Open()
            Inner.Open()
            Using c As New MySqlCommand("SET SESSION sql_mode = 'ORACLE'", Inner)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Inner.BeginTransaction())
        End Function
    End Class

    Public Class OleDbTransaction
        Friend ReadOnly Inner As MySqlTransaction

        Friend Sub New(ByVal inner As MySqlTransaction)
            Me.Inner = inner
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly inner As New MySqlCommand

        Public WriteOnly Property Connection As OleDbConnection
            Set(ByVal value As OleDbConnection)
                inner.Connection = value.Inner
            End Set
        End Property

        Public WriteOnly Property Transaction As OleDbTransaction
            Set(ByVal value As OleDbTransaction)
                inner.Transaction = value.Inner
            End Set
        End Property

        Public Property CommandText As String
            Get
                Return inner.CommandText
            End Get
            Set(ByVal value As String)
                inner.CommandText = value
            End Set
        End Property

        Public Function ExecuteScalar() As Object
            Return inner.ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(inner.ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly inner As MySqlDataReader

        Friend Sub New(ByVal inner As MySqlDataReader)
            Me.inner = inner
        End Sub

        Public Function Read() As Boolean
            Return inner.Read()
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return inner.FieldCount
            End Get
        End Property

        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return inner.IsDBNull(i)
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return inner.GetValue(i)
        End Function

        Public Sub Close()
            inner.Close()
        End Sub
    End Class
End Namespace
