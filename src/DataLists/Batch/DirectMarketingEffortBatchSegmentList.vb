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
	''' Shared-only entry point for the direct marketing effort batch segment data list.
	''' </summary>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> 
	Public NotInheritable Class DirectMarketingEffortBatchSegmentList

		''' <summary>
		''' Identifies the server-side data list whose columns the segment row type reads by
		''' position.
		''' </summary>
		Private Shared ReadOnly _specId As System.Guid = New System.Guid("0f2e85fa-206d-4ef6-88e6-35de07fa6a14")

		Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of DirectMarketingEffortBatchSegmentListRow) = New DataListRowFactoryDelegate(Of DirectMarketingEffortBatchSegmentListRow)(AddressOf DirectMarketingEffortBatchSegmentList.CreateListRow)

		Private Sub New()			
			MyBase.New
		End Sub
		
		Public Shared ReadOnly Property SpecId As System.Guid
			Get
				Return DirectMarketingEffortBatchSegmentList._specId
			End Get
		End Property
		
		Private Shared Function CreateListRow(ByVal rowValues As String()) As DirectMarketingEffortBatchSegmentListRow			
			Return New DirectMarketingEffortBatchSegmentListRow(rowValues)
		End Function
		
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest			
			Return DataListServices.CreateDataListLoadRequest(provider, DirectMarketingEffortBatchSegmentList.SpecId)
		End Function
		
		''' <summary>
		''' Does not check recordID, unlike GetRows. Parameters is set only when a filter is given.
		''' </summary>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchSegmentListFilterData) As DataListLoadRequest			
			Dim request As DataListLoadRequest = DirectMarketingEffortBatchSegmentList.CreateRequest(provider)
			request.ContextRecordID = recordID
			If (filter Is Nothing = false) Then				
				request.Parameters = filter.BuildDataFormItemForFilter
			End If
			Return request
		End Function
		
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String, ByVal filter As DirectMarketingEffortBatchSegmentListFilterData) As DirectMarketingEffortBatchSegmentListRow()			
			' An empty or Nothing recordID throws ArgumentException before any request is built.
			If (String.IsNullOrEmpty(recordID) = true) Then				
				Throw New ArgumentException("recordID is required for this datalist.", "recordID")
			End If
			
			' These steps repeat CreateRequest(provider, recordID, filter). Keep both in step when
			' either changes.
			Dim request As DataListLoadRequest = DirectMarketingEffortBatchSegmentList.CreateRequest(provider)
			request.ContextRecordID = recordID
			If (filter Is Nothing = False) Then				
				request.Parameters = filter.BuildDataFormItemForFilter
			End If
			Return DirectMarketingEffortBatchSegmentList.GetRows(provider, request)
		End Function
		
		Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DirectMarketingEffortBatchSegmentListRow()			
			'call GetListRows, passing the delegate function
			Return Blackbaud.AppFx.WebAPI.DataListServices.GetListRows(Of DirectMarketingEffortBatchSegmentListRow)(provider, DirectMarketingEffortBatchSegmentList._rowFactoryDelegate, request)
		End Function
		
		''' <summary>
		''' Converts rows already fetched, without another server call.
		''' </summary>
		Public Shared Function GetRows(ByVal rows As DataListResultRow()) As DirectMarketingEffortBatchSegmentListRow()			
			Return DataListServices.LoadResults(Of DirectMarketingEffortBatchSegmentListRow)(rows, DirectMarketingEffortBatchSegmentList._rowFactoryDelegate)
		End Function
		
		Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply			
			Return DataListServices.LoadResults(provider, request)
		End Function
	End Class
End Namespace
