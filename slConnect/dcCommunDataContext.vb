''' <summary>
''' The shared tables of the database, through LINQ to SQL. The database is MariaDB, opened
''' through MySqlConnector in sql_mode MSSQL, so that it takes the bracket-quoted SQL the
''' provider writes.
''' </summary>
Public Class dcCommunDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' The connection is kept so that Dispose, below, can dispose it along with the context.
    ''' </summary>
    Private ReadOnly database As IDbConnection

    Public Sub New(ByVal connection As String)
        ' The base constructor call must come first, so the shared OpenDatabase opens the
        ' connection and sets its mode inside the argument, before DataContext receives it.
        Me.New(OpenDatabase(connection))
    End Sub

    Private Sub New(ByVal database As IDbConnection)
        MyBase.New(database)
        Me.database = database
    End Sub

    Private Shared Function OpenDatabase(ByVal connection As String) As IDbConnection
        Dim cn As New MySqlConnector.MySqlConnection(connection)
        cn.Open()
        Using cmd As IDbCommand = cn.CreateCommand
            ' SESSION scope affects only this connection, so each new dcCommunDataContext sets the
            ' mode again on its own connection.
            cmd.CommandText = "SET SESSION sql_mode = 'MSSQL'"
            cmd.ExecuteNonQuery()
        End Using
        Return cn
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The connection is disposed only on an explicit Dispose, not when disposing is False.
        If disposing Then database.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Public ReadOnly Property FournMag As System.Data.Linq.Table(Of FournMag)
        Get
            ' GetTable maps the FournMag class through its Table and Column attributes; the column
            ' names are the property names.
            Return GetTable(Of FournMag)()
        End Get
    End Property

    Public ReadOnly Property Categorie As System.Data.Linq.Table(Of Categorie)
        Get
            Return GetTable(Of Categorie)()
        End Get
    End Property
End Class

<Table(Name:="FournMag")>
Public Class FournMag
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column> Public Property raison_sociale As String
    ''' <summary>1 for a supplier.</summary>
    <Column> Public Property type As Integer
End Class

<Table(Name:="Categorie")>
Public Class Categorie
    <Column(IsPrimaryKey:=True)> Public Property id As Integer
    <Column> Public Property nom As String
End Class

Public Class cDBConfigMgr
    Inherits cSettings

    Public Sub New()
        ' The connection string is stored in the section "Database".
        MyBase.New("Database")
    End Sub

    ''' <summary>Connection string of the database.</summary>
    Public Property cxString As String
        Get
            ' This default connection string is returned whenever none has been saved.
            Return Read("Server=localhost;Database=syvoza;User ID=syvoza;Password=syvoza")
        End Get
        Set(ByVal value As String)
            Write(value)
        End Set
    End Property
End Class

Public Class cGlobalOptions
    Inherits cSettings

    Public Sub New()
        MyBase.New("Global")
    End Sub

    ''' <summary>Suppliers are shown in the filters.</summary>
    Public Property ShowFourn As Boolean
        Get
            ' When nothing is stored, suppliers are shown.
            Return CBool(Read(True))
        End Get
        Set(ByVal value As Boolean)
            Write(value)
        End Set
    End Property
End Class

Public Module Globals
    Public ReadOnly gDBConfigMgr As New cDBConfigMgr
    Public ReadOnly gGlobalOptions As New cGlobalOptions
End Module
