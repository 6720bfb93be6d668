' Reads and writes the field values of one AppFx edit form whose fields cover output ID sets,
' exception batches, batch numbering and a control report. The Shared class owns the form's spec
' ID and builds a load request for it. LoadData fills in the record ID and has DataFormServices
' return a typed data object. The data class is filled by SetValues from a load reply, a passed
' DataFormItem or XML, and it turns itself back into a DataFormItem through ToDataFormItem. Both
' classes read the same spec ID, so the load request and the saved item name the same form.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms
Namespace EditForms.Batch

    ''' <summary>
    ''' Only Shared members live here, and the private constructor below stops anyone from creating
    ''' an instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchCommitResumeProcessParameterEditForm

        Private Sub New()
            ' Do not allow insatnces of this class to be created.
        End Sub

        ''' <summary>
        ''' This one value feeds both CreateLoadRequest and the data class's DataFormInstanceID, so
        ''' changing it changes both which form is loaded and which form a saved item claims to
        ''' belong to.
        ''' </summary>
        Private Shared ReadOnly _specId As New System.Guid("A673A42F-C974-4A24-8E29-95E1519DA81D")

        Public Shared ReadOnly Property SpecId() As System.Guid
            Get
                Return BatchCommitResumeProcessParameterEditForm._specId
            End Get
        End Property

        ''' <summary>
        ''' The request carries only the spec ID at this point, so callers that need more than a
        ''' record ID can set it up themselves and pass it to the request-based LoadData overload.
        ''' </summary>
        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
            Return DataFormServices.CreateDataFormLoadRequest(provider, BatchCommitResumeProcessParameterEditForm._specId)
        End Function

        ''' <summary>
        ''' The request has to be created first because RecordID is set on it, and then the
        ''' request-based overload does the actual call.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchCommitResumeProcessParameterEditFormData
            Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
            request.RecordID = recordID
            Return LoadData(provider, request)
        End Function

        ''' <summary>
        ''' DataFormServices sends the request and returns the reply already built as this form's
        ''' data class, so callers never handle the raw reply.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As BatchCommitResumeProcessParameterEditFormData
            Return DataFormServices.GetFormData(Of BatchCommitResumeProcessParameterEditFormData)(provider, request)
        End Function
    End Class

    ''' <summary>
    ''' Boolean and numeric fields are Nullable, so a field that was never loaded (no value) stays
    ''' distinct from a loaded False or 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchCommitResumeProcessParameterEditFormData
        Inherits EditFormData

        ''' <summary>
        ''' The CType gives Nothing a String type so the compiler picks the String overload of the
        ''' base constructor, which leaves the object with no record ID.
        ''' </summary>
        Public Sub New()
            MyBase.New(CType(Nothing, String))
        End Sub

        ''' <summary>
        ''' request.RecordID is read before reply is checked, so request must not be Nothing, while
        ''' a missing reply or a reply without a DataFormItem just leaves every property without a
        ''' value.
        ''' </summary>
        Friend Sub New(ByVal reply As DataFormLoadReply, ByVal request As DataFormLoadRequest)
            MyBase.New(request.RecordID)

            If reply IsNot Nothing _
                    AndAlso reply.DataFormItem IsNot Nothing Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        ''' <summary>
        ''' No base constructor is named, so the base class's parameterless one runs, and a Nothing
        ''' item yields an object with every property unset.
        ''' </summary>
        Public Sub New(ByVal dfi As DataFormItem)
            If dfi IsNot Nothing Then
                SetValues(dfi)
            End If
        End Sub

        ''' <summary>
        ''' The XML goes to the base class's String overload of SetValuesFromDataFormItem, and this
        ''' constructor does no parsing of its own.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        Dim _CREATEOUTPUTIDSET As System.Nullable(Of Boolean)
        Public Property CREATEOUTPUTIDSET() As System.Nullable(Of Boolean)
            Get
                Return Me._CREATEOUTPUTIDSET
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._CREATEOUTPUTIDSET = value
            End Set
        End Property


        Dim _OUTPUTIDSETNAME As String
        Public Property OUTPUTIDSETNAME() As String
            Get
                Return Me._OUTPUTIDSETNAME
            End Get
            Set(ByVal value As String)
                Me._OUTPUTIDSETNAME = value
            End Set
        End Property


        Dim _OVERWRITEOUTPUTIDSET As System.Nullable(Of Boolean)
        Public Property OVERWRITEOUTPUTIDSET() As System.Nullable(Of Boolean)
            Get
                Return Me._OVERWRITEOUTPUTIDSET
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._OVERWRITEOUTPUTIDSET = value
            End Set
        End Property


        Dim _CREATEEXCEPTIONBATCH As System.Nullable(Of Boolean)
        Public Property CREATEEXCEPTIONBATCH() As System.Nullable(Of Boolean)
            Get
                Return Me._CREATEEXCEPTIONBATCH
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._CREATEEXCEPTIONBATCH = value
            End Set
        End Property


        Dim _EXCEPTIONBATCHNAME As String
        Public Property EXCEPTIONBATCHNAME() As String
            Get
                Return Me._EXCEPTIONBATCHNAME
            End Get
            Set(ByVal value As String)
                Me._EXCEPTIONBATCHNAME = value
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


        Dim _CREATECONTROLREPORT As System.Nullable(Of Boolean)
        Public Property CREATECONTROLREPORT() As System.Nullable(Of Boolean)
            Get
                Return Me._CREATECONTROLREPORT
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._CREATECONTROLREPORT = value
            End Set
        End Property


        Dim _EXCEPTIONPREFIX As String
        Public Property EXCEPTIONPREFIX() As String
            Get
                Return Me._EXCEPTIONPREFIX
            End Get
            Set(ByVal value As String)
                Me._EXCEPTIONPREFIX = value
            End Set
        End Property


        Dim _ORIGINALBATCHNUMBER As String
        Public Property ORIGINALBATCHNUMBER() As String
            Get
                Return Me._ORIGINALBATCHNUMBER
            End Get
            Set(ByVal value As String)
                Me._ORIGINALBATCHNUMBER = value
            End Set
        End Property


        ''' <summary>
        ''' This is the only field that SetValues reads through the raw field value rather than
        ''' TryGetValueForPropertyAssignment.
        ''' </summary>
        Dim _EXCEPTIONLEVEL As System.Nullable(Of Integer)
        Public Property EXCEPTIONLEVEL() As System.Nullable(Of Integer)
            Get
                Return Me._EXCEPTIONLEVEL
            End Get
            Set(ByVal value As System.Nullable(Of Integer))
                Me._EXCEPTIONLEVEL = value
            End Set
        End Property


        ''' <summary>
        ''' Being a Byte, this code can hold only values from 0 to 255.
        ''' </summary>
        Dim _EXCEPTIONBATCHNUMBERCODE As System.Nullable(Of Byte)
        Public Property EXCEPTIONBATCHNUMBERCODE() As System.Nullable(Of Byte)
            Get
                Return Me._EXCEPTIONBATCHNUMBERCODE
            End Get
            Set(ByVal value As System.Nullable(Of Byte))
                Me._EXCEPTIONBATCHNUMBERCODE = value
            End Set
        End Property


        Dim _OVERRIDEBATCHNUMBER As System.Nullable(Of Boolean)
        Public Property OVERRIDEBATCHNUMBER() As System.Nullable(Of Boolean)
            Get
                Return Me._OVERRIDEBATCHNUMBER
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._OVERRIDEBATCHNUMBER = value
            End Set
        End Property


        Dim _USENUMBERINGSCHEME As System.Nullable(Of Boolean)
        Public Property USENUMBERINGSCHEME() As System.Nullable(Of Boolean)
            Get
                Return Me._USENUMBERINGSCHEME
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._USENUMBERINGSCHEME = value
            End Set
        End Property


        Dim _LASTSEPARATOR As String
        Public Property LASTSEPARATOR() As String
            Get
                Return Me._LASTSEPARATOR
            End Get
            Set(ByVal value As String)
                Me._LASTSEPARATOR = value
            End Set
        End Property


        Dim _EXCEPTIONBATCHISCHILD As System.Nullable(Of Boolean)
        Public Property EXCEPTIONBATCHISCHILD() As System.Nullable(Of Boolean)
            Get
                Return Me._EXCEPTIONBATCHISCHILD
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._EXCEPTIONBATCHISCHILD = value
            End Set
        End Property


        Dim _OUTPUTSELECTIONEXISTS As System.Nullable(Of Boolean)
        Public Property OUTPUTSELECTIONEXISTS() As System.Nullable(Of Boolean)
            Get
                Return Me._OUTPUTSELECTIONEXISTS
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Me._OUTPUTSELECTIONEXISTS = value
            End Set
        End Property

        ''' <summary>
        ''' Tying the data object to the same spec ID as the static class means an item built by
        ''' ToDataFormItem names the form it was loaded from.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                Return BatchCommitResumeProcessParameterEditForm.SpecId
            End Get
        End Property

        ''' <summary>
        ''' A new DataFormItem is built on each call, so it reflects the property values at the
        ''' moment of the call.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As DataFormItem
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Each field is looked up by name, and a property changes only when the lookup succeeds.
        ''' Fields absent from dfi therefore keep their current values, which matters when this runs
        ''' on an existing instance through SetValuesFromDataFormItem. The bVal and sVal buffers are
        ''' shared across lookups and are copied into a property only after a successful lookup.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            Dim objVal As Object = Nothing
            Dim fv As DataFormFieldValue = Nothing
            Dim sVal As String = Nothing
            Dim bVal As Boolean = Nothing

            ' On success, the plain Boolean is widened into a Nullable that has a value, so a
            ' loaded False still reads as HasValue.
            Dim bool As Boolean = dfi.TryGetValueForPropertyAssignment("CREATEOUTPUTIDSET", bVal)
            If bool Then
                CREATEOUTPUTIDSET = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("OUTPUTIDSETNAME", sVal)
            If bool Then
                Me.OUTPUTIDSETNAME = sVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("OVERWRITEOUTPUTIDSET", bVal)
            If bool Then
                OVERWRITEOUTPUTIDSET = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", bVal)
            If bool Then
                CREATEEXCEPTIONBATCH = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHNAME", sVal)
            If bool Then
                Me.EXCEPTIONBATCHNAME = sVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", sVal)
            If bool Then
                Me.BATCHNUMBER = sVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", bVal)
            If bool Then
                CREATECONTROLREPORT = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("EXCEPTIONPREFIX", sVal)
            If bool Then
                Me.EXCEPTIONPREFIX = sVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("ORIGINALBATCHNUMBER", sVal)
            If bool Then
                Me.ORIGINALBATCHNUMBER = sVal
            End If

            ' A Nothing or DBNull value leaves EXCEPTIONLEVEL unchanged. A String goes through
            ' DataListUtility.DataListStringValueToInt, and any other value is assigned through
            ' implicit conversion. For example, a string "3" takes the helper path, while a boxed
            ' Integer 3 is assigned as 3 directly.
            objVal = Nothing
            fv = Nothing
            bool = dfi.TryGetValue("EXCEPTIONLEVEL", fv)
            If bool Then
                If Not fv Is Nothing Then
                    objVal = CType(fv.Value, Object)
                    If Not objVal Is Nothing AndAlso Not objVal Is DBNull.Value Then
                        If TypeOf (objVal) Is String Then
                            Me.EXCEPTIONLEVEL = DataListUtility.DataListStringValueToInt(CType(objVal, String))
                        Else
                            Me.EXCEPTIONLEVEL = objVal
                        End If
                    End If
                End If
            End If

            ' This Byte buffer is declared separately because TryGetValueForPropertyAssignment
            ' fills a variable of the target type.
            Dim bytVal As Byte = Nothing
            bool = dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHNUMBERCODE", bytVal)
            If bool Then
                EXCEPTIONBATCHNUMBERCODE = bytVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("OVERRIDEBATCHNUMBER", bVal)
            If bool Then
                OVERRIDEBATCHNUMBER = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("USENUMBERINGSCHEME", bVal)
            If bool Then
                USENUMBERINGSCHEME = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("LASTSEPARATOR", sVal)
            If bool Then
                Me.LASTSEPARATOR = sVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHISCHILD", bVal)
            If bool Then
                EXCEPTIONBATCHISCHILD = bVal
            End If

            bool = dfi.TryGetValueForPropertyAssignment("OUTPUTSELECTIONEXISTS", bVal)
            If bool Then
                OUTPUTSELECTIONEXISTS = bVal
            End If
        End Sub

        ''' <summary>
        ''' Only eight fields are written here: CREATEOUTPUTIDSET, OUTPUTIDSETNAME,
        ''' OVERWRITEOUTPUTIDSET, CREATEEXCEPTIONBATCH, EXCEPTIONBATCHNAME, CREATECONTROLREPORT,
        ''' OVERRIDEBATCHNUMBER and USENUMBERINGSCHEME. BATCHNUMBER, EXCEPTIONPREFIX,
        ''' ORIGINALBATCHNUMBER, EXCEPTIONLEVEL, EXCEPTIONBATCHNUMBERCODE, LASTSEPARATOR,
        ''' EXCEPTIONBATCHISCHILD and OUTPUTSELECTIONEXISTS are read by SetValues but never written
        ''' by this method.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As DataFormItem
            Dim dataFormItem As New DataFormItem

            Dim o As Object = Nothing

            ' Boxing a Nullable with no value into Object gives Nothing, while a value of True
            ' boxes as a plain Boolean True. That is what lets SetValueIfNotNull tell unset fields
            ' apart from set ones.
            o = CREATEOUTPUTIDSET
            dataFormItem.SetValueIfNotNull("CREATEOUTPUTIDSET", o)

            o = OUTPUTIDSETNAME
            dataFormItem.SetValueIfNotNull("OUTPUTIDSETNAME", o)

            o = OVERWRITEOUTPUTIDSET
            dataFormItem.SetValueIfNotNull("OVERWRITEOUTPUTIDSET", o)

            o = CREATEEXCEPTIONBATCH
            dataFormItem.SetValueIfNotNull("CREATEEXCEPTIONBATCH", o)

            o = EXCEPTIONBATCHNAME
            dataFormItem.SetValueIfNotNull("EXCEPTIONBATCHNAME", o)

            o = CREATECONTROLREPORT
            dataFormItem.SetValueIfNotNull("CREATECONTROLREPORT", o)

            o = OVERRIDEBATCHNUMBER
            dataFormItem.SetValueIfNotNull("OVERRIDEBATCHNUMBER", o)

            o = USENUMBERINGSCHEME
            dataFormItem.SetValueIfNotNull("USENUMBERINGSCHEME", o)

            Return dataFormItem
        End Function

        ''' <summary>
        ''' This override sends item-based updates through SetValues, so values are merged into the
        ''' existing object rather than the object being reset first.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub
    End Class

End Namespace
