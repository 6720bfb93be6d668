Option Explicit On
Option Strict On

Namespace EditForms.Batch

    ''' <summary>
    ''' Static entry point for edit form 3. It holds the spec ID and builds load requests. The
    ''' form's values live in BatchCommitProcessParameterEditForm3Data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchCommitProcessParameterEditForm3

        ''' <summary>
        ''' Identifies this form on the server and differs from form 2's ID. DataFormInstanceID
        ''' returns the same value, so loading and saving always target one form.
        ''' </summary>
        Private Shared ReadOnly _specId As Guid = New Guid("c233eea3-30c4-4fd5-8471-fc6a1f6ffe91")

        ''' <summary>
        ''' Private so the class is never instantiated; every member is Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary> 
        ''' The data form ID associated with this data form.
        ''' </summary> 
        Public Shared ReadOnly Property SpecId() As Guid
            Get
                Return _specId
            End Get
        End Property

        ''' <summary>
        ''' Creates a new DataFormLoadRequest for the BatchCommitProcessParameterEditForm3 data form.
        ''' </summary>
        ''' <param name="provider">The AppFxWebServiceProvider instance to be used for this request.</param>
        ''' <returns>a new DataFormLoadRequest instance</returns>
        Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) _
            As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

            Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)

        End Function

        ''' <summary>
        ''' Loads a BatchCommitProcessParameterEditForm3Data object with data from the Blackbaud server.
        ''' </summary>
        ''' <param name="provider">The AppFxWebServiceProvider instance to be used for this request.</param>
        ''' <param name="recordID">The ID of a particular CommitProcessParameter record to load, or null to load the form with default values.</param>
        ''' <returns>A BatchCommitProcessParameterEditForm3Data object.</returns>
        Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
            ByVal recordID As String) As BatchCommitProcessParameterEditForm3Data

            Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
            ' A null recordID loads the form's default values instead of a stored record.
            request.RecordID = recordID
            Return LoadData(provider, request)

        End Function

        ''' <summary>
        ''' Loads a BatchCommitProcessParameterEditForm3Data object using the specified DataFormLoadRequest instance.
        ''' </summary>
        ''' <param name="provider">The AppFxWebServiceProvider instance to be used for this request.</param>
        ''' <param name="request">A DataFormLoadRequest instance.</param>
        ''' <returns>A BatchCommitProcessParameterEditForm3Data object.</returns>
        Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
            ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As BatchCommitProcessParameterEditForm3Data

            Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchCommitProcessParameterEditForm3Data)(provider, request)
        End Function

    End Class


    ''' <summary>
    ''' Same options as form 2 plus the two duplicate-record flags. Each value is nullable, and
    ''' Nothing means "not set" rather than False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchCommitProcessParameterEditForm3Data
        Inherits Blackbaud.AppFx.WebAPI.EditFormData


        Private _CREATEOUTPUTIDSET As Boolean?
        Private _OUTPUTIDSETNAME As String
        Private _OVERWRITEOUTPUTIDSET As Boolean?
        Private _CREATEEXCEPTIONBATCH As Boolean?
        Private _EXCEPTIONBATCHNAME As String
        Private _PURGEBATCH As Boolean?
        Private _BATCHNUMBER As String
        Private _CREATECONTROLREPORT As Boolean?
        Private _VALIDATEBATCH As Boolean?
        Private _CHECKFORDUPLICATERECORDS As Boolean?
        Private _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS As Boolean?
        

        ''' <summary>
        ''' Initializes a new instance of the BatchCommitProcessParameterEditForm3Data class.
        ''' </summary>
        Public Sub New()

            ' Starts without a record ID. The cast gives Nothing a type, so the String overload of
            ' the base constructor is chosen.
            MyBase.New(CType(Nothing, String))
        End Sub

        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)

            ' The record ID is taken from the request; the reply supplies only field values.
            MyBase.New(request.RecordID)

            ' With no reply or no DataFormItem, every property stays Nothing.
            If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
                SetValues(reply.DataFormItem)
            End If

        End Sub

        ''' <summary>
        ''' The base class's parameterless constructor runs implicitly, so no record ID is set. A
        ''' null dfi leaves every property Nothing.
        ''' </summary>
        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)

            If dfi IsNot Nothing Then
                SetValues(dfi)
            End If

        End Sub

        Public Sub New(ByVal dataFormItemXml As String)

            SetValuesFromDataFormItem(dataFormItemXml)

        End Sub

        ''' <summary>
        ''' Checks to ensure the data can be written to export data once and not again if found in other sets that are exported.
        ''' </summary>
        Public Property CREATEOUTPUTIDSET() As Boolean?
            Get
                Return _CREATEOUTPUTIDSET
            End Get
            Set(ByVal value As Boolean?)
                _CREATEOUTPUTIDSET = value
            End Set
        End Property

        ''' <summary>
        ''' Insert the name of the OutputID Set here. Click the link at the currently logged in user name at the upper right and select the ID Set Manager to see the list of available sets.
        ''' </summary>
        Public Property OUTPUTIDSETNAME() As String
            Get
                Return _OUTPUTIDSETNAME
            End Get
            Set(ByVal value As String)
                _OUTPUTIDSETNAME = value
            End Set
        End Property

        ''' <summary>
        ''' This allows the OutputID Set (above) to be overwritten each time the form is submitted, or to append the newly created records to the existing set.
        ''' </summary>
        Public Property OVERWRITEOUTPUTIDSET() As Boolean?
            Get
                Return _OVERWRITEOUTPUTIDSET
            End Get
            Set(ByVal value As Boolean?)
                _OVERWRITEOUTPUTIDSET = value
            End Set
        End Property

        ''' <summary>
        ''' Creates a new batch for data that cannot be committed for any reason. The batch created is a separate batch.
        ''' </summary>
        Public Property CREATEEXCEPTIONBATCH() As Boolean?
            Get
                Return _CREATEEXCEPTIONBATCH
            End Get
            Set(ByVal value As Boolean?)
                _CREATEEXCEPTIONBATCH = value
            End Set
        End Property

        ''' <summary>
        ''' Enter the name for the new batch to be created for all exceptions. This batch will be maintained after this batch is committed.
        ''' </summary>
        Public Property EXCEPTIONBATCHNAME() As String
            Get
                Return _EXCEPTIONBATCHNAME
            End Get
            Set(ByVal value As String)
                _EXCEPTIONBATCHNAME = value
            End Set
        End Property

        ''' <summary>
        ''' Purge batch data after commiting. Warning: This could override the setting in the batch/s passed.
        ''' </summary>
        Public Property PURGEBATCH() As Boolean?
            Get
                Return _PURGEBATCH
            End Get
            Set(ByVal value As Boolean?)
                _PURGEBATCH = value
            End Set
        End Property

        ''' <summary>
        ''' Read on load but not written when saving, so edits to it stay on the client.
        ''' </summary>
        Public Property BATCHNUMBER() As String
            Get
                Return _BATCHNUMBER
            End Get
            Set(ByVal value As String)
                _BATCHNUMBER = value
            End Set
        End Property

        ''' <summary>
        ''' A control report will be created upon done, so the user has a record of what exactly happened during the commit process.
        ''' </summary>
        Public Property CREATECONTROLREPORT() As Boolean?
            Get
                Return _CREATECONTROLREPORT
            End Get
            Set(ByVal value As Boolean?)
                _CREATECONTROLREPORT = value
            End Set
        End Property

        ''' <summary>
        ''' This will check for any bad data and ensure it is aligned to pass the verification. It will attempt to fix the data and if it cannot be fixed then an error will be thrown. If this option is chosen and the appropriate binding rules are in place, validation will typically also ensure that duplicate records are not exported.
        ''' </summary>
        Public Property VALIDATEBATCH() As Boolean?
            Get
                Return _VALIDATEBATCH
            End Get
            Set(ByVal value As Boolean?)
                _VALIDATEBATCH = value
            End Set
        End Property

        ''' <summary>
        ''' Checks for duplicate records before committing.
        ''' </summary>
        Public Property CHECKFORDUPLICATERECORDS() As Boolean?
            Get
                Return _CHECKFORDUPLICATERECORDS
            End Get
            Set(ByVal value As Boolean?)
                _CHECKFORDUPLICATERECORDS = value
            End Set
        End Property

        ''' <summary>
        ''' Loaded by SetValues but never written by BuildDataFormItemForSave, so it only carries a
        ''' value from the server to the client.
        ''' </summary>
        Public Property BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS() As Boolean?
            Get
                Return _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS
            End Get
            Set(ByVal value As Boolean?)
                _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = value
            End Set
        End Property


        ''' <summary>
        ''' Gets the ID of the data form for this form.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                ' Must match the form the data came from, since saving targets this ID.
                Return BatchCommitProcessParameterEditForm3.SpecId
            End Get
        End Property


        ''' <summary>
        ''' Builds a DataFormItem for the current object.
        ''' </summary>
        ''' <returns>A DataFormItem containing data from this form.</returns>
        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

            ' Returns a fresh item on each call, holding only the properties that are not Nothing.
            Return BuildDataFormItemForSave()

        End Function

        ''' <summary>
        ''' Sets the values of this form from the provided DataFormItem instance.
        ''' </summary>
        ''' <param name="dfi">The DataFormItem instance containing values for this form.</param>
        Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            Dim val As Object = Nothing
            Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim tryStringResult As String = Nothing
            ' One variable serves every Boolean field. It starts as False and is overwritten by
            ' each successful read.
            Dim tryBoolResult As Boolean = Nothing
            Dim tryNullableBoolResult As Boolean?
            Dim tryNullableDateResult As Date?
            
            ' A field absent from dfi leaves its property as it was, so repeated calls merge
            ' values. A Boolean that is read arrives as True or False, never Nothing.
            If (dfi.TryGetValueForPropertyAssignment("CREATEOUTPUTIDSET", tryBoolResult)) Then
                Me.CREATEOUTPUTIDSET = tryBoolResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("OUTPUTIDSETNAME", tryStringResult)) Then
                Me.OUTPUTIDSETNAME = tryStringResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("OVERWRITEOUTPUTIDSET", tryBoolResult)) Then
                Me.OVERWRITEOUTPUTIDSET = tryBoolResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", tryBoolResult)) Then
                Me.CREATEEXCEPTIONBATCH = tryBoolResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHNAME", tryStringResult)) Then
                Me.EXCEPTIONBATCHNAME = tryStringResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("PURGEBATCH", tryBoolResult)) Then
                Me.PURGEBATCH = tryBoolResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", tryStringResult)) Then
                Me.BATCHNUMBER = tryStringResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", tryBoolResult)) Then
                Me.CREATECONTROLREPORT = tryBoolResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("VALIDATEBATCH", tryBoolResult)) Then
                Me.VALIDATEBATCH = tryBoolResult
            End If

            If (dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATERECORDS", tryBoolResult)) Then
                Me.CHECKFORDUPLICATERECORDS = tryBoolResult
            End If

            ' This flag is loaded here even though the save method below leaves it out.
            If (dfi.TryGetValueForPropertyAssignment("BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS", tryBoolResult)) Then
                Me.BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = tryBoolResult
            End If

        End Sub

        ''' <summary>
        ''' Fields are added only for non-null values. Example: CHECKFORDUPLICATERECORDS = Nothing
        ''' adds no field, while False adds a field holding False.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

            Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
            Dim tmpval As Object = Nothing
            
            ' A Boolean? with no value boxes to Nothing in tmpval, so SetValueIfNotNull omits it.
            tmpval = Me.CREATEOUTPUTIDSET
            dfi.SetValueIfNotNull("CREATEOUTPUTIDSET", tmpval)

            tmpval = Me.OUTPUTIDSETNAME
            dfi.SetValueIfNotNull("OUTPUTIDSETNAME", tmpval)

            tmpval = Me.OVERWRITEOUTPUTIDSET
            dfi.SetValueIfNotNull("OVERWRITEOUTPUTIDSET", tmpval)

            tmpval = Me.CREATEEXCEPTIONBATCH
            dfi.SetValueIfNotNull("CREATEEXCEPTIONBATCH", tmpval)

            tmpval = Me.EXCEPTIONBATCHNAME
            dfi.SetValueIfNotNull("EXCEPTIONBATCHNAME", tmpval)

            tmpval = Me.PURGEBATCH
            dfi.SetValueIfNotNull("PURGEBATCH", tmpval)

            tmpval = Me.CREATECONTROLREPORT
            dfi.SetValueIfNotNull("CREATECONTROLREPORT", tmpval)

            tmpval = Me.VALIDATEBATCH
            dfi.SetValueIfNotNull("VALIDATEBATCH", tmpval)

            ' This is the last saved field; BATCHNUMBER and
            ' BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS are never added.
            tmpval = Me.CHECKFORDUPLICATERECORDS
            dfi.SetValueIfNotNull("CHECKFORDUPLICATERECORDS", tmpval)

            Return dfi
        End Function

        ''' <summary>
        ''' Explicitly sets the values for this form from a specified DataFormItem instance (or an XML representation of a DataFormItem instance).
        ''' </summary>
        ''' <param name="dataFormItem">The DataFormItem instance (or an XML representation of a DataFormItem instance) containing values for this form.</param>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            ' Sends the base class's set-values entry point to SetValues, without a null check on
            ' dataFormItem.
            SetValues(dataFormItem)
        End Sub


    End Class

End Namespace
