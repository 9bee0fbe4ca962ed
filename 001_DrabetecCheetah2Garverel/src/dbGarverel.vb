Imports System.Data.OleDb
Imports System.Reflection

''' <summary>
''' The typed data set of the data file: one table for each of the table adapters, with the columns their
''' queries return.
''' </summary>
Partial Public Class dbGarverel
    Inherits DataSet

    ''' <summary>A table whose rows are TRow.</summary>
    Public MustInherit Class TypedTable(Of TRow As DataRow)
        Inherits TypedTableBase(Of TRow)
        ''' <summary>
        ''' Each column spec is a name and a System type name split at the one space, so "fMinSpeed
        ''' Int32" adds a column fMinSpeed of System.Int32; a spec with no space throws at Parts(1).
        ''' </summary>
        Protected Sub New(TableName As String, ParamArray Columns() As String)
            Me.TableName = TableName
            For Each Column As String In Columns
                Dim Parts() As String = Column.Split(" "c)
                Me.Columns.Add(Parts(0), Type.GetType("System." & Parts(1)))
            Next
        End Sub
        ''' <summary>
        ''' Tells the DataTable which row class to build, so rows of a table declared with
        ''' tFanGroupsRow come back as that type.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function
        ''' <summary>
        ''' Builds the row by reflection, non-public constructors included, because tFanGroupsRow's
        ''' constructor is Friend; every TRow needs a constructor that takes a DataRowBuilder.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(Builder As DataRowBuilder) As DataRow
            Return CType(Activator.CreateInstance(GetType(TRow), BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, {Builder}, Nothing), DataRow)
        End Function
    End Class

    Public Class vMotorBrandsDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("vMotorBrands", "fBrand String")
        End Sub
    End Class

    Public Class tClassesDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("tClasses", "COMPILE String", "fFanGroup String", "fMinSize Int32", "fMaxSize Int32", "fFanStyle String", "fFanClass String", "nConstruction String", "fStandard Boolean")
        End Sub
    End Class

    Public Class DistinctFanSizeDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("DistinctFanSize", "fFanSize Int32")
        End Sub
    End Class

    Public Class DistinctRatingDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("DistinctRating", "fRating Double")
        End Sub
    End Class

    Public Class tLexiconDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("tLexicon", "fWord String", "fDesktopLabel String")
        End Sub
    End Class

    Public Class vFanGroupsDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("vFanGroups", "fFanGroup String", "fFanDesign String")
        End Sub
    End Class

    ''' <summary>
    ''' ApplyLimitsFilter reads fFanStyle and fFanClass from these columns. It checks fMinSpeed with
    ''' IsNull before reading it, so that value may be empty.
    ''' </summary>
    Public Class LimitFiltersDataTable
        Inherits TypedTable(Of DataRow)
        Public Sub New()
            MyBase.New("LimitFilters", "fFanStyle String", "fFanClass String", "fFanWeight Double", "fMaxSpeed Int16", "fMaxPower Double", "fMinTemperature Int16", "fMaxTemperature Int16", "fMinSpeed Int32")
        End Sub
    End Class

    ''' <summary>
    ''' The only table here with its own row class, so a caller reads fFanGroupId as a property
    ''' rather than by column name.
    ''' </summary>
    Public Class tFanGroupsDataTable
        Inherits TypedTable(Of tFanGroupsRow)
        Public Sub New()
            MyBase.New("tFanGroups", "fFanGroupId String")
        End Sub
    End Class

    Public Class tFanGroupsRow
        Inherits DataRow
        Friend Sub New(Builder As DataRowBuilder)
            MyBase.New(Builder)
        End Sub
        ''' <summary>
        ''' CStr throws InvalidCastException when the row holds DBNull here.
        ''' </summary>
        Public ReadOnly Property fFanGroupId() As String
            Get
                Return CStr(Me("fFanGroupId"))
            End Get
        End Property
    End Class
End Class

Namespace dbGarverelTableAdapters
    ''' <summary>Reads the fan groups' ids.</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class tFanGroupsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _connection As OleDbConnection

        ''' <summary>
        ''' Made from the settings' connection string on first read unless a connection was set
        ''' before. After that the adapter keeps the same connection until it is set again.
        ''' </summary>
        Friend Property Connection() As OleDbConnection
            Get
                If _connection Is Nothing Then _connection = New OleDbConnection(My.MySettings.Default.garverelConnectionString)
                Return _connection
            End Get
            Set
                _connection = Value
            End Set
        End Property

        Public Function GetData() As dbGarverel.tFanGroupsDataTable
            Dim dataTable As New dbGarverel.tFanGroupsDataTable()
            ' Fill opens a closed connection and closes it again afterwards, so the caller need
            ' not open it. The ids come back sorted.
            Call New OleDbDataAdapter(New OleDbCommand("SELECT fFanGroupId FROM tFanGroups ORDER BY fFanGroupId", Connection)).Fill(dataTable)
            Return dataTable
        End Function
    End Class
End Namespace
