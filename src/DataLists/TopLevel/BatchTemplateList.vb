Option Explicit On
Option Strict On

Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.WebAPI
Imports DataListUtility = Blackbaud.AppFx.DataListUtility

Namespace DataLists.TopLevel
''' <summary>Dataview used to load a list of records Batch Templates.</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchTemplateList

	''' <summary>
	''' List specification ID passed to every request this class creates and to the row column
	''' check.
	''' </summary>
	Private Shared ReadOnly _specId As Guid = New Guid("d68a12d1-d9ab-4af9-8b02-00e1e9ee6b66")
	''' <summary>
	''' Factory that GetRows hands to DataListServices to build a BatchTemplateListRow from each
	''' row's string values. Its type matches CreateListRow.
	''' </summary>
	Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of BatchTemplateListRow) = AddressOf CreateListRow

	''' <summary>
	''' Private so the class is never instantiated; it only exposes shared members.
	''' </summary>
	Private Sub New()
	End Sub

	''' <summary>The DataList Specification ID for this method.</summary>
	Public Shared ReadOnly Property SpecId As Guid
		Get
			Return _specId
		End Get
	End Property


	''' <summary>Row Constructor</summary>
	Private Shared Function CreateListRow(ByVal rowValues As String()) As BatchTemplateListRow
		' Each call parses one row. A row with the wrong column count fails in the row
		' constructor.
		Return New BatchTemplateListRow(rowValues)
	End Function

	''' <summary>
	''' Creates a new DataList load request.
	''' </summary>
	Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataListLoadRequest
		' A request with no parameters loads the list unfiltered.
		Return DataListServices.CreateDataListLoadRequest(provider, SpecId)
	End Function

		
	''' <summary>
	''' Creates a new DataList load request.
	''' </summary>
	Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal filter As BatchTemplateListFilterData) As ServiceProxy.DataListLoadRequest
		Dim request As ServiceProxy.DataListLoadRequest = CreateRequest(provider)
		' A Nothing filter leaves Parameters as the new request made it, so the list loads
		' unfiltered.
		If filter IsNot Nothing Then request.Parameters = filter.BuildDataFormItemForFilter
		Return request
	End Function


	''' <summary>
	''' Loads the Data List filtered by the filter argument passed in.
	''' Creates a new load request, loads the list using the given filter (or no filter if nothing is passed in),
	''' performs the call and returns the data.
	''' </summary>
Public Shared Function GetRows( ByVal provider As AppFxWebServiceProvider, ByVal filter As BatchTemplateListFilterData ) As BatchTemplateListRow()
		Dim request As ServiceProxy.DataListLoadRequest = CreateRequest(provider)
		' Same steps as CreateRequest(provider, filter); keep the two in step when filter handling
		' changes.
		If filter IsNot Nothing Then request.Parameters = filter.BuildDataFormItemForFilter
		Return GetRows(provider, request)
	End Function

	''' <summary>
	''' Loads the Data List.
	''' Calls a previously created load request, performs the call and returns the data.
	''' </summary>
	Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataListLoadRequest) As BatchTemplateListRow()
        ' Sends the request and converts every returned row through the factory.
        Return DataListServices.GetListRows(provider, _rowFactoryDelegate, request)
	End Function

	''' <summary>
	''' Loads the Data List with a receieved DataListResult.
	''' </summary>
	Public Shared Function GetRows(rows As ServiceProxy.DataListResultRow()) As BatchTemplateListRow()
        ' Takes no provider. It only converts rows already received, such as those in a
        ' LoadResults reply.
        Return DataListServices.LoadResults(rows, _rowFactoryDelegate)
	End Function


	'''<summary>Load additional rows from the list.</summary> 
	Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, request As ServiceProxy.DataListLoadRequest) As ServiceProxy.DataListLoadReply
        ' Returns the raw reply. Pass its rows to GetRows(rows) to get typed rows.
        Return DataListServices.LoadResults(provider, request)
	End Function

End Class

''' <summary>One row of data loaded for the Batch Templates list.</summary>
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchTemplateListRow

	#Region " Initialization "

	''' <summary>Class Constructor</summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>Class Constructor</summary>
	Friend Sub New(ByVal dataListRowValues As String())
        ' The check runs before any index is read. The number passed is the highest index used
        ' below: 13, which reads 14 values.
        DataListServices.ValidateDataListOutputColumnCount(13, dataListRowValues, BatchTemplateList.SpecId)

		' Values are positional. Each index must match the column order of the list specification,
		' and an inserted column shifts every field after it.
		Me._ID = DataListUtility.DataListStringValueToGuid(dataListRowValues(0))
		' These lines set the backing fields of the auto-properties below. Visual Basic names them
		' with a leading underscore and matches names without regard to case.
		Me._Name = dataListRowValues(1)
		Me._Description = dataListRowValues(2)
		Me._CATEGORY = dataListRowValues(3)
		Me._TYPE = dataListRowValues(4)
		' Boolean, Guid and Integer columns arrive as strings and are converted by
		' DataListUtility. Text columns are kept as sent.
		Me._INACTIVE = DataListUtility.DataListStringValueToBool(dataListRowValues(5))
		Me._SITE = dataListRowValues(6)
		Me._BATCHWORKFLOWID = dataListRowValues(7)
		Me._BATCHNUMBERINGSCHEMEID = dataListRowValues(8)
		Me._ACTIVE = DataListUtility.DataListStringValueToBool(dataListRowValues(9))
		Me._IMPORTONLY = DataListUtility.DataListStringValueToBool(dataListRowValues(10))
		Me._TEMPLATEUSECODE = DataListUtility.DataListStringValueToInt(dataListRowValues(11))
		Me._INUSE = DataListUtility.DataListStringValueToBool(dataListRowValues(12))
		Me._ALLOWSIMPORT = DataListUtility.DataListStringValueToBool(dataListRowValues(13))

    End Sub

	#End Region

	#Region " ID "

	''' <summary>Get and set the value for ID.</summary>
	Public Property ID As Guid

	#End Region

	#Region " Name "

	''' <summary>Get and set the value for Name.</summary>
	Public Property Name As String

	#End Region

	#Region " Description "

	''' <summary>Get and set the value for Description.</summary>
	Public Property Description As String

	#End Region

	#Region " CATEGORY "

	''' <summary>Get and set the value for CATEGORY.</summary>
	Public Property CATEGORY As String

	#End Region

	#Region " TYPE "

	''' <summary>Get and set the value for TYPE.</summary>
	Public Property TYPE As String

	#End Region

	#Region " INACTIVE "

	''' <summary>Get and set the value for INACTIVE.</summary>
	Public Property INACTIVE As Boolean

	#End Region

	#Region " SITE "

	''' <summary>Get and set the value for SITE.</summary>
	Public Property SITE As String

	#End Region

	#Region " BATCHWORKFLOWID "

	''' <summary>Get and set the value for BATCHWORKFLOWID.</summary>
	Public Property BATCHWORKFLOWID As String

	#End Region

	#Region " BATCHNUMBERINGSCHEMEID "

	''' <summary>Get and set the value for BATCHNUMBERINGSCHEMEID.</summary>
	Public Property BATCHNUMBERINGSCHEMEID As String

	#End Region

	#Region " ACTIVE "

	''' <summary>Get and set the value for ACTIVE.</summary>
	Public Property ACTIVE As Boolean

	#End Region

	#Region " IMPORTONLY "

	''' <summary>Get and set the value for IMPORTONLY.</summary>
	Public Property IMPORTONLY As Boolean

	#End Region

	#Region " TEMPLATEUSECODE "

	''' <summary>Get and set the value for TEMPLATEUSECODE.</summary>
	Public Property TEMPLATEUSECODE As Integer

	#End Region

	#Region " INUSE "

	''' <summary>Get and set the value for INUSE.</summary>
	Public Property INUSE As Boolean

	#End Region

	#Region " ALLOWSIMPORT "

	''' <summary>Get and set the value for ALLOWSIMPORT.</summary>
	Public Property ALLOWSIMPORT As Boolean


	#End Region

End Class

End Namespace
