' Runs a fan selection for a list of product groups and reports the outcome both as fans and as
' per-fan result records. Selection checks and fills in a GarverelSelectionInformation, then calls
' SelectFans, whose OnFanSelected and OnFanUnSelected events feed SimpleSelection_Fans and
' ResultInfo. SelectionJSON wraps Selection with JSON in and out, and SelectDrives and GetProducts
' share the same connection, which any of them can repoint at another data file.
Imports Drabetec.Cheetah2.Garverel.dbGarverelTableAdapters
Public Class SimpleSelection
    Inherits Drabetec.Cheetah2.SimpleSelection

    ''' <summary>
    ''' Events from this object drive the two handlers below, and its Connection is used by every
    ''' public method here.
    ''' </summary>
    Private WithEvents _Selection As New Selection
    Private SimpleSelection_Fans As List(Of Fan)
    Public ResultInfo As New List(Of SelectionInformation.ResultInformation)

    ''' <summary>
    ''' Copies the fan's selection result, rejection details and actual power, pressure and volume
    ''' into one record appended to ResultInfo.
    ''' </summary>
    Private Sub AddResultInfo(Fan As GarverelFan)
        Dim ResultInformation As SelectionInformation.ResultInformation = Nothing
        With ResultInformation
            .ActualPower = Fan.SelectionPower
            .ActualPressure = Fan.SelectionPressure
            .ActualVolume = Fan.SelectionVolume
            .FanGroup = Fan.FanGroupId
            .SKU = Fan.SKU
            .RejectionResult = Fan.RejectionResult
            .RejectionText = Fan.RejectionText
            .SelectionResult = Fan.SelectionResult
        End With
        ResultInfo.Add(ResultInformation)
    End Sub
    Private Sub SimpleSelection_OnFanUnSelected(Fan As GarverelFan, ByRef Cancel As Boolean) Handles _Selection.OnFanUnSelected
        ' An unselected fan is recorded with SelectionResult 0 but is not added to
        ' SimpleSelection_Fans, and Cancel is left untouched.
        Fan.SelectionResult = 0
        AddResultInfo(Fan)
    End Sub
    Private Sub SimpleSelection_OnFanSelected(Fan As GarverelFan, ByRef Cancel As Boolean) Handles _Selection.OnFanSelected
        SimpleSelection_Fans.Add(Fan)
        AddResultInfo(Fan)
    End Sub

    Public Function Selection(Products As List(Of String), ByVal SelectionInformation As SelectionInformation, Optional DataFileLocation As String = "") As List(Of Fan)
        ' This compares exact types, so a class derived from GarverelSelectionInformation is also
        ' rejected.
        If SelectionInformation.GetType IsNot GetType(GarverelSelectionInformation) Then
            Throw New Exception("SelectionInformation should be of Type Drabetec.Cheetah2.Garverel.GarverelSelectionInformation")
        End If

        Dim GarverelSelectionInformation As GarverelSelectionInformation = DirectCast(SelectionInformation, GarverelSelectionInformation)
        ' An empty or missing path keeps the current connection; otherwise the DataDirectory
        ' placeholder in the stored connection string is replaced by the given path.
        If Not String.IsNullOrEmpty(DataFileLocation) Then
            _Selection.Connection = New OleDb.OleDbConnection(My.Settings.garverelConnectionString.Replace("|DataDirectory|\Data\garverel.dat", DataFileLocation))
        End If
        ' Clearing ResultInfo and creating a new fan list on each call means results never carry
        ' over from an earlier run.
        ResultInfo.Clear()
        ' The caller's object is changed in place: FanGroups becomes the given products, and
        ' FanType and MotorBrand are always overwritten.
        GarverelSelectionInformation.FanGroups = New ArrayList
        GarverelSelectionInformation.FanGroups.AddRange(Products)
        SimpleSelection_Fans = New List(Of Fan)
        GarverelSelectionInformation.FanType = Constants.FanType.AxialType
        ' Blank MinClass, MinStyle and MotorPoles get defaults, for example MotorPoles becomes
        ' "2,4,6,8"; values already set are kept.
        If String.IsNullOrEmpty(GarverelSelectionInformation.MinClass) Then GarverelSelectionInformation.MinClass = "I"
        If String.IsNullOrEmpty(GarverelSelectionInformation.MinStyle) Then GarverelSelectionInformation.MinStyle = "A"
        GarverelSelectionInformation.MotorBrand = "Generic"
        If String.IsNullOrEmpty(GarverelSelectionInformation.MotorPoles) Then GarverelSelectionInformation.MotorPoles = "2,4,6,8"

        ' While this call runs, fans reach SimpleSelection_Fans only through the OnFanSelected
        ' handler.
        _Selection.SelectFans(GarverelSelectionInformation, True)
        For Each SelectionFan As GarverelFan In SimpleSelection_Fans
        Next
        Return SimpleSelection_Fans
    End Function
    ''' <summary>
    ''' Products must be a JSON array of strings, and SelectionInformation a JSON object with
    ''' GarverelSelectionInformation fields.
    ''' </summary>
    Public Function SelectionJSON(Products As String, SelectionInformation As String, Optional DataFileLocation As String = "") As String
        Dim Products_List As List(Of String) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(Products)
        Dim SelectionInformation_Object As GarverelSelectionInformation = Newtonsoft.Json.JsonConvert.DeserializeObject(Of GarverelSelectionInformation)(SelectionInformation)
        Dim FanList As List(Of Fan) = Selection(Products_List, SelectionInformation_Object, DataFileLocation)
        ' Only the fan list is serialized; ResultInfo is filled as a side effect but is not part
        ' of the returned string.
        Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(FanList)
        Return json
    End Function
    Public Function SelectDrives(ByVal Fan As GarverelFan, ByVal DriveInfo As DriveInformation, Optional DataFileLocation As String = "") As Drives
        If Not String.IsNullOrEmpty(DataFileLocation) Then
            ' Unlike the other methods, this one also stores the adjusted string in
            ' OverrideConnectionString before it repoints the connection.
            My.Settings.OverrideConnectionString = My.Settings.garverelConnectionString.Replace("|DataDirectory|\Data\garverel.dat", DataFileLocation)
            _Selection.Connection = New OleDb.OleDbConnection(My.Settings.garverelConnectionString.Replace("|DataDirectory|\Data\garverel.dat", DataFileLocation))
        End If
        Dim DataLayer As New DataLayer
        Return DataLayer.SelectDrives(Fan, DriveInfo, _Selection.Connection)
    End Function
    ''' <summary>
    ''' SelectionInformation is not used here; the fFanGroupId of every row in tFanGroups is
    ''' returned.
    ''' </summary>
    Public Function GetProducts(Optional ByVal SelectionInformation As SelectionInformation = Nothing, Optional DataFileLocation As String = "") As List(Of String)
        Dim ReturnList As New List(Of String)
        If Not String.IsNullOrEmpty(DataFileLocation) Then
            _Selection.Connection = New OleDb.OleDbConnection(My.Settings.garverelConnectionString.Replace("|DataDirectory|\Data\garverel.dat", DataFileLocation))
        End If
        Using tFanGroupsTableAdapter As New tFanGroupsTableAdapter
            ' The adapter uses the shared connection, so a path given here or in an earlier call
            ' decides which data file is read.
            tFanGroupsTableAdapter.Connection = _Selection.Connection
            Dim tFanGroups As dbGarverel.tFanGroupsDataTable = tFanGroupsTableAdapter.GetData()
            For Each row As dbGarverel.tFanGroupsRow In tFanGroups
                ReturnList.Add(row.fFanGroupId)
            Next
        End Using

        Return ReturnList
    End Function
End Class
