' Reads and writes the field values of one AppFx edit form holding a batch number, description,
' owner, projected record count and amount, template ID and a total-display flag. The Shared class
' owns the spec ID and builds load requests through DataFormServices. The data class is filled
' field by field in SetValues, and ToDataFormItem builds the item to save from five of its seven
' properties.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms
Namespace EditForms.Batch

    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchEditForm

        Private Sub New()
            ' Do not allow insatnces of this class to be created.
        End Sub

        ''' <summary>
        ''' Both CreateLoadRequest and BatchEditFormData.DataFormInstanceID read this value, so the
        ''' load request and the saved item name the same form.
        ''' </summary>
        Private Shared ReadOnly _specId As New System.Guid("384FFCFB-E9D8-4E79-A15A-F58628353E1B")

        Public Shared ReadOnly Property SpecId() As System.Guid
            Get
                Return BatchEditForm._specId
            End Get
        End Property

        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
            Return DataFormServices.CreateDataFormLoadRequest(provider, BatchEditForm._specId)
        End Function

        ''' <summary>
        ''' A request is created for the spec ID, given the record ID, and then handed to the
        ''' request-based overload, which makes the service call.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchEditFormData
            Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
            request.RecordID = recordID
            Return LoadData(provider, request)
        End Function

        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As BatchEditFormData
            Return DataFormServices.GetFormData(Of BatchEditFormData)(provider, request)
        End Function
    End Class

    ''' <summary>
    ''' Numeric, GUID and Boolean fields are Nullable so that fields which were never loaded keep no
    ''' value instead of 0, Guid.Empty or False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchEditFormData
        Inherits EditFormData

        Public Sub New()
            MyBase.New(CType(Nothing, String))
        End Sub

        ''' <summary>
        ''' request is dereferenced before reply is checked, so it must not be Nothing. A missing
        ''' reply or DataFormItem leaves every property without a value.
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

        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        Dim _BATCHNUMBER As String
        Public Property BATCHNUMBER() As String
            Get
                Return Me._BATCHNUMBER
            End Get
            Set(ByVal value As String)
                Me._BATCHNUMBER = value
            End Set
        End Property


        Dim _DESCRIPTION As String
        Public Property DESCRIPTION() As String
            Get
                Return Me._DESCRIPTION
            End Get
            Set(ByVal value As String)
                Me._DESCRIPTION = value
            End Set
        End Property


        ''' <summary>
        ''' A Nullable Guid lets "no owner loaded" be distinct from Guid.Empty.
        ''' </summary>
        Dim _OWNERID As System.Nullable(Of System.Guid)
        Public Property OWNERID() As System.Nullable(Of System.Guid)
            Get
                Return Me._OWNERID
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
                Me._OWNERID = value
            End Set
        End Property


        Dim _PROJECTEDNUMBEROFRECORDS As System.Nullable(Of Integer)
        Public Property PROJECTEDNUMBEROFRECORDS() As System.Nullable(Of Integer)
            Get
                Return Me._PROJECTEDNUMBEROFRECORDS
            End Get
            Set(ByVal value As System.Nullable(Of Integer))
                Me._PROJECTEDNUMBEROFRECORDS = value
            End Set
        End Property


        Dim _PROJECTEDTOTALAMOUNT As System.Nullable(Of Decimal)
        Public Property PROJECTEDTOTALAMOUNT() As System.Nullable(Of Decimal)
            Get
                Return Me._PROJECTEDTOTALAMOUNT
            End Get
            Set(ByVal value As System.Nullable(Of Decimal))
                Me._PROJECTEDTOTALAMOUNT = value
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


        Dim _DISPLAYTOTALAMOUNT As System.Nullable(Of Boolean)
        Public Property DISPLAYTOTALAMOUNT() As System.Nullable(Of Boolean)
            Get
                Return Me._DISPLAYTOTALAMOUNT
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._DISPLAYTOTALAMOUNT = value
            End Set
        End Property

        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                Return BatchEditForm.SpecId
            End Get
        End Property

        Public Overrides Function ToDataFormItem() As DataFormItem
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Each property is assigned only after a successful lookup, so fields absent from dfi keep
        ''' their current values. The sVal and guidVal buffers are reset before each lookup.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            Dim objVal As Object = Nothing
            Dim fv As DataFormFieldValue = Nothing
            Dim sVal As String = Nothing
            Dim guidVal As Guid
            Dim bVal As Boolean = Nothing

            sVal = Nothing
            Dim bool As Boolean = dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", sVal)
            If bool Then
                Me.BATCHNUMBER = sVal
            End If

            sVal = Nothing
            bool = dfi.TryGetValueForPropertyAssignment("DESCRIPTION", sVal)
            If bool Then
                Me.DESCRIPTION = sVal
            End If

            guidVal = System.Guid.Empty
            bool = dfi.TryGetValueForPropertyAssignment("OWNERID", guidVal)
            If bool Then
                OWNERID = guidVal
            End If

            ' A Nothing or DBNull value leaves the property unchanged. A String goes through
            ' DataListStringValueToInt, and anything else is assigned through implicit conversion,
            ' so a boxed Integer 250 is stored as 250.
            objVal = Nothing
            fv = Nothing
            bool = dfi.TryGetValue("PROJECTEDNUMBEROFRECORDS", fv)
            If bool Then
                If Not fv Is Nothing Then
                    objVal = CType(fv.Value, Object)
                    If Not objVal Is Nothing AndAlso Not objVal Is DBNull.Value Then
                        If TypeOf (objVal) Is String Then
                            Me.PROJECTEDNUMBEROFRECORDS = DataListUtility.DataListStringValueToInt(CType(objVal, String))
                        Else
                            Me.PROJECTEDNUMBEROFRECORDS = objVal
                        End If
                    End If
                End If
            End If

            ' This follows the same path as the record count but uses DataListStringValueToDec. A
            ' string amount such as "1500.75" goes through that helper, while a boxed Decimal
            ' 1500.75 is assigned directly.
            objVal = Nothing
            fv = Nothing
            bool = dfi.TryGetValue("PROJECTEDTOTALAMOUNT", fv)
            If bool Then
                If Not fv Is Nothing Then
                    objVal = CType(fv.Value, Object)
                    If Not objVal Is Nothing AndAlso Not objVal Is DBNull.Value Then
                        If TypeOf (objVal) Is String Then
                            Me.PROJECTEDTOTALAMOUNT = DataListUtility.DataListStringValueToDec(CType(objVal, String))
                        Else
                            Me.PROJECTEDTOTALAMOUNT = objVal
                        End If
                    End If
                End If
            End If

            ' On success, the Guid becomes a Nullable that has a value, even if it is Guid.Empty.
            guidVal = System.Guid.Empty
            bool = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidVal)
            If bool Then
                BATCHTEMPLATEID = guidVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("DISPLAYTOTALAMOUNT", bVal)
            If bool Then
                DISPLAYTOTALAMOUNT = bVal
            End If
        End Sub

        ''' <summary>
        ''' Only BATCHNUMBER, DESCRIPTION, OWNERID, PROJECTEDNUMBEROFRECORDS and
        ''' PROJECTEDTOTALAMOUNT are written. BATCHTEMPLATEID and DISPLAYTOTALAMOUNT are read by
        ''' SetValues but never saved from here.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As DataFormItem
            Dim dataFormItem As New DataFormItem

            Dim o As Object = Nothing

            o = BATCHNUMBER
            dataFormItem.SetValueIfNotNull("BATCHNUMBER", o)

            o = DESCRIPTION
            dataFormItem.SetValueIfNotNull("DESCRIPTION", o)

            ' An OWNERID with no value boxes to Nothing, while a set Guid boxes as a Guid, so
            ' SetValueIfNotNull can tell the two apart.
            o = OWNERID
            dataFormItem.SetValueIfNotNull("OWNERID", o)

            o = PROJECTEDNUMBEROFRECORDS
            dataFormItem.SetValueIfNotNull("PROJECTEDNUMBEROFRECORDS", o)

            o = PROJECTEDTOTALAMOUNT
            dataFormItem.SetValueIfNotNull("PROJECTEDTOTALAMOUNT", o)

            Return dataFormItem
        End Function

        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub
    End Class

End Namespace
