' Reads fan-group rows and fan-limit rows over OLE DB into typed tables, from the database named
' by the garverelConnectionString setting. Each adapter class builds its data adapter, connection
' and two-element command array lazily, the first time a property touches them. A fill method
' points the shared data adapter's SelectCommand at command 0 (every row) or command 1 (filtered).
' It then copies its arguments into the positional parameters, clears the target table when
' ClearBeforeFill is set, and lets the data adapter load the rows. Only reads are built here:
' InitAdapter creates no insert, update or delete command. The Connection and Transaction setters
' push their value onto whichever commands exist.
Namespace dbGarverelTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class vFanGroupsTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        ''' <summary>
        ''' Built by InitAdapter on the first read of Adapter. Every fill method reassigns its
        ''' SelectCommand, so it holds whichever command the last call used.
        ''' </summary>
        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter
        
        ''' <summary>
        ''' Created on first use from the garverelConnectionString setting and never opened here.
        ''' The data adapter's Fill opens a closed connection and closes it again afterwards.
        ''' </summary>
        Private _connection As Global.System.Data.OleDb.OleDbConnection
        
        ''' <summary>
        ''' Stays Nothing unless the Transaction setter is used; that setter, not this field,
        ''' attaches the value to the commands.
        ''' </summary>
        Private _transaction As Global.System.Data.OleDb.OleDbTransaction
        
        ''' <summary>
        ''' Index 0 selects every row and index 1 is the parameterized query. The fill methods pick
        ''' commands by these fixed indexes, so reordering the array changes which query each method
        ''' runs.
        ''' </summary>
        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand
        
        ''' <summary>
        ''' When True, Fill and FillByFanDesign empty the passed table before loading, so it ends up
        ''' holding only the rows of that query.
        ''' </summary>
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            ' Without this the Boolean field would start False, and every fill would add to rows
            ' already in the table.
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                ' Callers never see Nothing here: the adapter and its table mapping are created on
                ' the first read.
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                ' The configured connection is built only when first needed. A connection assigned
                ' through the setter before the first read replaces it entirely.
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                ' The field is stored first because the CommandCollection read below may build the
                ' commands for the first time. InitCommandCollection reads Me.Connection, so
                ' freshly built commands pick up this value too.
                Me._connection = value
                ' InitAdapter creates none of these three commands, so each check passes only if
                ' the adapter was given such a command elsewhere.
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                ' Both query commands get the new connection, which keeps them on the same
                ' connection as any transaction assigned later.
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.OleDb.OleDbCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.OleDb.OleDbTransaction
            Get
                Return Me._transaction
            End Get
            Set
                ' The loop assigns to each element without a Nothing check; reading
                ' CommandCollection builds both slots first if they are absent.
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                ' The Adapter getter creates the adapter when it is absent, so only the command
                ' tests decide these branches. SelectCommand is not handled here; the fill methods
                ' only ever assign it one of the collection commands, which the loop above already
                ' covers.
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                ' Building on demand lets the two setters and the fill methods all rely on a
                ' complete two-command array.
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitAdapter()
            ' The mapping sends the default source name "Table" to the vFanGroups table, with its
            ' two columns under the same names.
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "vFanGroups"
            tableMapping.ColumnMappings.Add("fFanGroup", "fFanGroup")
            tableMapping.ColumnMappings.Add("fFanDesign", "fFanDesign")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitConnection()
            ' The connection is only configured here, not opened. The string is copied once, so a
            ' later change to the setting does not reach an adapter whose connection already
            ' exists.
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
            Me._connection.ConnectionString = My.MySettings.Default.garverelConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitCommandCollection()
            ' An upper bound of 1 gives two slots, indexes 0 and 1.
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(1) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(0).Connection = Me.Connection
            ' There is no WHERE or ORDER BY, so Fill and GetData return every row of vFanGroups in
            ' whatever order the database yields.
            Me._commandCollection(0).CommandText = "SELECT fFanGroup, fFanDesign FROM vFanGroups"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(1).Connection = Me.Connection
            ' The CR LF pair only breaks the text into lines. The single ? is an OLE DB positional
            ' placeholder filled from Parameters(0), and the parameter's name plays no part in the
            ' matching.
            Me._commandCollection(1).CommandText = "SELECT fFanGroup, fFanDesign FROM vFanGroups"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"WHERE fFanDesign = ?"
            Me._commandCollection(1).CommandType = Global.System.Data.CommandType.Text
            ' A wide-character input of size 5, tied to source column fFanDesign. FillByFanDesign
            ' sets its Value before each fill, and the value from a previous call stays until it
            ' is overwritten.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fFanDesign", Global.System.Data.OleDb.OleDbType.WChar, 5, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fFanDesign", Global.System.Data.DataRowVersion.Current, false, Nothing))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As dbGarverel.vFanGroupsDataTable) As Integer
            ' Reassigning SelectCommand each time matters, because FillByFanDesign may have left
            ' command 1 on the shared adapter.
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            ' With ClearBeforeFill False, the loaded rows are added to those already in the table,
            ' or merged into rows with a matching primary key if the table defines one.
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            ' Returns the count the data adapter reports for rows added or refreshed; an empty
            ' view gives 0.
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As dbGarverel.vFanGroupsDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            ' A fresh table is already empty, so ClearBeforeFill has no effect here. The row count
            ' from Fill is discarded, and the table itself is returned.
            Dim dataTable As dbGarverel.vFanGroupsDataTable = New dbGarverel.vFanGroupsDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByFanDesign(ByVal dataTable As dbGarverel.vFanGroupsDataTable, ByVal fFanDesign As String) As Integer
            ' Command 1 is selected first so that the assignments below reach its single parameter
            ' rather than command 0, which has none.
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            ' Nothing is sent as DBNull. Under SQL null rules fFanDesign = NULL is never true, so
            ' such a call returns no rows, not all rows. For example, FillByFanDesign(table,
            ' Nothing) with ClearBeforeFill True leaves the table empty and returns 0.
            If (fFanDesign Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(0).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(fFanDesign,String)
            End If
            ' Clearing comes after binding and before loading, so a fill that throws still leaves
            ' the table cleared.
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            ' Returns the same kind of count as Fill, limited to rows whose fFanDesign equals the
            ' argument.
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
    End Class
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class LimitFiltersTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        ''' <summary>
        ''' Follows the same lazy pattern as the fan group adapter; Fill and FillByFilters each
        ''' overwrite its SelectCommand.
        ''' </summary>
        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter
        
        ''' <summary>
        ''' Created on first use from the same garverelConnectionString setting as the fan group
        ''' adapter. Fill opens and closes it as needed.
        ''' </summary>
        Private _connection As Global.System.Data.OleDb.OleDbConnection
        
        ''' <summary>
        ''' As in the other adapter, the value reaches the commands only through the Transaction
        ''' setter.
        ''' </summary>
        Private _transaction As Global.System.Data.OleDb.OleDbTransaction
        
        ''' <summary>
        ''' Index 0 is the unfiltered join; index 1 is the filtered, ordered join with twelve
        ''' positional parameters.
        ''' </summary>
        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand
        
        ''' <summary>
        ''' Set to True by the constructor and read by both fill methods before loading.
        ''' </summary>
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                ' On-demand creation ensures the LimitFilters mapping is in place before any fill
                ' uses the adapter.
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                ' As in the other class, storing the field first lets commands built by the
                ' CommandCollection read below take this connection.
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                ' Both commands are rebound, and any SelectCommand set by a fill method is one of
                ' them, so it follows as well.
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.OleDb.OleDbCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.OleDb.OleDbTransaction
            Get
                Return Me._transaction
            End Get
            Set
                ' Every command in the collection receives the transaction, including the one
                ' currently serving as SelectCommand.
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                ' These three checks act only if write commands were attached elsewhere, since
                ' InitAdapter sets none.
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                ' Built once; after that, the parameter objects and their last values persist
                ' across calls.
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitAdapter()
            ' Maps the eight columns of the join onto the LimitFilters table under their own
            ' names. In the query fFanClass comes from tClasses and the other seven from tLimits.
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "LimitFilters"
            tableMapping.ColumnMappings.Add("fFanStyle", "fFanStyle")
            tableMapping.ColumnMappings.Add("fFanClass", "fFanClass")
            tableMapping.ColumnMappings.Add("fFanWeight", "fFanWeight")
            tableMapping.ColumnMappings.Add("fMaxSpeed", "fMaxSpeed")
            tableMapping.ColumnMappings.Add("fMaxPower", "fMaxPower")
            tableMapping.ColumnMappings.Add("fMinTemperature", "fMinTemperature")
            tableMapping.ColumnMappings.Add("fMaxTemperature", "fMaxTemperature")
            tableMapping.ColumnMappings.Add("fMinSpeed", "fMinSpeed")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitConnection()
            ' Reads the same settings value as the other adapter, but each adapter instance holds
            ' its own connection object.
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
            Me._connection.ConnectionString = My.MySettings.Default.garverelConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitCommandCollection()
            ' Two slots: the unfiltered join at index 0 and the filtered join at index 1.
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(1) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(0).Connection = Me.Connection
            ' The inner join keeps only tLimits rows whose fFanStyle has at least one tClasses
            ' row, and a style with several classes yields one output row per class. There is no
            ' ORDER BY, so the order is up to the database.
            Me._commandCollection(0).CommandText = "SELECT        tLimits.fFanStyle, tClasses.fFanClass, tLimits.fFanWeight, tLimi"& _ 
                "ts.fMaxSpeed, tLimits.fMaxPower, tLimits.fMinTemperature, tLimits.fMaxTemperatur"& _ 
                "e, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                         tLimits.fMinSpeed"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM            (tClas"& _ 
                "ses INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                         tLimits ON tClasses.fFanStyle = tLimits.fFanStyle)"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(1).Connection = Me.Connection
            ' A row is kept when its stored limits cover the request. fMaxSpeed and fMaxPower must
            ' be at least the argument or equal -1. The stored minimum temperature must be at
            ' most, and the maximum at least, the argument, with NULL passing. The class size
            ' range must contain the size arguments. Style and class use >= on text; group,
            ' construction and test id must match exactly; drive must match or be NULL. Results
            ' are ordered by style, then class.
            Me._commandCollection(1).CommandText = "SELECT        tLimits.fFanStyle, tClasses.fFanClass, tLimits.fFanWeight, tLimi"& _ 
                "ts.fMaxSpeed, tLimits.fMaxPower, tLimits.fMinTemperature, tLimits.fMaxTemperatur"& _ 
                "e, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                         tLimits.fMinSpeed"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM            (tClas"& _ 
                "ses INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                         tLimits ON tClasses.fFanStyle = tLimits.fFanStyle)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"WHERE    "& _ 
                "    (tLimits.fMaxSpeed >= ? OR tLimits.fMaxSpeed = -1) AND (tLimits.fMaxPower >= ? "& _ 
                "or tLimits.fMaxPower = -1) AND (tLimits.fFanStyle >= ?) AND (fMinTemperature <= ? "& _ 
                "OR fMinTemperature IS NULL) AND (fMaxTemperature >= ? OR fMaxTemperature IS NULL) "& _ 
                "AND (tClasses.fFanGroupId = ?) AND (tClasses.fMinSize <= ?) AND "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                         (tClasses.fMaxSize >= ?) AND (tClasses.nConstruction = ?) AND (tLimits.fFanTes"& _ 
                "tId = ?) AND (tClasses.fFanClass >= ?) AND (tClasses.fDrive = ? OR tClasses.fDrive"& _ 
                " IS NULL)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ORDER BY tClasses.fFanStyle, t"& _ 
                "Classes.fFanClass"
            Me._commandCollection(1).CommandType = Global.System.Data.CommandType.Text
            ' Parameters are added in exactly the order of the twelve ? marks in the text, because
            ' OLE DB matches them by position. A new condition needs its parameter inserted at the
            ' same place, and the indexes used in FillByFilters must shift with it.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fMaxSpeed", Global.System.Data.OleDb.OleDbType.SmallInt, 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fMaxSpeed", Global.System.Data.DataRowVersion.Current, false, Nothing))
            ' Declared as Double with precision 15, while FillByFilters assigns it a Decimal
            ' value.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fMaxPower", Global.System.Data.OleDb.OleDbType.[Double], 0, Global.System.Data.ParameterDirection.Input, CType(15,Byte), CType(0,Byte), "fMaxPower", Global.System.Data.DataRowVersion.Current, false, Nothing))
            ' A wide-character value of size 4. Because it is compared with >=, the query keeps
            ' styles that sort at or after the argument.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fFanStyle", Global.System.Data.OleDb.OleDbType.WChar, 4, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fFanStyle", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fMinTemperature", Global.System.Data.OleDb.OleDbType.SmallInt, 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fMinTemperature", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fMaxTemperature", Global.System.Data.OleDb.OleDbType.SmallInt, 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fMaxTemperature", Global.System.Data.DataRowVersion.Current, false, Nothing))
            ' Compared for exact equality with tClasses.fFanGroupId, with no NULL branch.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fFanGroupId", Global.System.Data.OleDb.OleDbType.WChar, 20, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fFanGroupId", Global.System.Data.DataRowVersion.Current, false, Nothing))
            ' Example for the size pair: a class with fMinSize 300 and fMaxSize 900 passes when
            ' both arguments are 500 (300 <= 500 and 900 >= 500). It fails when both are 1000,
            ' because 900 >= 1000 is false.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fMinSize", Global.System.Data.OleDb.OleDbType.[Integer], 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fMinSize", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fMaxSize", Global.System.Data.OleDb.OleDbType.[Integer], 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fMaxSize", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("nConstruction", Global.System.Data.OleDb.OleDbType.WChar, 50, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "nConstruction", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fFanTestId", Global.System.Data.OleDb.OleDbType.WChar, 30, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fFanTestId", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fFanClass", Global.System.Data.OleDb.OleDbType.WChar, 10, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fFanClass", Global.System.Data.DataRowVersion.Current, false, Nothing))
            ' The twelfth placeholder. A row whose tClasses.fDrive is NULL passes whatever value
            ' is sent here.
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("fDrive", Global.System.Data.OleDb.OleDbType.WChar, 10, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "fDrive", Global.System.Data.DataRowVersion.Current, false, Nothing))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As dbGarverel.LimitFiltersDataTable) As Integer
            ' Resets SelectCommand to the unfiltered join, in case FillByFilters left command 1 on
            ' the adapter.
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            ' Returns the number of rows the data adapter added or refreshed.
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByFilters(ByVal dataTable As dbGarverel.LimitFiltersDataTable, ByVal fMaxSpeed As Global.System.Nullable(Of Short), ByVal fMaxPower As Global.System.Nullable(Of Decimal), ByVal fFanStyle As String, ByVal fMinTemperature As Global.System.Nullable(Of Short), ByVal fMaxTemperature As Global.System.Nullable(Of Short), ByVal fFanGroupId As String, ByVal fMinSize As Global.System.Nullable(Of Integer), ByVal fMaxSize As Global.System.Nullable(Of Integer), ByVal nConstruction As String, ByVal fFanTestId As String, ByVal fFanClass As String, ByVal fDrive As String) As Integer
            ' Selecting command 1 first makes Parameters(0) through Parameters(11) refer to the
            ' twelve filter parameters, in placeholder order.
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            ' A Nullable argument without a value, or a Nothing string, is sent as DBNull. Under
            ' SQL null rules any comparison with NULL is never true, so a missing argument narrows
            ' the result instead of widening it. A missing fMaxSpeed keeps only rows whose
            ' fMaxSpeed is -1.
            If (fMaxSpeed.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(fMaxSpeed.Value,Short)
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = Global.System.DBNull.Value
            End If
            ' In the same way, a missing fMaxPower keeps only rows whose stored fMaxPower is -1.
            If (fMaxPower.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(fMaxPower.Value,Decimal)
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = Global.System.DBNull.Value
            End If
            ' A Nothing fFanStyle makes the >= test fail for every row. Because all conditions are
            ' joined by AND, the whole query then returns nothing, whatever the other arguments
            ' are.
            If (fFanStyle Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(fFanStyle,String)
            End If
            ' Because of the IS NULL branch, a missing temperature keeps only rows whose
            ' corresponding stored temperature is NULL.
            If (fMinTemperature.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(fMinTemperature.Value,Short)
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = Global.System.DBNull.Value
            End If
            If (fMaxTemperature.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(fMaxTemperature.Value,Short)
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = Global.System.DBNull.Value
            End If
            ' Group id, construction, test id and class have no NULL branch in the query, so
            ' Nothing for any of them yields an empty result.
            If (fFanGroupId Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(fFanGroupId,String)
            End If
            ' A missing size argument makes its tClasses comparison never true, so no rows come
            ' back.
            If (fMinSize.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(fMinSize.Value,Integer)
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = Global.System.DBNull.Value
            End If
            If (fMaxSize.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(fMaxSize.Value,Integer)
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = Global.System.DBNull.Value
            End If
            If (nConstruction Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(nConstruction,String)
            End If
            If (fFanTestId Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(fFanTestId,String)
            End If
            If (fFanClass Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(10).Value = CType(fFanClass,String)
            End If
            ' A Nothing fDrive still lets through rows whose tClasses.fDrive is NULL, because of
            ' the IS NULL branch.
            If (fDrive Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(11).Value = CType(fDrive,String)
            End If
            ' Clearing happens only after all twelve parameters are bound, immediately before the
            ' load.
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            ' Returns the number of join rows the adapter added or refreshed; 0 when no limit row
            ' meets every condition.
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
    End Class
    
End Namespace
