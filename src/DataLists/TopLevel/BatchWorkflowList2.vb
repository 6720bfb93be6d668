Option Explicit On
Option Strict On

Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.WebAPI
Imports DataListUtility = Blackbaud.AppFx.DataListUtility

Namespace DataLists.TopLevel
''' <summary>Dataview used to load a list of records Batch Workflows alternate.</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchWorkflowList2

	''' <summary>
	''' List specification ID passed to every request this class creates and to the row column
	''' check.
	''' </summary>
	Private Shared ReadOnly _specId As Guid = New Guid("a6c7601f-e436-4bae-8776-35c30e27936c")
	''' <summary>
	''' Factory that GetRows hands to DataListServices to build a BatchWorkflowList2Row from each
	''' row's values.
	''' </summary>
	Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of BatchWorkflowList2Row) = AddressOf CreateListRow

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
	Private Shared Function CreateListRow(ByVal rowValues As String()) As BatchWorkflowList2Row
		Return New BatchWorkflowList2Row(rowValues)
	End Function

	''' <summary>
	''' Creates a new DataList load request.
	''' </summary>
	Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataListLoadRequest
		' This class offers no filter overload. The request goes as created unless the caller sets
		' Parameters.
		Return DataListServices.CreateDataListLoadRequest(provider, SpecId)
    End Function


    ''' <summary>
    ''' Loads the Data List.
    ''' Creates a new load request, performs the call and returns the data.
    ''' </summary>
    Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider) As BatchWorkflowList2Row()
        Dim request As ServiceProxy.DataListLoadRequest = CreateRequest(provider)
        ' Takes the same path as a request the caller built.
        Return GetRows(provider, request)
    End Function

    ''' <summary>
    ''' Loads the Data List.
    ''' Calls a previously created load request, performs the call and returns the data.
    ''' </summary>
    Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataListLoadRequest) As BatchWorkflowList2Row()
        Return DataListServices.GetListRows(provider, _rowFactoryDelegate, request)
    End Function

    ''' <summary>
    ''' Loads the Data List with a receieved DataListResult.
    ''' </summary>
    Public Shared Function GetRows(rows As ServiceProxy.DataListResultRow()) As BatchWorkflowList2Row()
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

''' <summary>One row of data loaded for the Batch Workflows alternate list.</summary>
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchWorkflowList2Row

	#Region " Initialization "

	''' <summary>Class Constructor</summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>Class Constructor</summary>
	Friend Sub New(ByVal dataListRowValues As String())
        ' The number passed is the highest index used below: 1, for the ID and NAME values.
        DataListServices.ValidateDataListOutputColumnCount(1, dataListRowValues, BatchWorkflowList2.SpecId)

		' Column 0 is the ID as text and is converted to a Guid. Column 1 is kept as text. Both
		' lines set auto-property backing fields.
		Me._ID = DataListUtility.DataListStringValueToGuid(dataListRowValues(0))
		Me._NAME = dataListRowValues(1)

    End Sub

	#End Region

	#Region " ID "

	''' <summary>Get and set the value for ID.</summary>
	Public Property ID As Guid

	#End Region

	#Region " NAME "

	''' <summary>Get and set the value for NAME.</summary>
	Public Property NAME As String


	#End Region

End Class

End Namespace
