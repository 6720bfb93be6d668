Option Explicit On
Option Strict On

Imports Blackbaud.AppFx.EditForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes

Namespace EditForms.Batch
''' <summary>
''' This class contains all of the methods for loading data from the Batch form.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class Batch

    ''' <summary>
    ''' Form specification ID used by every load request this class builds and by
    ''' BatchData.DataFormInstanceID. It is Shared ReadOnly, so only a shared initializer or shared
    ''' constructor of this class can set it.
    ''' </summary>
    Private Shared ReadOnly _specId As Guid = New Guid("e68da4c3-1d56-421f-ba9e-7ea01897e8c1")

    ''' <summary>
    ''' Private so the class is never instantiated; it only exposes shared members.
    ''' </summary>
    Private Sub New()
    End Sub

	#Region " Properties "

    ''' <summary>The DataForm Specification ID for the Batch form.</summary>
    Public Shared ReadOnly Property SpecId As Guid
        Get
            Return _specId
        End Get
    End Property

#End Region

    #Region " CreateLoadRequest functions "

    ''' <summary>
    ''' Creates a new Data Form load request.
    ''' </summary>
    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataFormLoadRequest
        ' The request names this form but no record; set RecordID before sending it.
        Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function
#End Region

    #Region " LoadData functions "

    ''' <summary>
    ''' Loads the Data Form data.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchData
        Dim request As ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
        ' The record ID picks which batch the service loads.
        request.RecordID = recordID
        ' Both LoadData overloads end in the request overload, so every load goes through one
        ' call.
        Return LoadData(provider, request)
    End Function

    ''' <summary>
    ''' Loads the Data Form data.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As BatchData
        Return DataFormServices.GetFormData(Of BatchData)(provider, request)
    End Function


#End Region

End Class

''' <summary>
''' Holds data, both incoming and out-going, for the Batch form.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchData
	Inherits EditFormData

	#Region " Initialization "

    ''' <summary>Class Constructor</summary>
    Public Sub New()
        ' Nothing as the record ID marks a new, unsaved record. The cast picks the base
        ' constructor that takes a String.
        MyBase.New(CType(Nothing, String))
    End Sub

    Friend Sub New(ByVal reply As ServiceProxy.DataFormLoadReply, ByVal request As ServiceProxy.DataFormLoadRequest)
        ' The record ID comes from the request, not the reply, so it is kept even when the reply
        ' is empty.
        MyBase.New(request.RecordID)
        ' With no reply or no item, the properties keep their defaults: CONTEXTID Nothing,
        ' USEPAGING False, ERRORFILTER "1".
        If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
            SetValues(reply.DataFormItem)
        End If
    End Sub

    ''' <summary>Class Constructor</summary>
    ''' <param name="dfi">The DataFormItem object used to populate this object.</param>
    Public Sub New(ByVal dfi As DataForms.DataFormItem)
        ' A Nothing item leaves every property at its default instead of throwing.
        If Not dfi Is Nothing Then
            SetValues(dfi)
        End If
    End Sub


    Public Sub New(ByVal dataFormItemXml As String)
        MyBase.New()
        ' The XML goes to the base class's String overload. The DataFormItem override below maps
        ' the fields.
        Me.SetValuesFromDataFormItem(dataFormItemXml)
    End Sub

#End Region


	#Region " CONTEXTID "

    ''' <summary>Get and set the value for CONTEXTID.</summary>
    Public Property CONTEXTID As Guid?

	#End Region

	#Region " USEPAGING "

    ''' <summary>Get and set the value for USEPAGING.</summary>
    Public Property USEPAGING As Boolean? = False

	#End Region

	#Region " ERRORFILTER "

    ''' <summary>Get and set the value for ERRORFILTER.</summary>
    Public Property ERRORFILTER As String = "1"


    #End Region


#region " Data Form ID "

    ''' <summary>
    ''' Ties this data to the Batch form specification, so loads and saves of it target that form.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property DataFormInstanceID As System.Guid
        Get
            Return Batch.SpecId
        End Get
    End Property

#End Region

#Region " Implementation functions for conversion to or assignment from a DataFormItem "

    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' A field is overwritten only when the item holds a value for it. Absent fields keep what the
    ''' object already had.
    ''' </summary>
    Friend Sub SetValues(ByVal dfi As DataForms.DataFormItem)
        Dim vBoolean As Boolean
        Dim vGuid As Guid
        Dim vString As String = Nothing

        vGuid = Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("CONTEXTID", vGuid) Then Me.CONTEXTID = vGuid
        vBoolean = False
        If dfi.TryGetValueForPropertyAssignment("USEPAGING", vBoolean) Then Me.USEPAGING = vBoolean
        vString = Nothing
        If dfi.TryGetValueForPropertyAssignment("ERRORFILTER", vString) Then Me.ERRORFILTER = vString
    End Sub


    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim vNull As Object = Nothing

        ' A Guid? with no value boxes to Nothing, so SetValueIfNotNull leaves the field out rather
        ' than sending an empty Guid.
        vNull = Me.CONTEXTID ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("CONTEXTID", vNull)
        vNull = Me.USEPAGING ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("USEPAGING", vNull)
        vNull = Me.ERRORFILTER
        dfi.SetValueIfNotNull("ERRORFILTER", vNull)

        Return dfi
	End Function

	#End Region

	#Region " Direct conversion to or from string encoded DataFormItemXml "


    ''' <summary>
    ''' Sends every load path through SetValues, so the field mapping lives in one place.
    ''' </summary>
    Public Overrides Sub SetValuesFromDataFormItem(dataFormItem As DataForms.DataFormItem)
        Me.SetValues(dataFormItem)
    End Sub

#End Region

End Class

End Namespace
