Option Explicit On
Option Strict On

Imports Blackbaud.AppFx.EditForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes

Namespace EditForms.Batch
''' <summary>
''' Holds data, both incoming and out-going, for the BatchCommitProcessParameterEditForm form.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchCommitProcessParameterEditFormData
	Inherits EditFormData

	#Region " Initialization "

    ''' <summary>Class Constructor</summary>
    Public Sub New()
        ' Nothing as the record ID marks new, unsaved data. The cast picks the base constructor
        ' that takes a String.
        MyBase.New(CType(Nothing, String))
    End Sub

    ''' <summary>Class Constructor</summary>
    Friend Sub New(ByVal reply As ServiceProxy.DataFormLoadReply, ByVal request As ServiceProxy.DataFormLoadRequest)
        ' The record ID comes from the request, so it is kept even when the reply is empty.
        MyBase.New(request.RecordID)
        ' With no reply or no item, all eight properties stay Nothing.
        If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
            SetValues(reply.DataFormItem)
        End If
    End Sub

    ''' <summary>Class Constructor</summary>
    ''' <param name="dfi">The DataFormItem object used to populate this object.</param>
    Public Sub New(ByVal dfi As DataForms.DataFormItem)
        ' A Nothing item leaves every property Nothing rather than throwing.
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


	#Region " CREATEOUTPUTIDSET "

    ''' <summary>Get and set the value for CREATEOUTPUTIDSET.</summary>
    Public Property CREATEOUTPUTIDSET As Boolean?

	#End Region

	#Region " OUTPUTIDSETNAME "

    ''' <summary>Get and set the value for OUTPUTIDSETNAME.</summary>
    Public Property OUTPUTIDSETNAME As String

	#End Region

	#Region " OVERWRITEOUTPUTIDSET "

    ''' <summary>Get and set the value for OVERWRITEOUTPUTIDSET.</summary>
    Public Property OVERWRITEOUTPUTIDSET As Boolean?

	#End Region

	#Region " CREATEEXCEPTIONBATCH "

    ''' <summary>Get and set the value for CREATEEXCEPTIONBATCH.</summary>
    Public Property CREATEEXCEPTIONBATCH As Boolean?

	#End Region

	#Region " EXCEPTIONBATCHNAME "

    ''' <summary>Get and set the value for EXCEPTIONBATCHNAME.</summary>
    Public Property EXCEPTIONBATCHNAME As String

	#End Region

	#Region " PURGEBATCH "

    ''' <summary>Get and set the value for PURGEBATCH.</summary>
    Public Property PURGEBATCH As Boolean?

	#End Region

	#Region " BATCHNUMBER "

    ''' <summary>Get and set the value for BATCHNUMBER.</summary>
    Public Property BATCHNUMBER As String

	#End Region

	#Region " CREATECONTROLREPORT "

    ''' <summary>Get and set the value for CREATECONTROLREPORT.</summary>
    Public Property CREATECONTROLREPORT As Boolean?

    #End Region


#region " Data Form ID "

    ''' <summary>
    ''' Ties this data to the commit-options specification, so loads and saves target that form.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property DataFormInstanceID As System.Guid
        Get
            Return BatchCommitProcessParameterEditForm.SpecId
        End Get
    End Property

#End Region

#Region " Implementation functions for conversion to or assignment from a DataFormItem "

    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' Each field is assigned only when the item holds a value for it. Missing fields keep their
    ''' current value, so a property still Nothing after a load means the item had no value for it.
    ''' </summary>
    Friend Sub SetValues(ByVal dfi As DataForms.DataFormItem)
        Dim vBoolean As Boolean = False
        Dim vString As String = Nothing

        If dfi.TryGetValueForPropertyAssignment("CREATEOUTPUTIDSET", vBoolean) Then Me.CREATEOUTPUTIDSET = vBoolean
        vString = Nothing
        If dfi.TryGetValueForPropertyAssignment("OUTPUTIDSETNAME", vString) Then Me.OUTPUTIDSETNAME = vString
        vBoolean = False
        If dfi.TryGetValueForPropertyAssignment("OVERWRITEOUTPUTIDSET", vBoolean) Then Me.OVERWRITEOUTPUTIDSET = vBoolean
        vBoolean = False
        If dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", vBoolean) Then Me.CREATEEXCEPTIONBATCH = vBoolean
        vString = Nothing
        If dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHNAME", vString) Then Me.EXCEPTIONBATCHNAME = vString
        vBoolean = False
        If dfi.TryGetValueForPropertyAssignment("PURGEBATCH", vBoolean) Then Me.PURGEBATCH = vBoolean
        vString = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", vString) Then Me.BATCHNUMBER = vString
        vBoolean = False
        If dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", vBoolean) Then Me.CREATECONTROLREPORT = vBoolean
    End Sub


    ''' <summary>
    ''' Properties that are Nothing are left out of the item, so the save sends only values that
    ''' were set.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim vNull As Object = Nothing

        ' A Boolean? with no value boxes to Nothing and is skipped, while False is a value and is
        ' written. For example, CREATEOUTPUTIDSET Nothing sends no field, but False sends False.
        vNull = Me.CREATEOUTPUTIDSET ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("CREATEOUTPUTIDSET", vNull)
        ' A String is written even when empty; only Nothing is skipped.
        vNull = Me.OUTPUTIDSETNAME ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("OUTPUTIDSETNAME", vNull)
        vNull = Me.OVERWRITEOUTPUTIDSET ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("OVERWRITEOUTPUTIDSET", vNull)
        vNull = Me.CREATEEXCEPTIONBATCH ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("CREATEEXCEPTIONBATCH", vNull)
        vNull = Me.EXCEPTIONBATCHNAME ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("EXCEPTIONBATCHNAME", vNull)
        vNull = Me.PURGEBATCH ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("PURGEBATCH", vNull)
        vNull = Me.CREATECONTROLREPORT ' Get the Nullabe value as an Object.
        dfi.SetValueIfNotNull("CREATECONTROLREPORT", vNull)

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
