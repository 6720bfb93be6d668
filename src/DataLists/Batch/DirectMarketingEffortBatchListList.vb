' Fetches a server data list for a context record, optionally narrowed by a list id, and maps each
' result to a typed row. GetRows checks the record id, builds a request, attaches the filter's
' parameters and sends it. The library then calls the shared factory once per result, which runs
' the row's positional constructor. The filter class turns its nullable field into a form item, or
' into Nothing when the item holds no values, and that result becomes the request's Parameters.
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
	''' Has only shared members, and the private constructor blocks instances.
	''' </summary>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> 
	Public NotInheritable Class DirectMarketingEffortBatchListList

		''' <summary>
		''' Spec identifier used when creating every request and in the row constructor's
		''' column-count check.
		''' </summary>
		Private Shared ReadOnly _specId As System.Guid = New System.Guid("fd68e595-7b28-4945-a39f-91eef902c1b2")

		''' <summary>
		''' A single delegate to CreateListRow, created once and handed to the library, which calls
		''' it once per result row.
		''' </summary>
		Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of DirectMarketingEffortBatchListListRow) = New DataListRowFactoryDelegate(Of DirectMarketingEffortBatchListListRow)(AddressOf DirectMarketingEffortBatchListList.CreateListRow)
		
		Private Sub New()			
			MyBase.New
		End Sub
		
		Public Shared ReadOnly Property SpecId As System.Guid
			Get
				Return DirectMarketingEffortBatchListList._specId
			End Get
		End Property
		
		Private Shared Function CreateListRow(ByVal rowValues As String()) As DirectMarketingEffortBatchListListRow			
			Return New DirectMarketingEffortBatchListListRow(rowValues)
		End Function
		
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest			
			Return DataListServices.CreateDataListLoadRequest(provider, DirectMarketingEffortBatchListList.SpecId)
		End Function
		
		''' <summary>
		''' Builds a request without checking recordID, so unlike GetRows it accepts Nothing or
		''' empty. A Nothing filter leaves Parameters as created. A supplied filter always
		''' overwrites Parameters, with Nothing if its built item has no values.
		''' </summary>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchListListFilterData) As DataListLoadRequest			
			Dim request As DataListLoadRequest = DirectMarketingEffortBatchListList.CreateRequest(provider)
			request.ContextRecordID = recordID
			If (filter Is Nothing = false) Then				
				request.Parameters = filter.BuildDataFormItemForFilter
			End If
			Return request
		End Function
		
		''' <summary>
		''' After the null-or-empty check, this repeats the filter handling of the three-argument
		''' CreateRequest inline rather than calling it. A change to how the request is built must
		''' be made in both places.
		''' </summary>
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchListListFilterData) As DirectMarketingEffortBatchListListRow()			
			If (String.IsNullOrEmpty(recordID) = true) Then				
				Throw New ArgumentException("recordID is required for this datalist.", "recordID")
			End If
			
			Dim request As DataListLoadRequest = DirectMarketingEffortBatchListList.CreateRequest(provider)
			request.ContextRecordID = recordID
			' Is and = share precedence and group left to right, so this reads as (filter Is
			' Nothing) = False, which is true only for a supplied filter.
			If (filter Is Nothing = False) Then				
				request.Parameters = filter.BuildDataFormItemForFilter
			End If
			Return DirectMarketingEffortBatchListList.GetRows(provider, request)
		End Function
		
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DirectMarketingEffortBatchListListRow()			
			'call GetListRows, passing the delegate function
			Return Blackbaud.AppFx.WebAPI.DataListServices.GetListRows(Of DirectMarketingEffortBatchListListRow)(provider, DirectMarketingEffortBatchListList._rowFactoryDelegate, request)
		End Function
		
		''' <summary>
		''' Maps rows the caller already holds with the same factory, sending no request.
		''' </summary>
		Public Shared Function GetRows(ByVal rows As DataListResultRow()) As DirectMarketingEffortBatchListListRow()			
			Return DataListServices.LoadResults(Of DirectMarketingEffortBatchListListRow)(rows, DirectMarketingEffortBatchListList._rowFactoryDelegate)
		End Function
		
		''' <summary>
		''' Returns the untyped reply, so no row factory or column-count check is applied.
		''' </summary>
		Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply			
			Return DataListServices.LoadResults(provider, request)
		End Function
	End Class
	
	''' <summary>
	''' One typed result row. The public constructor leaves Guid.Empty, Nothing and False in every
	''' field, and the Friend constructor fills them from string values.
	''' </summary>
	<Serializable> _
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class DirectMarketingEffortBatchListListRow	

		Private _EXISTINGLIST As Boolean
		
		Private _NAME As String
		
		Private _DESCRIPTION As String
		
		Private _CODEVALUEID As System.Guid
		
		Private _CODEVALUE As String
		
		Private _CODEFORMAT As String
		
		Private _CODEREGEX As String
		
		Private _CODE As String
		
		Private _CATEGORYCODEID As System.Guid
		
		Private _CATEGORY As String
		
		Private _VENDORID As System.Guid
		
		Private _VENDOR As String
		
		Private _SITE As String
		
		Private _SITEID As System.Guid
		
		Public Property EXISTINGLIST As Boolean
			Get
				Return Me._EXISTINGLIST
			End Get
			Set(ByVal value As Boolean)
				Me._EXISTINGLIST = value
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

		Public Property VENDORID As System.Guid
			Get
				Return Me._VENDORID
			End Get
			Set(ByVal value As System.Guid)
				Me._VENDORID = value
			End Set
		End Property

		Public Property VENDOR As String
			Get
				Return Me._VENDOR
			End Get
			Set(ByVal value As String)
				Me._VENDOR = value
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
		''' Reads indices 0 through 13 after the column-count check, so the array needs at least
		''' fourteen entries. Four Guid columns and one boolean go through converters, and the rest
		''' are kept as text. CODEFORMAT and CODEREGEX are only stored; nothing here tests CODE
		''' against them.
		''' </summary>
		Friend Sub New(ByVal dataListRowValues As String())			
			DataListServices.ValidateDataListOutputColumnCount(13, dataListRowValues, DirectMarketingEffortBatchListList.SpecId)
			Me._EXISTINGLIST = DataListUtility.DataListStringValueToBool(dataListRowValues(0))
			Me._NAME = dataListRowValues(1)
			Me._DESCRIPTION = dataListRowValues(2)
			Me._CODEVALUEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(3))
			Me._CODEVALUE = dataListRowValues(4)
			Me._CODEFORMAT = dataListRowValues(5)
			Me._CODEREGEX = dataListRowValues(6)
			Me._CODE = dataListRowValues(7)
			Me._CATEGORYCODEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(8))
			Me._CATEGORY = dataListRowValues(9)
			Me._VENDORID = DataListUtility.DataListStringValueToGuid(dataListRowValues(10))
			Me._VENDOR = dataListRowValues(11)
			Me._SITE = dataListRowValues(12)
			Me._SITEID = DataListUtility.DataListStringValueToGuid(dataListRowValues(13))
		End Sub
    End Class

	
	''' <summary>
	''' Optional narrowing for the list, carrying a single nullable id.
	''' </summary>
	<Serializable> _
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")>
	Public NotInheritable Class DirectMarketingEffortBatchListListFilterData    
    
		Private _LISTID As Global.System.Nullable(Of System.Guid)
		
		<DebuggerNonUserCode()>
		Public Sub New
		End Sub
		
		Public Property LISTID As Global.System.Nullable(Of System.Guid)
			Get
				Return Me._LISTID
			End Get
			Set(ByVal value As System.Nullable(Of System.Guid))
				Me._LISTID = value
			End Set
		End Property
        
        ''' <summary>
        ''' Assigning the Nullable to an Object boxes it, and a Nullable with no value boxes to
        ''' Nothing, so an unset LISTID reaches SetValueIfNotNull as Nothing. The final check
        ''' returns Nothing rather than an empty item whenever Values is Nothing or has a count of
        ''' zero.
        ''' </summary>
        Friend Function BuildDataFormItemForFilter() As Global.Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem    
			Dim result As Global.Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Global.Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
			Dim value As Object = Nothing
			value = Me.LISTID
			result.SetValueIfNotNull("LISTID", value)
			If (((result.Values Is Nothing = False) _
						AndAlso (result.Values.Count <> 0)) = False) Then  
				Return Nothing 
			End If
			Return result
		End Function

	End Class
End Namespace
