' Reads and writes the field values of one AppFx edit form that carries batch field definitions,
' form metadata, a batch spec, a template ID and custom-batch flags. The Shared class holds the
' spec ID and builds load requests, and the data class is filled by SetValues and turned back into
' an item by ToDataFormItem. Only two of its eight fields are written back.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms
Namespace EditForms.Batch

    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchDesignEdit

        Private Sub New()
            ' Do not allow insatnces of this class to be created.
        End Sub

        ''' <summary>
        ''' CreateLoadRequest and BatchDesignEditData.DataFormInstanceID both read this value, so
        ''' loads and saves refer to the same form.
        ''' </summary>
        Private Shared ReadOnly _specId As New System.Guid("5FA4B157-F7CF-4DFF-A797-43FBE98FB713")

        Public Shared ReadOnly Property SpecId() As System.Guid
            Get
                Return BatchDesignEdit._specId
            End Get
        End Property

        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
            Return DataFormServices.CreateDataFormLoadRequest(provider, BatchDesignEdit._specId)
        End Function

        ''' <summary>
        ''' The request must exist before RecordID can be set on it, and the request-based overload
        ''' then performs the call.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchDesignEditData
            Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
            request.RecordID = recordID
            Return LoadData(provider, request)
        End Function

        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As BatchDesignEditData
            Return DataFormServices.GetFormData(Of BatchDesignEditData)(provider, request)
        End Function
    End Class

    ''' <summary>
    ''' GUID and Boolean fields are Nullable, so an unloaded value (no value) is distinct from
    ''' Guid.Empty or False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchDesignEditData
        Inherits EditFormData

        Public Sub New()
            MyBase.New(CType(Nothing, String))
        End Sub

        ''' <summary>
        ''' request must not be Nothing because its RecordID is read first, while a Nothing reply or
        ''' item leaves all properties unset.
        ''' </summary>
        Friend Sub New(ByVal reply As DataFormLoadReply, ByVal request As DataFormLoadRequest)
            MyBase.New(request.RecordID)

            If reply IsNot Nothing _
                    AndAlso reply.DataFormItem IsNot Nothing Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        Public Sub New(ByVal dfi As DataFormItem)
            If dfi IsNot Nothing Then
                SetValues(dfi)
            End If
        End Sub

        ''' <summary>
        ''' The XML is handed to the base class's String overload, and nothing is parsed here.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        Dim _BATCHFIELDS As String
        Public Property BATCHFIELDS() As String
            Get
                Return Me._BATCHFIELDS
            End Get
            Set(ByVal value As String)
                Me._BATCHFIELDS = value
            End Set
        End Property


        Dim _FORMMETADATA As String
        Public Property FORMMETADATA() As String
            Get
                Return Me._FORMMETADATA
            End Get
            Set(ByVal value As String)
                Me._FORMMETADATA = value
            End Set
        End Property


        Dim _BATCHSPEC As String
        Public Property BATCHSPEC() As String
            Get
                Return Me._BATCHSPEC
            End Get
            Set(ByVal value As String)
                Me._BATCHSPEC = value
            End Set
        End Property


        ''' <summary>
        ''' The property is named with a FIELD suffix because VB identifiers are case-insensitive,
        ''' and a property named DATAFORMINSTANCEID would clash with the DataFormInstanceID override
        ''' below. SetValues maps the form field DATAFORMINSTANCEID onto it.
        ''' </summary>
        Dim _DATAFORMINSTANCEIDFIELD As System.Nullable(Of System.Guid)
        Public Property DATAFORMINSTANCEIDFIELD() As System.Nullable(Of System.Guid)
            Get
                Return Me._DATAFORMINSTANCEIDFIELD
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
                Me._DATAFORMINSTANCEIDFIELD = value
            End Set
        End Property


        Dim _BATCHNUMBER As String
        Public Property BATCHNUMBER() As String
            Get
                Return Me._BATCHNUMBER
            End Get
            Set(ByVal value As String)
                Me._BATCHNUMBER = value
            End Set
        End Property


        Dim _CUSTOMBATCH As System.Nullable(Of Boolean)
        Public Property CUSTOMBATCH() As System.Nullable(Of Boolean)
            Get
                Return Me._CUSTOMBATCH
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._CUSTOMBATCH = value
            End Set
        End Property


        Dim _BATCHTEMPLATEID As System.Nullable(Of System.Guid)
        Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
            Get
                Return Me._BATCHTEMPLATEID
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
                Me._BATCHTEMPLATEID = value
            End Set
        End Property


        Dim _CREATECUSTOMBATCH As System.Nullable(Of Boolean)
        Public Property CREATECUSTOMBATCH() As System.Nullable(Of Boolean)
            Get
                Return Me._CREATECUSTOMBATCH
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._CREATECUSTOMBATCH = value
            End Set
        End Property

        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                Return BatchDesignEdit.SpecId
            End Get
        End Property

        Public Overrides Function ToDataFormItem() As DataFormItem
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Before each lookup, sVal is reset to Nothing and guidVal to Guid.Empty. A property is
        ''' assigned only when the lookup succeeds, so absent fields keep their current values.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            Dim objVal As Object = Nothing
            Dim fv As DataFormFieldValue = Nothing
            Dim sVal As String = Nothing
            Dim guidVal As Guid
            Dim bVal As Boolean = Nothing

            sVal = Nothing
            Dim bool As Boolean = dfi.TryGetValueForPropertyAssignment("BATCHFIELDS", sVal)
            If bool Then
                Me.BATCHFIELDS = sVal
            End If

            sVal = Nothing
            bool = dfi.TryGetValueForPropertyAssignment("FORMMETADATA", sVal)
            If bool Then
                Me.FORMMETADATA = sVal
            End If

            sVal = Nothing
            bool = dfi.TryGetValueForPropertyAssignment("BATCHSPEC", sVal)
            If bool Then
                Me.BATCHSPEC = sVal
            End If

            ' On success, a Guid is wrapped into a Nullable that has a value. A loaded Guid.Empty
            ' therefore still counts as a value, not as "unset".
            guidVal = System.Guid.Empty
            bool = dfi.TryGetValueForPropertyAssignment("DATAFORMINSTANCEID", guidVal)
            If bool Then
                DATAFORMINSTANCEIDFIELD = guidVal
            End If

            sVal = Nothing
            bool = dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", sVal)
            If bool Then
                Me.BATCHNUMBER = sVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("CUSTOMBATCH", bVal)
            If bool Then
                CUSTOMBATCH = bVal
            End If

            guidVal = System.Guid.Empty
            bool = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidVal)
            If bool Then
                BATCHTEMPLATEID = guidVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("CREATECUSTOMBATCH", bVal)
            If bool Then
                CREATECUSTOMBATCH = bVal
            End If
        End Sub

        ''' <summary>
        ''' Only BATCHFIELDS and CREATECUSTOMBATCH are written here. FORMMETADATA, BATCHSPEC,
        ''' DATAFORMINSTANCEIDFIELD, BATCHNUMBER, CUSTOMBATCH and BATCHTEMPLATEID are read by
        ''' SetValues but never put into the saved item.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As DataFormItem
            Dim dataFormItem As New DataFormItem

            Dim o As Object = Nothing

            o = BATCHFIELDS
            dataFormItem.SetValueIfNotNull("BATCHFIELDS", o)

            ' A CREATECUSTOMBATCH with no value boxes to Nothing, while False boxes to a Boolean
            ' False, so only the unset case differs from a real value.
            o = CREATECUSTOMBATCH
            dataFormItem.SetValueIfNotNull("CREATECUSTOMBATCH", o)

            Return dataFormItem
        End Function

        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub
    End Class

End Namespace
