' Fetches a server data list for a context record, optionally narrowed by a package id, and maps
' each result into a typed row. GetRows rejects a missing record id, builds a request, attaches
' the filter's parameters and sends it. The library then invokes the shared factory for every
' result row, which runs the row's positional constructor. The filter class converts its nullable
' id into a form item, or into Nothing when the item ends up with no values, and that becomes the
' request's Parameters. LoadResults sends a request but returns the untyped reply.
Imports System.CodeDom.Compiler
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace DataLists.Batch

	''' <summary>
	''' Has only shared members, and the private constructor prevents instances.
	''' </summary>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> 
	Public NotInheritable Class DirectMarketingEffortBatchPackageList

		''' <summary>
		''' Spec identifier used for every request and for the row constructor's column-count check.
		''' </summary>
		Private Shared ReadOnly _specId As System.Guid = New System.Guid("add34f12-5694-daae-f865-01574540e280")

		''' <summary>
		''' Created once. The library calls CreateListRow through it once per result row.
		''' </summary>
		Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of DirectMarketingEffortBatchPackageListRow) = New DataListRowFactoryDelegate(Of DirectMarketingEffortBatchPackageListRow)(AddressOf DirectMarketingEffortBatchPackageList.CreateListRow)

		Private Sub New()			
			MyBase.New
		End Sub
		
		Public Shared ReadOnly Property SpecId As System.Guid
			Get
				Return DirectMarketingEffortBatchPackageList._specId
			End Get
		End Property
		
		Private Shared Function CreateListRow(ByVal rowValues As String()) As DirectMarketingEffortBatchPackageListRow			
			Return New DirectMarketingEffortBatchPackageListRow(rowValues)
		End Function
		
		''' <summary>
		''' Returns a request with no context record or parameters set by this class. Callers that
		''' send it directly are responsible for ContextRecordID.
		''' </summary>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest			
			Return DataListServices.CreateDataListLoadRequest(provider, DirectMarketingEffortBatchPackageList.SpecId)
		End Function
		
		''' <summary>
		''' Does not validate recordID, unlike GetRows. With a Nothing filter, Parameters stays as
		''' created. With any filter, Parameters is replaced by the built item, which is Nothing
		''' when the item holds no values.
		''' </summary>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchPackageListFilterData) As DataListLoadRequest			
			Dim request As DataListLoadRequest = DirectMarketingEffortBatchPackageList.CreateRequest(provider)
			request.ContextRecordID = recordID
			If (filter Is Nothing = false) Then				
				request.Parameters = filter.BuildDataFormItemForFilter
			End If
			Return request
		End Function
		
		''' <summary>
		''' Throws ArgumentException for a Nothing or empty recordID before building anything. It
		''' then repeats the filtered CreateRequest logic inline, so changes to request building
		''' belong in both places.
		''' </summary>
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchPackageListFilterData) As DirectMarketingEffortBatchPackageListRow()			
			If (String.IsNullOrEmpty(recordID) = true) Then				
				Throw New ArgumentException("recordID is required for this datalist.", "recordID")
			End If
			
			Dim request As DataListLoadRequest = DirectMarketingEffortBatchPackageList.CreateRequest(provider)
			request.ContextRecordID = recordID
			' Reads as (filter Is Nothing) = False because Is and = group left to right at equal
			' precedence.
			If (filter Is Nothing = False) Then				
				request.Parameters = filter.BuildDataFormItemForFilter
			End If
			Return DirectMarketingEffortBatchPackageList.GetRows(provider, request)
		End Function
		
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DirectMarketingEffortBatchPackageListRow()			
			'call GetListRows, passing the delegate function
			Return Blackbaud.AppFx.WebAPI.DataListServices.GetListRows(Of DirectMarketingEffortBatchPackageListRow)(provider, DirectMarketingEffortBatchPackageList._rowFactoryDelegate, request)
		End Function
		
		''' <summary>
		''' Maps already-held result rows with the same factory, without sending a request.
		''' </summary>
		Public Shared Function GetRows(ByVal rows As DataListResultRow()) As DirectMarketingEffortBatchPackageListRow()			
			Return DataListServices.LoadResults(Of DirectMarketingEffortBatchPackageListRow)(rows, DirectMarketingEffortBatchPackageList._rowFactoryDelegate)
		End Function
		
		''' <summary>
		''' Returns the untyped reply, with no row factory and so no column-count check.
		''' </summary>
		Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply			
			Return DataListServices.LoadResults(provider, request)
		End Function
	End Class
	
	''' <summary>
	''' One typed result row. The public constructor leaves every field at its default (False,
	''' Nothing, Guid.Empty, 0), while the Friend constructor fills them from string values.
	''' </summary>
	<Serializable> _
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class DirectMarketingEffortBatchPackageListRow	

		Private _EXISTINGPACKAGE As Boolean
		
		Private _NAME As String
		
		Private _DESCRIPTION As String
		
		Private _CODEVALUEID As System.Guid
		
		Private _CODEVALUE As String
		
		Private _CODEFORMAT As String
		
		Private _CODEREGEX As String
		
		Private _CODE As String
		
		Private _CHANNELCODEVALUEID As System.Guid
		
		Private _CHANNELCODEVALUE As String
		
		Private _CHANNELCODEFORMAT As String
		
		Private _CHANNELCODEREGEX As String
		
		Private _CHANNELCODE As String
		
		Private _CATEGORYCODEID As System.Guid
		
		Private _CATEGORY As String
		
		Private _COST As Decimal
		
        Private _COSTDISTRIBUTIONMETHODCODE As Byte
		
		Private _COSTDISTRIBUTIONMETHOD As String
		
        Private _PACKAGETYPECODE As Byte
		
		Private _PACKAGETYPE As String
        
		Private _SITE As String
		
		Private _SITEID As System.Guid
		
		Public Property EXISTINGPACKAGE As Boolean
			Get
				Return Me._EXISTINGPACKAGE
			End Get
			Set(ByVal value As Boolean)
				Me._EXISTINGPACKAGE = value
			End Set
		End Property
		
		Public Property NAME As String
			Get
				Return Me._NAME
			End Get
			Set(ByVal value As String)
				Me._NAME = value
			End Set
		End Property
		
		Public Property DESCRIPTION As String
			Get
				Return Me._DESCRIPTION
			End Get
			Set(ByVal value As String)
				Me._DESCRIPTION = value
			End Set
		End Property
		
		Public Property CODEVALUEID As System.Guid
			Get
				Return Me._CODEVALUEID
			End Get
			Set(ByVal value As System.Guid)
				Me._CODEVALUEID = value
			End Set
		End Property

		Public Property CODEVALUE As String
			Get
				Return Me._CODEVALUE
			End Get
			Set(ByVal value As String)
				Me._CODEVALUE = value
			End Set
		End Property

		Public Property CODEFORMAT As String
			Get
				Return Me._CODEFORMAT
			End Get
			Set(ByVal value As String)
				Me._CODEFORMAT = value
			End Set
		End Property

		Public Property CODEREGEX As String
			Get
				Return Me._CODEREGEX
			End Get
			Set(ByVal value As String)
				Me._CODEREGEX = value
			End Set
		End Property

		Public Property CODE As String
			Get
				Return Me._CODE
			End Get
			Set(ByVal value As String)
				Me._CODE = value
			End Set
		End Property

		Public Property CHANNELCODEVALUEID As System.Guid
			Get
				Return Me._CHANNELCODEVALUEID
			End Get
			Set(ByVal value As System.Guid)
				Me._CHANNELCODEVALUEID = value
			End Set
		End Property

		Public Property CHANNELCODEVALUE As String
			Get
				Return Me._CHANNELCODEVALUE
			End Get
			Set(ByVal value As String)
				Me._CHANNELCODEVALUE = value
			End Set
		End Property

		Public Property CHANNELCODEFORMAT As String
			Get
				Return Me._CHANNELCODEFORMAT
			End Get
			Set(ByVal value As String)
				Me._CHANNELCODEFORMAT = value
			End Set
		End Property

		Public Property CHANNELCODEREGEX As String
			Get
				Return Me._CHANNELCODEREGEX
			End Get
			Set(ByVal value As String)
				Me._CHANNELCODEREGEX = value
			End Set
		End Property

		Public Property CHANNELCODE As String
			Get
				Return Me._CHANNELCODE
			End Get
			Set(ByVal value As String)
				Me._CHANNELCODE = value
			End Set
		End Property

		Public Property CATEGORYCODEID As System.Guid
			Get
				Return Me._CATEGORYCODEID
			End Get
			Set(ByVal value As System.Guid)
				Me._CATEGORYCODEID = value
			End Set
		End Property

		Public Property CATEGORY As String
			Get
				Return Me._CATEGORY
			End Get
			Set(ByVal value As String)
				Me._CATEGORY = value
			End Set
		End Property

		Public Property COST As Decimal
			Get
				Return Me._COST
			End Get
			Set(ByVal value As Decimal)
				Me._COST = value
			End Set
		End Property

		Public Property COSTDISTRIBUTIONMETHODCODE As Byte
			Get
				Return Me._COSTDISTRIBUTIONMETHODCODE
			End Get
			Set(ByVal value As Byte)
				Me._COSTDISTRIBUTIONMETHODCODE = value
			End Set
		End Property

		Public Property COSTDISTRIBUTIONMETHOD As String
			Get
				Return Me._COSTDISTRIBUTIONMETHOD
			End Get
			Set(ByVal value As String)
				Me._COSTDISTRIBUTIONMETHOD = value
			End Set
		End Property

		Public Property PACKAGETYPECODE As Byte
			Get
				Return Me._PACKAGETYPECODE
			End Get
			Set(ByVal value As Byte)
				Me._PACKAGETYPECODE = value
			End Set
		End Property

		Public Property PACKAGETYPE As String
			Get
				Return Me._PACKAGETYPE
			End Get
			Set(ByVal value As String)
				Me._PACKAGETYPE = value
			End Set
		End Property

		Public Property SITE As String
			Get
				Return Me._SITE
			End Get
			Set(ByVal value As String)
				Me._SITE = value
			End Set
		End Property

		Public Property SITEID As System.Guid
			Get
				Return Me._SITEID
			End Get
			Set(ByVal value As System.Guid)
				Me._SITEID = value
			End Set
		End Property

		Public Sub New()			
			MyBase.New()
		End Sub

		''' <summary>
		''' Runs the column-count check with the spec id, then reads indices 0 through 21, so the
		''' array must hold at least twenty-two entries or indexing throws. Booleans, Guids, the
		''' Decimal and the Bytes go through DataListUtility converters, and everything else is
		''' stored as text. The order of assignments must follow the list's column order.
		''' </summary>
		Friend Sub New(ByVal dataListRowValues As String())			
			DataListServices.ValidateDataListOutputColumnCount(21, dataListRowValues, DirectMarketingEffortBatchPackageList.SpecId)
			Me._EXISTINGPACKAGE = DataListUtility.DataListStringValueToBool(dataListRowValues(0))
			Me._NAME = dataListRowValues(1)
			Me._DESCRIPTION = dataListRowValues(2)
			Me._CODEVALUEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(3))
			Me._CODEVALUE = dataListRowValues(4)
			Me._CODEFORMAT = dataListRowValues(5)
			Me._CODEREGEX = dataListRowValues(6)
			Me._CODE = dataListRowValues(7)
			' Indices 8 to 12 repeat the id, value, format, pattern and code layout of indices 3
			' to 7, this time for the channel code.
			Me._CHANNELCODEVALUEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(8))
			Me._CHANNELCODEVALUE = dataListRowValues(9)
			Me._CHANNELCODEFORMAT = dataListRowValues(10)
			Me._CHANNELCODEREGEX = dataListRowValues(11)
			Me._CHANNELCODE = dataListRowValues(12)
			Me._CATEGORYCODEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(13))
			Me._CATEGORY = dataListRowValues(14)
			' Cost goes through the Decimal converter. The Byte codes at 16 and 18 each sit just
			' before their text form at 17 and 19, and the two are not checked against each other.
			Me._COST = DataListUtility.DataListStringValueToDec(dataListRowValues(15))
			Me._COSTDISTRIBUTIONMETHODCODE = DataListUtility.DataListStringValueToByte(dataListRowValues(16))
			Me._COSTDISTRIBUTIONMETHOD = dataListRowValues(17)
			Me._PACKAGETYPECODE = DataListUtility.DataListStringValueToByte(dataListRowValues(18))
			Me._PACKAGETYPE = dataListRowValues(19)
			Me._SITE = dataListRowValues(20)
			Me._SITEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(21))
		End Sub
    End Class
	
	''' <summary>
	''' Optional narrowing for the list, holding one nullable package id.
	''' </summary>
	<Serializable> _
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")>
	Public NotInheritable Class DirectMarketingEffortBatchPackageListFilterData    
    
		Private _PACKAGEID As Global.System.Nullable(Of System.Guid)
		
		<DebuggerNonUserCode()>
		Public Sub New
		End Sub
		
		Public Property PACKAGEID As Global.System.Nullable(Of System.Guid)
			Get
				Return Me._PACKAGEID
			End Get
			Set(ByVal value As System.Nullable(Of System.Guid))
				Me._PACKAGEID = value
			End Set
		End Property
        
        ''' <summary>
        ''' Assigning the Nullable to Object boxes it, and an unset PACKAGEID boxes to Nothing
        ''' before reaching SetValueIfNotNull. When the item then has Values of Nothing or a zero
        ''' count, Nothing is returned, so a caller gets either an item with at least one value or
        ''' Nothing.
        ''' </summary>
        Friend Function BuildDataFormItemForFilter() As Global.Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem    
			Dim result As Global.Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Global.Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
			Dim value As Object = Nothing
			value = Me.PACKAGEID
			result.SetValueIfNotNull("PACKAGEID", value)
			If (((result.Values Is Nothing = False) _
						AndAlso (result.Values.Count <> 0)) = False) Then  
				Return Nothing 
			End If
			Return result
		End Function
    End Class
End Namespace
