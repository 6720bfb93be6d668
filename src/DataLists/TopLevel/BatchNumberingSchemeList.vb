Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports System.Collections.Generic
Imports System.Linq

Namespace DataLists.TopLevel
   
   '''<summary>
   '''Row for BatchNumberingSchemeList.
   '''</summary>
   <Serializable()> _
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class BatchNumberingSchemeListRow
      
      
      Public Property [ID] As Guid
      
      Public Property [NAME] As String
      
      Public Property [NEXTBATCHNUMBER] As String
      
      Public Sub New()
      End Sub
      
      ''' <summary>
      ''' Three columns, read by index 0 to 2; the value 2 passed to the check is the last index,
      ''' not the count.
      ''' </summary>
      Friend Sub New(ByVal dataListRowValues() As String)
         DataListServices.ValidateDataListOutputColumnCount(2, dataListRowValues, BatchNumberingSchemeList.SpecId)
         Me.ID = Blackbaud.AppFx.DataListUtility.DataListStringValueToGuid(dataListRowValues(0))
         Me.NAME = dataListRowValues(1)
         ' Kept as the raw string; no numeric parsing is done here.
         Me.NEXTBATCHNUMBER = dataListRowValues(2)
      End Sub
   End Class
   
   '''<summary>
   '''This datalist is used to get the batch numbering schemes that are available in the system.
   '''</summary>
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class BatchNumberingSchemeList
      
      ''' <summary>
      ''' Spec identifier sent with every request this class builds.
      ''' </summary>
      Private Shared ReadOnly _specId As Guid = New Guid("94e5aa54-f8ba-435b-aa12-6e2c63d8c868")
      
      Private Shared ReadOnly _rowFactoryDelegate As DataListRowFactoryDelegate(Of BatchNumberingSchemeListRow) = AddressOf CreateListRow
      
      Private Sub New()
      End Sub
      
      Public Shared ReadOnly Property SpecId As Guid
         Get
            Return _specId
         End Get
      End Property
      
      Private Shared Function CreateListRow(ByVal rowValues() As String) As BatchNumberingSchemeListRow
         Return New BatchNumberingSchemeListRow(rowValues)
      End Function
      
      Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As DataListLoadRequest
         Return DataListServices.CreateDataListLoadRequest(provider, BatchNumberingSchemeList.SpecId)
      End Function
      
      ''' <summary>
      ''' This list takes no context record or filter, so a bare request is enough.
      ''' </summary>
      Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider) As BatchNumberingSchemeListRow()
         Dim request As DataListLoadRequest = CreateRequest(provider)
         Return GetRows(provider, request)
      End Function
      
      Public Shared Function GetRows(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As BatchNumberingSchemeListRow()
         Return DataListServices.GetListRows(Of BatchNumberingSchemeListRow)(provider, _rowFactoryDelegate, request)
      End Function
      
      ''' <summary>
      ''' Converts rows the caller already has, without a call to the web service.
      ''' </summary>
      Public Shared Function GetRows(ByVal rows() As DataListResultRow) As BatchNumberingSchemeListRow()
         Return DataListServices.LoadResults(Of BatchNumberingSchemeListRow)(rows, _rowFactoryDelegate)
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
End Namespace
