Option Explicit On
Option Strict On

Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.WebAPI
Imports DataListUtility = Blackbaud.AppFx.DataListUtility

Namespace DataLists.TopLevel
''' <summary>Obtains a list of Country values.</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class CountryList

	''' <summary>
	''' List specification ID passed to every request this class creates and to the row column
	''' check.
	''' </summary>
	Private Shared ReadOnly _specId As Guid = New Guid("5deda405-a746-478e-87a2-aad87b6c50f6")
	''' <summary>
	''' Factory that GetRows hands to DataListServices to build a CountryListRow from each row's
	''' values.
	''' </summary>
	Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of CountryListRow) = AddressOf CreateListRow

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
	Private Shared Function CreateListRow(ByVal rowValues As String()) As CountryListRow
		Return New CountryListRow(rowValues)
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
	Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider, ByVal filter As CountryListFilterData) As ServiceProxy.DataListLoadRequest
		Dim request As ServiceProxy.DataListLoadRequest = CreateRequest(provider)
		' A filter whose INCLUDEINACTIVE is Nothing still passes this check, but its builder
		' returns Nothing, so Parameters is set to Nothing.
		If filter IsNot Nothing Then request.Parameters = filter.BuildDataFormItemForFilter
		Return request
	End Function


	''' <summary>
	''' Loads the Data List filtered by the filter argument passed in.
	''' Creates a new load request, loads the list using the given filter (or no filter if nothing is passed in),
	''' performs the call and returns the data.
	''' </summary>
Public Shared Function GetRows( ByVal provider As AppFxWebServiceProvider, ByVal filter As CountryListFilterData ) As CountryListRow()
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
	Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataListLoadRequest) As CountryListRow()
        Return DataListServices.GetListRows(provider, _rowFactoryDelegate, request)
	End Function

	''' <summary>
	''' Loads the Data List with a receieved DataListResult.
	''' </summary>
	Public Shared Function GetRows(rows As ServiceProxy.DataListResultRow()) As CountryListRow()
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

''' <summary>One row of data loaded for the Country list.</summary>
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class CountryListRow

	#Region " Initialization "

	''' <summary>Class Constructor</summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>Class Constructor</summary>
	Friend Sub New(ByVal dataListRowValues As String())
        ' The check runs before any index is read. The number passed is the highest index used
        ' below: 9, which reads 10 values.
        DataListServices.ValidateDataListOutputColumnCount(9, dataListRowValues, CountryList.SpecId)

		' Values are positional and set the auto-property backing fields. An inserted column
		' shifts every field after it.
		Me._ID = DataListUtility.DataListStringValueToGuid(dataListRowValues(0))
		Me._Country = dataListRowValues(1)
		Me._Abbreviation = dataListRowValues(2)
		Me._Address_format = dataListRowValues(3)
		Me._Active = DataListUtility.DataListStringValueToBool(dataListRowValues(4))
		' Backs the [DEFAULT] property. The brackets are needed because Default is a Visual Basic
		' keyword.
		Me._DEFAULT = DataListUtility.DataListStringValueToBool(dataListRowValues(5))
		Me._COUNTRYCODE = dataListRowValues(6)
		Me._PHONEFORMAT = dataListRowValues(7)
		Me._ISO3166 = dataListRowValues(8)
        ' PHONEFORMATCODE is a Byte, so it holds 0 to 255.
        Me._PHONEFORMATCODE = DataListUtility.DataListStringValueToByte(dataListRowValues(9))

    End Sub

	#End Region

	#Region " ID "

	''' <summary>Get and set the value for ID.</summary>
	Public Property ID As Guid

	#End Region

	#Region " Country "

	''' <summary>Get and set the value for Country.</summary>
	Public Property Country As String

	#End Region

	#Region " Abbreviation "

	''' <summary>Get and set the value for Abbreviation.</summary>
	Public Property Abbreviation As String

	#End Region

	#Region " Address_format "

	''' <summary>Get and set the value for Address_format.</summary>
	Public Property Address_format As String

	#End Region

	#Region " Active "

	''' <summary>Get and set the value for Active.</summary>
	Public Property Active As Boolean

	#End Region

	#Region " DEFAULT "

	''' <summary>Get and set the value for DEFAULT.</summary>
	Public Property [DEFAULT] As Boolean

	#End Region

	#Region " COUNTRYCODE "

	''' <summary>Get and set the value for COUNTRYCODE.</summary>
	Public Property COUNTRYCODE As String

	#End Region

	#Region " PHONEFORMAT "

	''' <summary>Get and set the value for PHONEFORMAT.</summary>
	Public Property PHONEFORMAT As String

	#End Region

	#Region " ISO3166 "

	''' <summary>Get and set the value for ISO3166.</summary>
	Public Property ISO3166 As String

	#End Region

	#Region " PHONEFORMATCODE "

	''' <summary>Get and set the value for PHONEFORMATCODE.</summary>
	Public Property PHONEFORMATCODE As Byte


	#End Region

End Class

''' <summary>
''' Optional filter for the Country list. With INCLUDEINACTIVE left Nothing, it adds no parameters.
''' </summary>
<System.Serializable()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class CountryListFilterData

    ''' <summary>
    ''' The debugger steps over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    #Region " INCLUDEINACTIVE "

    ''' <summary>Get and set the value for INCLUDEINACTIVE.</summary>
    Public Property INCLUDEINACTIVE() As System.Nullable(Of Boolean)

	#End Region

	#Region " Filter Data Form Item "

	''' <summary>Build a DataFormItem for the Filter.</summary> 
	Friend Function BuildDataFormItemForFilter() As DataForms.DataFormItem
		Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
		' NOTE: The code uses the object datatype to take advantage of assignment from obect to string, etc.
		Dim vNull As Object = Nothing

		' A Boolean? with no value boxes to Nothing, so no INCLUDEINACTIVE value is added. False
		' is a value and is added.
		vNull = Me.INCLUDEINACTIVE ' Get the Nullabe value as an Object.
		dfi.SetValueIfNotNull("INCLUDEINACTIVE", vNull)

        ' With no values set, the builder returns Nothing rather than an empty item, so the
        ' request carries no parameters. For example, INCLUDEINACTIVE Nothing returns Nothing,
        ' while True returns an item with one value.
        If dfi.Values Is Nothing OrElse dfi.Values.Count = 0 Then
            Return Nothing
        End If
		Return dfi
	End Function

	#End Region

End Class

End Namespace
