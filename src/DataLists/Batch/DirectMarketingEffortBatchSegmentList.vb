' Fetches a server data list for a context record, optionally narrowed by up to two ids, and maps
' each result to a typed row. GetRows refuses a missing record id, builds a request, attaches the
' filter's form item and sends it. The library then calls the shared factory once per result,
' which runs the row's positional constructor. The filter builder adds each id that has a value
' and returns Nothing when the item ends up with no values, so a filter with nothing set adds no
' parameters.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports System.Collections.Generic
Imports System.Linq

Namespace DataLists.Batch
   
   '''<summary>
   '''Row for DirectMarketingEffortBatchSegmentList.
   '''</summary>
   <Serializable()> _
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class DirectMarketingEffortBatchSegmentListRow
      
      
      ''' <summary>
      ''' Auto-implemented properties give the row no explicit backing fields, and the Friend
      ''' constructor assigns through these setters.
      ''' </summary>
      Public Property [EXISTINGSEGMENT] As Boolean
      
      Public Property [NAME] As String
      
      Public Property [DESCRIPTION] As String
      
      Public Property [CODEVALUEID] As Guid
      
      Public Property [CODEVALUE] As String
      
      Public Property [CODEFORMAT] As String
      
      Public Property [CODEREGEX] As String
      
      Public Property [CODE] As String
      
      Public Property [TESTCODEVALUEID] As Guid
      
      Public Property [TESTCODEVALUE] As String
      
      Public Property [TESTCODEFORMAT] As String
      
      Public Property [TESTCODEREGEX] As String
      
      Public Property [TESTCODE] As String
      
      Public Property [CATEGORYCODEID] As Guid
      
      Public Property [CATEGORY] As String
      
      Public Property [SEGMENTTYPECODE] As Byte
      
      Public Property [SEGMENTTYPE] As String
      
      Public Property [EXPECTEDGIFTAMOUNT] As Decimal
      
      Public Property [EXPECTEDRESPONSERATE] As Decimal
      
      Public Property [RENTALQUANTITY] As Int32
      
      Public Property [EXCHANGEQUANTITY] As Int32
      
      Public Property [RENTALCOST] As Decimal
      
      Public Property [RENTALCOSTBASISCODE] As Byte
      
      Public Property [RENTALCOSTBASIS] As String
      
      Public Property [EXCHANGECOST] As Decimal
      
      Public Property [EXCHANGECOSTBASISCODE] As Byte
      
      Public Property [EXCHANGECOSTBASIS] As String
      
      Public Property [USAGECODE] As Byte
      
      Public Property [USAGE] As String
      
      Public Property [PACKAGEID] As Guid
      
      Public Property [SITE] As String
      
      Public Property [SITEID] As Guid
      
      ''' <summary>
      ''' Leaves every property at its default: False, Nothing, Guid.Empty, 0 or 0D.
      ''' </summary>
      Public Sub New()
      End Sub
      
      ''' <summary>
      ''' After the column-count check with the spec id, reads indices 0 through 31, so the array
      ''' must hold at least thirty-two entries or indexing throws IndexOutOfRangeException. Text
      ''' columns are assigned as given, and typed ones pass through the matching DataListUtility
      ''' converter. The assignment order must follow the list's column order.
      ''' </summary>
      Friend Sub New(ByVal dataListRowValues() As String)
         DataListServices.ValidateDataListOutputColumnCount(31, dataListRowValues, DirectMarketingEffortBatchSegmentList.SpecId)
         Me.EXISTINGSEGMENT = Blackbaud.AppFx.DataListUtility.DataListStringValueToBool(dataListRowValues(0))
         Me.NAME = dataListRowValues(1)
         Me.DESCRIPTION = dataListRowValues(2)
         Me.CODEVALUEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(3))
         Me.CODEVALUE = dataListRowValues(4)
         Me.CODEFORMAT = dataListRowValues(5)
         Me.CODEREGEX = dataListRowValues(6)
         Me.CODE = dataListRowValues(7)
         ' Indices 8 to 12 repeat the id, value, format, pattern and code layout of indices 3 to 7
         ' for the test code.
         Me.TESTCODEVALUEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(8))
         Me.TESTCODEVALUE = dataListRowValues(9)
         Me.TESTCODEFORMAT = dataListRowValues(10)
         Me.TESTCODEREGEX = dataListRowValues(11)
         Me.TESTCODE = dataListRowValues(12)
         Me.CATEGORYCODEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(13))
         Me.CATEGORY = dataListRowValues(14)
         Me.SEGMENTTYPECODE = Blackbaud.AppFx.DataListUtility.DataListStringValueToByte(dataListRowValues(15))
         Me.SEGMENTTYPE = dataListRowValues(16)
         ' Gift amount, response rate and both costs use the Decimal converter, and the two
         ' quantities use the Int converter. Each cost basis, like segment type and usage, is a
         ' Byte code directly followed by its text.
         Me.EXPECTEDGIFTAMOUNT = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(dataListRowValues(17))
         Me.EXPECTEDRESPONSERATE = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(dataListRowValues(18))
         Me.RENTALQUANTITY = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(dataListRowValues(19))
         Me.EXCHANGEQUANTITY = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(dataListRowValues(20))
         Me.RENTALCOST = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(dataListRowValues(21))
         Me.RENTALCOSTBASISCODE = Blackbaud.AppFx.DataListUtility.DataListStringValueToByte(dataListRowValues(22))
         Me.RENTALCOSTBASIS = dataListRowValues(23)
         Me.EXCHANGECOST = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(dataListRowValues(24))
         Me.EXCHANGECOSTBASISCODE = Blackbaud.AppFx.DataListUtility.DataListStringValueToByte(dataListRowValues(25))
         Me.EXCHANGECOSTBASIS = dataListRowValues(26)
         Me.USAGECODE = Blackbaud.AppFx.DataListUtility.DataListStringValueToByte(dataListRowValues(27))
         Me.USAGE = dataListRowValues(28)
         Me.PACKAGEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(29))
         Me.SITE = dataListRowValues(30)
         Me.SITEID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(31))
      End Sub
   End Class
   
   '''<summary>
   '''This data list is used to show/manage segments for the campaign ask in the direct marketing effort of a batch.
   '''</summary>
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class DirectMarketingEffortBatchSegmentList
      
      ''' <summary>
      ''' Spec identifier used to create every request and in the row constructor's column-count
      ''' check.
      ''' </summary>
      Private Shared ReadOnly _specId As Guid = New Guid("316be832-2b3a-4af5-b709-21ea5cf21a7a")
      
      ''' <summary>
      ''' AddressOf converts straight to the factory delegate type. The delegate is built once and
      ''' passed to the library, which calls it for each result row.
      ''' </summary>
      Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of DirectMarketingEffortBatchSegmentListRow) = AddressOf CreateListRow
      
      Private Sub New()
      End Sub
      
      Public Shared ReadOnly Property SpecId As Guid
         Get
            Return _specId
         End Get
      End Property
      
      Private Shared Function CreateListRow(ByVal rowValues() As String) As DirectMarketingEffortBatchSegmentListRow
         Return New DirectMarketingEffortBatchSegmentListRow(rowValues)
      End Function
      
      Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest
         Return DataListServices.CreateDataListLoadRequest(provider, DirectMarketingEffortBatchSegmentList.SpecId)
      End Function
      
      ''' <summary>
      ''' Does not check recordID, so it accepts Nothing or empty where GetRows would throw. A
      ''' supplied filter always replaces Parameters, with Nothing when it has no values, while a
      ''' Nothing filter leaves Parameters as created.
      ''' </summary>
      Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchSegmentListFilterData) As DataListLoadRequest
         Dim request As DataListLoadRequest = CreateRequest(provider)
         request.ContextRecordID = recordID
         ' Not binds more loosely than Is, so this reads as Not (filter Is Nothing) and is true
         ' only when a filter was supplied.
         If (Not (filter) Is Nothing) Then
            request.Parameters = filter.BuildDataFormItemForFilter
         End If
         Return request
      End Function
      
      ''' <summary>
      ''' Throws ArgumentException for a Nothing or empty recordID, then repeats the filtered
      ''' CreateRequest logic inline. Any change to request building has to be made in both places.
      ''' </summary>
      Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchSegmentListFilterData) As DirectMarketingEffortBatchSegmentListRow()
         If String.IsNullOrEmpty(recordID) Then
            Throw New ArgumentException("recordID is required for this datalist.", "recordID")
         End If
         Dim request As DataListLoadRequest = CreateRequest(provider)
         request.ContextRecordID = recordID
         If (Not (filter) Is Nothing) Then
            request.Parameters = filter.BuildDataFormItemForFilter
         End If
         Return GetRows(provider, request)
      End Function
      
      Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DirectMarketingEffortBatchSegmentListRow()
         Return DataListServices.GetListRows(Of DirectMarketingEffortBatchSegmentListRow)(provider, _rowFactoryDelegate, request)
      End Function
      
      ''' <summary>
      ''' Maps result rows the caller already holds with the same factory, sending no request.
      ''' </summary>
      Public Shared Function GetRows(ByVal rows() As DataListResultRow) As DirectMarketingEffortBatchSegmentListRow()
         Return DataListServices.LoadResults(Of DirectMarketingEffortBatchSegmentListRow)(rows, _rowFactoryDelegate)
      End Function
      
      '''<summary>
      '''Build the DatalistLoadReply for the Data List from the Web Service.
      '''</summary>
      '''<param name="provider">The AppFxWebServiceProvider to be used with the call to the Web Service.</param>
      '''<param name="request">The DataListLoadRequest to be used with the call to the Web Service.</param>
      '''<returns>The DataListLoadReply for the Data List.</returns>
      Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply
         Return DataListServices.LoadResults(provider, request)
      End Function
   End Class
   
   '''<summary>
   '''Filter parameters for DirectMarketingEffortBatchSegmentList.
   '''</summary>
   <Serializable()> _
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class DirectMarketingEffortBatchSegmentListFilterData
      
      
      ''' <summary>
      ''' Either, both or neither id may be set. An unset one boxes to Nothing in the builder.
      ''' </summary>
      Public Property [SEGMENTID] As Nullable(Of Guid)
      
      Public Property [SEGMENTATIONID] As Nullable(Of Guid)
      
      ''' <summary>
      ''' Each Nullable is boxed into test before being passed on, and one with no value boxes to
      ''' Nothing. With both unset, both calls receive Nothing. With only SEGMENTID set, the first
      ''' call gets a Guid and the second gets Nothing. The item is returned only if Values is
      ''' non-null with a nonzero count; otherwise the result is Nothing.
      ''' </summary>
      Friend Function BuildDataFormItemForFilter() As DataFormItem
         Dim dfi As DataFormItem = New DataFormItem
         Dim test As Object = Nothing
         test = Me.SEGMENTID
         dfi.SetValueIfNotNull("SEGMENTID", test)
         test = Me.SEGMENTATIONID
         dfi.SetValueIfNotNull("SEGMENTATIONID", test)
         If ((Not (dfi.Values) Is Nothing)  _
                  AndAlso (dfi.Values.Count <> 0)) Then
            Return dfi
         End If
         Return Nothing
      End Function
   End Class
End Namespace
