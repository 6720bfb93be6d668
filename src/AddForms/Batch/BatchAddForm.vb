' Describes and loads the add form for a new batch, and carries its field values to and from the
' form service. BatchAddForm holds the form's fixed spec ID and builds load requests for
' DataFormServices, which returns the result as a BatchAddFormData. BatchAddFormData keeps one
' private field per form field; SetValues copies values out of a DataFormItem, and
' BuildDataFormItemForSave writes them back into a new DataFormItem. The usual order is to load
' the data, change its properties, then call ToDataFormItem to get the item to save.
Option Strict On
Option Explicit On
Option Infer Off
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.WebAPI
Namespace AddForms.Batch
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchAddForm
    ''' <summary>Required DataFormInstance SpecID</summary>
    Private Shared ReadOnly _specId As New System.Guid("ca67c908-968b-4a58-8616-e5ed59582c4d")
    
    ''' <summary>
    ''' The constructor is private and every member is Shared, so no instance of BatchAddForm can be
    ''' created; callers use the type only through its static members.
    ''' </summary>
    Private Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' BatchAddFormData.DataFormInstanceID returns this same value, so the data object names the
    ''' same form instance that the load requests point at.
    ''' </summary>
    Public Shared ReadOnly Property SpecId() As System.Guid
        Get
            Return _specId
        End Get
    End Property
    
    ''' <summary>Create a DataFormLoadRequest for a new add form of type BatchAdd.</summary>
    Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
        ' The request is bound to _specId only. A caller can change it before passing it to the
        ' two-argument LoadData overload.
        Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function
    
    ''' <summary>Load the data for a new add form of type BatchAdd.</summary>
    Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As BatchAddFormData
        ' A shortcut for the common case: it builds a default request for the same provider and
        ' hands it to the overload below.
        Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
        Return LoadData(provider, request)
    End Function
    
    ''' <summary>Load the data for a new add form of type BatchAdd using the specified load request.</summary>
    Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As BatchAddFormData
        ' The generic argument makes DataFormServices return the reply as a typed BatchAddFormData
        ' rather than a raw DataFormItem.
        Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchAddFormData)(provider, request)
    End Function
End Class

''' <summary>
''' Holds one new batch's values between loading the add form and saving it; every property is a
''' plain get/set on its backing field and does no checking.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchAddFormData
    Inherits Blackbaud.AppFx.WebAPI.AddFormData
    
    ''' <summary>
    ''' The Batch Number.
    ''' </summary>
    Private _BATCHNUMBER As String
    
    ''' <summary>
    ''' The descriptive name of the Batch.
    ''' </summary>
    Private _DESCRIPTION As String
    
    ''' <summary>
    ''' The batch's owner (if any).
    ''' </summary>
    Private _OWNERID As System.Nullable(Of System.Guid)
    
    ''' <summary>
    ''' The BatchTemplate, if any, used to create this Batch.
    ''' </summary>
    Private _BATCHTEMPLATEID As System.Nullable(Of System.Guid)
    
    ''' <summary>
    ''' The projected number of records the batch will hold.
    ''' </summary>
    Private _PROJECTEDNUMBEROFRECORDS As System.Nullable(Of Integer) = 0
    
    ''' <summary>
    ''' The projected total amount of the batch.
    ''' </summary>
    Private _PROJECTEDTOTALAMOUNT As System.Nullable(Of Decimal) = CType("0", Decimal)
    
    ''' <summary>
    ''' Whether or not to display the total amount of the batch.
    ''' </summary>
    Private _DISPLAYTOTALAMOUNT As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' If this batch was created as a copy of another batch, this is the BatchID of the originating batch.
    ''' </summary>
    Private _ORIGINATINGBATCHID As System.Nullable(Of System.Guid)
    
    ''' <summary>
    ''' Specifies whether the batch is created as a custom batch.
    ''' </summary>
    Private _CREATECUSTOMBATCH As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' The xml value containing the fields selected by the user.
    ''' </summary>
    Private _FORMDEFINITIONXML As String
    
    ''' <summary>
    ''' Determines whether the user is allowed to modify the Batch Number.
    ''' </summary>
    Private _CANCHANGEBATCHNUMBERS As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' The projected total amount of the batch - decimal version.
    ''' </summary>
    Private _PROJECTEDTOTALAMOUNTDECIMAL As Decimal
    
    ''' <summary>
    ''' Flag to indicate whether or not a linked datalist grid's data should be saved on a row change, rather than upon clicking save.
    ''' </summary>
    Private _AUTOSAVEONROWCHANGE As System.Nullable(Of Boolean) = false
    
    ''' <summary>
    ''' Fields keep their declared defaults: 0 projected records, a projected total of 0,
    ''' AUTOSAVEONROWCHANGE False, PROJECTEDTOTALAMOUNTDECIMAL 0, and Nothing for every other field.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
        MyBase.New
        ' A missing reply, or a reply without a DataFormItem, is not treated as an error; the
        ' object simply keeps the defaults from its field initializers.
        If ((Not (reply) Is Nothing)  _
                    AndAlso (Not (reply.DataFormItem) Is Nothing)) Then
            SetValues(reply.DataFormItem)
        End If
    End Sub
    
    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        MyBase.New
        ' SetValues returns at once when dfi is Nothing, so this constructor also yields an object
        ' that holds only its defaults.
        SetValues(dfi)
    End Sub
    
    Public Sub New(ByVal dataFormItemXml As String)
        MyBase.New
        ' Takes the form item as XML text and fills the fields through the base class, instead of
        ' calling SetValues directly as the other constructors do.
        MyBase.SetValuesFromDataFormItem(dataFormItemXml)
    End Sub
    
    Public Property BATCHNUMBER() As String
        Get
            Return Me._BATCHNUMBER
        End Get
        Set
            Me._BATCHNUMBER = value
        End Set
    End Property
    
    Public Property DESCRIPTION() As String
        Get
            Return Me._DESCRIPTION
        End Get
        Set
            Me._DESCRIPTION = value
        End Set
    End Property
    
    Public Property OWNERID() As System.Nullable(Of System.Guid)
        Get
            Return Me._OWNERID
        End Get
        Set
            Me._OWNERID = value
        End Set
    End Property
    
    Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
        Get
            Return Me._BATCHTEMPLATEID
        End Get
        Set
            Me._BATCHTEMPLATEID = value
        End Set
    End Property
    
    ''' <summary>
    ''' Unlike the plain nullable fields, this one starts at 0 rather than Nothing.
    ''' BuildDataFormItemForSave therefore writes it unless a caller sets it to Nothing.
    ''' </summary>
    Public Property PROJECTEDNUMBEROFRECORDS() As System.Nullable(Of Integer)
        Get
            Return Me._PROJECTEDNUMBEROFRECORDS
        End Get
        Set
            Me._PROJECTEDNUMBEROFRECORDS = value
        End Set
    End Property
    
    Public Property PROJECTEDTOTALAMOUNT() As System.Nullable(Of Decimal)
        Get
            Return Me._PROJECTEDTOTALAMOUNT
        End Get
        Set
            Me._PROJECTEDTOTALAMOUNT = value
        End Set
    End Property
    
    Public Property DISPLAYTOTALAMOUNT() As System.Nullable(Of Boolean)
        Get
            Return Me._DISPLAYTOTALAMOUNT
        End Get
        Set
            Me._DISPLAYTOTALAMOUNT = value
        End Set
    End Property
    
    Public Property ORIGINATINGBATCHID() As System.Nullable(Of System.Guid)
        Get
            Return Me._ORIGINATINGBATCHID
        End Get
        Set
            Me._ORIGINATINGBATCHID = value
        End Set
    End Property
    
    Public Property CREATECUSTOMBATCH() As System.Nullable(Of Boolean)
        Get
            Return Me._CREATECUSTOMBATCH
        End Get
        Set
            Me._CREATECUSTOMBATCH = value
        End Set
    End Property
    
    Public Property FORMDEFINITIONXML() As String
        Get
            Return Me._FORMDEFINITIONXML
        End Get
        Set
            Me._FORMDEFINITIONXML = value
        End Set
    End Property
    
    Public Property CANCHANGEBATCHNUMBERS() As System.Nullable(Of Boolean)
        Get
            Return Me._CANCHANGEBATCHNUMBERS
        End Get
        Set
            Me._CANCHANGEBATCHNUMBERS = value
        End Set
    End Property
    
    ''' <summary>
    ''' This is a non-nullable twin of PROJECTEDTOTALAMOUNT and can never hold Nothing.
    ''' BuildDataFormItemForSave does not write it, so a value set here is not included in the saved
    ''' item.
    ''' </summary>
    Public Property PROJECTEDTOTALAMOUNTDECIMAL() As Decimal
        Get
            Return Me._PROJECTEDTOTALAMOUNTDECIMAL
        End Get
        Set
            Me._PROJECTEDTOTALAMOUNTDECIMAL = value
        End Set
    End Property
    
    Public Property AUTOSAVEONROWCHANGE() As System.Nullable(Of Boolean)
        Get
            Return Me._AUTOSAVEONROWCHANGE
        End Get
        Set
            Me._AUTOSAVEONROWCHANGE = value
        End Set
    End Property
    
    ''' <summary>
    ''' Reporting BatchAddForm.SpecId ties any save made through this object to the same form
    ''' instance the load request used.
    ''' </summary>
    Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
        Get
            Return BatchAddForm.SpecId
        End Get
    End Property
    
    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        ' ToDataFormItem is the public entry point; all of the field-by-field mapping lives in
        ' BuildDataFormItemForSave.
        Return Me.BuildDataFormItemForSave
    End Function
    
    ''' <summary>
    ''' Each property is overwritten only when its key is found in dfi. Keys that are absent leave
    ''' the current value in place, so calling this on an object that already holds values merges
    ''' into it rather than replacing it.
    ''' </summary>
    Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        If (dfi Is Nothing) Then
            Return
        End If
        Dim tmpObject As System.Object
        tmpObject = Nothing
        Dim tmpDfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue
        tmpDfv = Nothing
        Dim tmpString As String
        tmpString = Nothing
        Dim tmpGuid As System.Guid
        Dim tmpBoolean As Boolean
        tmpString = Nothing
        ' The temporary is reset before every lookup, so a value found for one key can never be
        ' assigned to a later key whose lookup fails.
        If dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", tmpString) Then
            Me.BATCHNUMBER = tmpString
        End If
        tmpString = Nothing
        If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", tmpString) Then
            Me.DESCRIPTION = tmpString
        End If
        ' When OWNERID is found, the Guid read for it is wrapped into the nullable property.
        tmpGuid = System.Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("OWNERID", tmpGuid) Then
            Me.OWNERID = tmpGuid
        End If
        tmpGuid = System.Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", tmpGuid) Then
            Me.BATCHTEMPLATEID = tmpGuid
        End If
        tmpObject = Nothing
        tmpDfv = Nothing
        ' Numeric fields are read through the raw DataFormFieldValue instead of
        ' TryGetValueForPropertyAssignment. This lets them accept either a string, which
        ' DataListUtility parses, or an already-typed value, which is cast. A value of Nothing or
        ' DBNull leaves the property as it was; for example, a DBNull record count keeps the
        ' default of 0.
        If dfi.TryGetValue("PROJECTEDNUMBEROFRECORDS", tmpDfv) Then
            If Not (tmpDfv Is Nothing) Then
                tmpObject = tmpDfv.Value
                If Not ((tmpObject Is Nothing)  _
                            OrElse (tmpObject Is System.DBNull.Value)) Then
                    If (TypeOf (tmpObject) Is String) Then
                        Me.PROJECTEDNUMBEROFRECORDS = Global.Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(tmpObject,String))
                    Else
                        Me.PROJECTEDNUMBEROFRECORDS = CType(tmpObject,Nullable(Of Integer))
                    End If
                End If
            End If
        End If
        tmpObject = Nothing
        tmpDfv = Nothing
        ' Follows the same string-or-typed path as the record count, but string input is parsed
        ' with the decimal helper instead.
        If dfi.TryGetValue("PROJECTEDTOTALAMOUNT", tmpDfv) Then
            If Not (tmpDfv Is Nothing) Then
                tmpObject = tmpDfv.Value
                If Not ((tmpObject Is Nothing)  _
                            OrElse (tmpObject Is System.DBNull.Value)) Then
                    If (TypeOf (tmpObject) Is String) Then
                        Me.PROJECTEDTOTALAMOUNT = Global.Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(CType(tmpObject,String))
                    Else
                        Me.PROJECTEDTOTALAMOUNT = CType(tmpObject,Nullable(Of Decimal))
                    End If
                End If
            End If
        End If
        ' Booleans are reset to False before each lookup, so a failed lookup leaves a known value
        ' in the temporary.
        tmpBoolean = false
        If dfi.TryGetValueForPropertyAssignment("DISPLAYTOTALAMOUNT", tmpBoolean) Then
            Me.DISPLAYTOTALAMOUNT = tmpBoolean
        End If
        tmpGuid = System.Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("ORIGINATINGBATCHID", tmpGuid) Then
            Me.ORIGINATINGBATCHID = tmpGuid
        End If
        tmpBoolean = false
        If dfi.TryGetValueForPropertyAssignment("CREATECUSTOMBATCH", tmpBoolean) Then
            Me.CREATECUSTOMBATCH = tmpBoolean
        End If
        tmpString = Nothing
        If dfi.TryGetValueForPropertyAssignment("FORMDEFINITIONXML", tmpString) Then
            Me.FORMDEFINITIONXML = tmpString
        End If
        tmpBoolean = false
        If dfi.TryGetValueForPropertyAssignment("CANCHANGEBATCHNUMBERS", tmpBoolean) Then
            Me.CANCHANGEBATCHNUMBERS = tmpBoolean
        End If
        tmpObject = Nothing
        tmpDfv = Nothing
        ' The target is a non-nullable Decimal, so a non-string value is cast straight to Decimal;
        ' Nothing and DBNull are skipped, so the property keeps its current value.
        If dfi.TryGetValue("PROJECTEDTOTALAMOUNTDECIMAL", tmpDfv) Then
            If Not (tmpDfv Is Nothing) Then
                tmpObject = tmpDfv.Value
                If Not ((tmpObject Is Nothing)  _
                            OrElse (tmpObject Is System.DBNull.Value)) Then
                    If (TypeOf (tmpObject) Is String) Then
                        Me.PROJECTEDTOTALAMOUNTDECIMAL = Global.Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(CType(tmpObject,String))
                    Else
                        Me.PROJECTEDTOTALAMOUNTDECIMAL = CType(tmpObject,Decimal)
                    End If
                End If
            End If
        End If
        ' AUTOSAVEONROWCHANGE starts as False, so a form item without this key leaves that default
        ' in place.
        tmpBoolean = false
        If dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", tmpBoolean) Then
            Me.AUTOSAVEONROWCHANGE = tmpBoolean
        End If
    End Sub
    
    ''' <summary>
    ''' Builds a new item on every call and adds only values that are not Nothing. For example, with
    ''' OWNERID unset, the saved item has no OWNERID field at all. DISPLAYTOTALAMOUNT,
    ''' CANCHANGEBATCHNUMBERS and PROJECTEDTOTALAMOUNTDECIMAL are read in by SetValues but never
    ''' written here.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        ' A Nullable with no value boxes to Nothing when assigned to Object, so SetValueIfNotNull
        ' sees an unset nullable property as Nothing and skips it.
        Dim tmpValue As System.Object = Nothing
        tmpValue = Me.BATCHNUMBER
        dfi.SetValueIfNotNull("BATCHNUMBER", tmpValue)
        tmpValue = Me.DESCRIPTION
        dfi.SetValueIfNotNull("DESCRIPTION", tmpValue)
        tmpValue = Me.OWNERID
        dfi.SetValueIfNotNull("OWNERID", tmpValue)
        tmpValue = Me.BATCHTEMPLATEID
        dfi.SetValueIfNotNull("BATCHTEMPLATEID", tmpValue)
        tmpValue = Me.PROJECTEDNUMBEROFRECORDS
        dfi.SetValueIfNotNull("PROJECTEDNUMBEROFRECORDS", tmpValue)
        tmpValue = Me.PROJECTEDTOTALAMOUNT
        dfi.SetValueIfNotNull("PROJECTEDTOTALAMOUNT", tmpValue)
        tmpValue = Me.ORIGINATINGBATCHID
        dfi.SetValueIfNotNull("ORIGINATINGBATCHID", tmpValue)
        tmpValue = Me.CREATECUSTOMBATCH
        dfi.SetValueIfNotNull("CREATECUSTOMBATCH", tmpValue)
        tmpValue = Me.FORMDEFINITIONXML
        dfi.SetValueIfNotNull("FORMDEFINITIONXML", tmpValue)
        tmpValue = Me.AUTOSAVEONROWCHANGE
        dfi.SetValueIfNotNull("AUTOSAVEONROWCHANGE", tmpValue)
        Return dfi
    End Function
    
    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        ' Sends the base class's item-based loading through the same SetValues mapping the
        ' constructors use, so all three paths fill the fields the same way.
        Me.SetValues(dataFormItem)
    End Sub
End Class
End Namespace
