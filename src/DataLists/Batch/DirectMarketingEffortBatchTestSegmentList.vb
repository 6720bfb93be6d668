' Wraps one platform data list, identified by a fixed spec GUID, so callers can load its rows as
' typed objects instead of raw string arrays. A request is built from the provider and the spec
' id, given a context record id, and optionally given the parameter item built by the filter
' class; it is then sent through DataListServices. Each returned row's string values pass through
' a shared factory delegate to the row constructor, which converts them by column position. Rows
' already fetched as DataListResultRow can be converted through the same delegate without a new
' call. The row, list and filter classes share only the spec id and that delegate.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports System.Collections.Generic
Imports System.Linq

Namespace DataLists.Batch
   
   '''<summary>
   '''Row for DirectMarketingEffortBatchTestSegmentList.
   '''</summary>
   <Serializable()> _
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class DirectMarketingEffortBatchTestSegmentListRow
      
      
      Public Property [EXISTINGTESTSEGMENT] As Boolean
      
      Public Property [NAME] As String
      
      Public Property [DESCRIPTION] As String
      
      Public Property [CODEVALUEID] As Guid
      
      Public Property [CODEVALUE] As String
      
      Public Property [CODEFORMAT] As String
      
      Public Property [CODEREGEX] As String
      
      Public Property [CODE] As String
      
      Public Property [EXPECTEDGIFTAMOUNT] As Decimal
      
      Public Property [EXPECTEDRESPONSERATE] As Decimal
      
      Public Property [QUANTITY] As Int32
      
      Public Property [PACKAGEID] As Guid
      
      Public Sub New()
      End Sub
      
      ''' <summary>
      ''' Builds a row from one result row's string values in column order: index 0 is the
      ''' existing-segment flag, 3 and 11 are GUIDs, 8 and 9 are decimals, 10 is an integer, and the
      ''' rest are kept as plain text.
      ''' </summary>
      Friend Sub New(ByVal dataListRowValues() As String)
         ' The column count is checked against the spec id before any index is read, so a
         ' mismatched result fails here rather than producing a partly filled row.
         DataListServices.ValidateDataListOutputColumnCount(11, dataListRowValues, DirectMarketingEffortBatchTestSegmentList.SpecId)
         Me.EXISTINGTESTSEGMENT = Blackbaud.AppFx.DataListUtility.DataListStringValueToBool(dataListRowValues(0))
         Me.NAME = dataListRowValues(1)
         Me.DESCRIPTION = dataListRowValues(2)
         Me.CODEVALUEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(3))
         Me.CODEVALUE = dataListRowValues(4)
         Me.CODEFORMAT = dataListRowValues(5)
         Me.CODEREGEX = dataListRowValues(6)
         Me.CODE = dataListRowValues(7)
         Me.EXPECTEDGIFTAMOUNT = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(dataListRowValues(8))
         Me.EXPECTEDRESPONSERATE = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(dataListRowValues(9))
         Me.QUANTITY = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(dataListRowValues(10))
         Me.PACKAGEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(11))
      End Sub
   End Class
   
   '''<summary>
   '''This data list is used to show segments within a segmentation for a campaign ask in the direct marketing effort of a batch.
   '''</summary>
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class DirectMarketingEffortBatchTestSegmentList
      
      Private Shared ReadOnly _specId As Guid = New Guid("2bcb8cd9-dde0-4abb-830c-7379688c5fef")
      
      ''' <summary>
      ''' Created once and shared by every GetRows overload, so service results and preloaded
      ''' results are converted by the same constructor.
      ''' </summary>
      Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of DirectMarketingEffortBatchTestSegmentListRow) = AddressOf CreateListRow
      
      ''' <summary>
      ''' The private constructor means the class is used only through its shared members.
      ''' </summary>
      Private Sub New()
      End Sub
      
      Public Shared ReadOnly Property SpecId As Guid
         Get
            Return _specId
         End Get
      End Property
      
      Private Shared Function CreateListRow(ByVal rowValues() As String) As DirectMarketingEffortBatchTestSegmentListRow
         Return New DirectMarketingEffortBatchTestSegmentListRow(rowValues)
      End Function
      
      Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest
         Return DataListServices.CreateDataListLoadRequest(provider, DirectMarketingEffortBatchTestSegmentList.SpecId)
      End Function
      
      ''' <summary>
      ''' Unlike GetRows, this overload does not reject an empty or Nothing record id; it assigns
      ''' whatever it is given.
      ''' </summary>
      Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchTestSegmentListFilterData) As DataListLoadRequest
         Dim request As DataListLoadRequest = CreateRequest(provider)
         request.ContextRecordID = recordID
         ' When the filter is Nothing, or builds no values, Parameters keeps whatever the base
         ' request was created with.
         If (Not (filter) Is Nothing) Then
            request.Parameters = filter.BuildDataFormItemForFilter
         End If
         Return request
      End Function
      
      Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchTestSegmentListFilterData) As DirectMarketingEffortBatchTestSegmentListRow()
         ' A missing record id is rejected before any request is built or sent.
         If String.IsNullOrEmpty(recordID) Then
            Throw New ArgumentException("recordID is required for this datalist.", "recordID")
         End If
         Dim request As DataListLoadRequest = CreateRequest(provider)
         request.ContextRecordID = recordID
         If (Not (filter) Is Nothing) Then
            request.Parameters = filter.BuildDataFormItemForFilter
         End If
         ' Hands off to the request overload, so the service call and the row conversion happen in
         ' one place.
         Return GetRows(provider, request)
      End Function
      
      Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DirectMarketingEffortBatchTestSegmentListRow()
         Return DataListServices.GetListRows(Of DirectMarketingEffortBatchTestSegmentListRow)(provider, _rowFactoryDelegate, request)
      End Function
      
      ''' <summary>
      ''' Converts rows the caller already holds into typed rows without calling the service again.
      ''' </summary>
      Public Shared Function GetRows(ByVal rows() As DataListResultRow) As DirectMarketingEffortBatchTestSegmentListRow()
         Return DataListServices.LoadResults(Of DirectMarketingEffortBatchTestSegmentListRow)(rows, _rowFactoryDelegate)
      End Function
      
      '''<summary>
      '''Build the DatalistLoadReply for the Data List from the Web Service.
      '''</summary>
      '''<param name="provider">The AppFxWebServiceProvider to be used with the call to the Web Service.</param>
      '''<param name="request">The DataListLoadRequest to be used with the call to the Web Service.</param>
      '''<returns>The DataListLoadReply for the Data List.</returns>
      Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply
         ' Returns the raw reply with untyped rows; its result rows can be passed to the
         ' DataListResultRow overload of GetRows to get typed rows.
         Return DataListServices.LoadResults(provider, request)
      End Function
   End Class
   
   '''<summary>
   '''Filter parameters for DirectMarketingEffortBatchTestSegmentList.
   '''</summary>
   <Serializable()> _
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class DirectMarketingEffortBatchTestSegmentListFilterData
      
      
      Public Property [TESTSEGMENTID] As Nullable(Of Guid)
      
      ''' <summary>
      ''' Packs the filter into a DataFormItem keyed by parameter name; TESTSEGMENTID is boxed from
      ''' a nullable, so an unset id arrives as Nothing.
      ''' </summary>
      Friend Function BuildDataFormItemForFilter() As DataFormItem
         Dim dfi As DataFormItem = New DataFormItem
         Dim test As Object = Nothing
         test = Me.TESTSEGMENTID
         dfi.SetValueIfNotNull("TESTSEGMENTID", test)
         ' Returns Nothing instead of an empty item, so callers set no Parameters at all when no
         ' value was recorded.
         If ((Not (dfi.Values) Is Nothing)  _
                  AndAlso (dfi.Values.Count <> 0)) Then
            Return dfi
         End If
         Return Nothing
      End Function
   End Class
End Namespace
