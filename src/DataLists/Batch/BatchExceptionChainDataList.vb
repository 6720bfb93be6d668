' Loads rows of one server data list for a context record and turns each returned string array
' into a typed row object. GetRows with a record id builds a load request, sets the id as its
' context record and passes it on. The library then calls back into the shared row factory once
' per result row. The row's Friend constructor maps values by position, so the order of its
' assignments must match the column order of the list output.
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
	''' Has only shared members, and the private constructor keeps it from being instantiated, so
	''' every call goes through the class name.
	''' </summary>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")>
	Public NotInheritable Class BatchExceptionChainDataList
	
		''' <summary>
		''' Fixed identifier of the data list spec. It is used for every request built here and is
		''' also passed to the column-count check in the row constructor.
		''' </summary>
		Private Shared ReadOnly _specId As System.Guid = New System.Guid("26dda70e-ff83-42d9-bec0-10b534b3ee13")
		
		''' <summary>
		''' Built once and reused. The library receives this delegate and invokes CreateListRow for
		''' each result row, which is how untyped string arrays become
		''' BatchExceptionChainDataListRow objects.
		''' </summary>
		Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of BatchExceptionChainDataListRow) = New DataListRowFactoryDelegate(Of BatchExceptionChainDataListRow)(AddressOf BatchExceptionChainDataList.CreateListRow)
		
		Private Sub New()			
			MyBase.New
		End Sub
		
		Public Shared ReadOnly Property SpecId As System.Guid
			Get
				Return BatchExceptionChainDataList._specId
			End Get
		End Property
		
		Private Shared Function CreateListRow(ByVal rowValues As String()) As BatchExceptionChainDataListRow			
			Return New BatchExceptionChainDataListRow(rowValues)
		End Function
		
		''' <summary>
		''' Returns a bare request with no context record. Only the recordID overload of GetRows
		''' enforces the record id, so a caller that uses this directly must set ContextRecordID
		''' itself.
		''' </summary>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest			
			Return DataListServices.CreateDataListLoadRequest(provider, BatchExceptionChainDataList.SpecId)
		End Function
		
		''' <summary>
		''' A recordID that is Nothing or empty throws ArgumentException, naming recordID, before
		''' any request exists. Any other text is passed through unchanged as the context record.
		''' </summary>
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchExceptionChainDataListRow()			
			If (String.IsNullOrEmpty(recordID) = true) Then				
				Throw New ArgumentException("recordID is required for this datalist.", "recordID")
			End If
			Dim request As DataListLoadRequest = BatchExceptionChainDataList.CreateRequest(provider)
			request.ContextRecordID = recordID
			Return BatchExceptionChainDataList.GetRows(provider, request)
		End Function
		
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As BatchExceptionChainDataListRow()			
			'call GetListRows, passing the delegate function
			Return Blackbaud.AppFx.WebAPI.DataListServices.GetListRows(Of BatchExceptionChainDataListRow)(provider, BatchExceptionChainDataList._rowFactoryDelegate, request)
		End Function
		
		''' <summary>
		''' Converts rows the caller already holds, with the same factory as the other overloads and
		''' no request of its own.
		''' </summary>
		Public Shared Function GetRows(ByVal rows As DataListResultRow()) As BatchExceptionChainDataListRow()			
			Return DataListServices.LoadResults(Of BatchExceptionChainDataListRow)(rows, BatchExceptionChainDataList._rowFactoryDelegate)
		End Function
		
		''' <summary>
		''' Returns the library's untyped reply for the request. The row factory is not involved, so
		''' the column-count check in the row constructor does not run here.
		''' </summary>
		Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply			
			Return DataListServices.LoadResults(provider, request)
		End Function
	End Class
	
	''' <summary>
	''' Typed form of one result row. The public constructor leaves the fields at their defaults
	''' (Guid.Empty, Nothing, 0, False), while the Friend constructor fills them from the list's
	''' string values.
	''' </summary>
	<Serializable>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")>
	Public NotInheritable Class BatchExceptionChainDataListRow
	
		Private _ID As System.Guid
		
		Private _BATCHNUMBER As String
		
		Private _DESCRIPTION As String
		
		Private _OWNER As String
		
		Private _STATUS As String
		
		Private _CATEGORY As String
		
		Private _STATUSCODE As Byte
		
		Private _CONTROLREPORTVISIBLE As Boolean
		
		Private _EXCEPTIONREPORTVISIBLE As Boolean
		
		Private _LEVEL As Integer
		
		Private _REPORTID As System.Guid
		
		Public Property ID As System.Guid
			Get
				Return Me._ID
			End Get
			Set
				Me._ID = value
			End Set
		End Property
		
		Public Property BATCHNUMBER As String
			Get
				Return Me._BATCHNUMBER
			End Get
			Set
				Me._BATCHNUMBER = value
			End Set
		End Property
		
		Public Property DESCRIPTION As String
			Get
				Return Me._DESCRIPTION
			End Get
			Set
				Me._DESCRIPTION = value
			End Set
		End Property
		
		Public Property OWNER As String
			Get
				Return Me._OWNER
			End Get
			Set
				Me._OWNER = value
			End Set
		End Property
		
		Public Property STATUS As String
			Get
				Return Me._STATUS
			End Get
			Set
				Me._STATUS = value
			End Set
		End Property
		
		Public Property CATEGORY As String
			Get
				Return Me._CATEGORY
			End Get
			Set
				Me._CATEGORY = value
			End Set
		End Property
		
		Public Property STATUSCODE As Byte
			Get
				Return Me._STATUSCODE
			End Get
			Set
				Me._STATUSCODE = value
			End Set
		End Property
		
		Public Property CONTROLREPORTVISIBLE As Boolean
			Get
				Return Me._CONTROLREPORTVISIBLE
			End Get
			Set
				Me._CONTROLREPORTVISIBLE = value
			End Set
		End Property
		
		Public Property EXCEPTIONREPORTVISIBLE As Boolean
			Get
				Return Me._EXCEPTIONREPORTVISIBLE
			End Get
			Set
				Me._EXCEPTIONREPORTVISIBLE = value
			End Set
		End Property
		
		Public Property LEVEL As Integer
			Get
				Return Me._LEVEL
			End Get
			Set
				Me._LEVEL = value
			End Set
		End Property
		
		Public Property REPORTID As System.Guid
			Get
				Return Me._REPORTID
			End Get
			Set
				Me._REPORTID = value
			End Set
		End Property
		
		Public Sub New()			
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Calls the library column-count check with the spec id before any field is set, then
		''' reads indices 0 through 10. The array therefore needs at least eleven entries, or
		''' indexing throws IndexOutOfRangeException. Typed columns go through DataListUtility
		''' converters, and text columns are stored as given.
		''' </summary>
		Friend Sub New(ByVal dataListRowValues As String())			
			DataListServices.ValidateDataListOutputColumnCount(10, dataListRowValues, BatchExceptionChainDataList.SpecId)
			Me._ID = DataListUtility.DataListStringValueToGuid(dataListRowValues(0))
			Me._BATCHNUMBER = dataListRowValues(1)
			Me._DESCRIPTION = dataListRowValues(2)
			Me._OWNER = dataListRowValues(3)
			Me._STATUS = dataListRowValues(4)
			Me._CATEGORY = dataListRowValues(5)
			Me._STATUSCODE = DataListUtility.DataListStringValueToByte(dataListRowValues(6))
			Me._CONTROLREPORTVISIBLE = DataListUtility.DataListStringValueToBool(dataListRowValues(7))
			Me._EXCEPTIONREPORTVISIBLE = DataListUtility.DataListStringValueToBool(dataListRowValues(8))
			Me._LEVEL = DataListUtility.DataListStringValueToInt(dataListRowValues(9))
			Me._REPORTID = DataListUtility.DataListStringValueToGuid(dataListRowValues(10))
		End Sub
	End Class
End Namespace
