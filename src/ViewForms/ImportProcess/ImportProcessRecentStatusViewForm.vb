' Loads a view form's data through the Application Framework web service and maps it onto a typed
' object that holds the status of an import process. LoadData(provider, recordId) validates the
' ID, builds a load request from CreateRequest, and passes it to LoadData(provider, request). That
' overload calls DataFormServices.GetFormData and gets back an
' ImportProcessRecentStatusViewFormData. The data class fills its properties in SetValues, which a
' DataFormLoadReply constructor and the SetValuesFromDataFormItem override both reach. Both
' classes rely on the one shared spec ID: CreateRequest sends it, and DataFormInstanceID reports
' it back.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI

Namespace ViewForms.ImportProcess
	'''<summary>
	'''Provides strongly-typed access to the user interface metadata for the This view form displays the status of a recently queued/running Import Process.
	'''</summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class ImportProcessRecentStatusViewForm
		''' <summary>
		''' Fixed GUID that identifies this view form. CreateRequest sends it with each load
		''' request, and the data class returns it from DataFormInstanceID, so changing it changes
		''' both at once.
		''' </summary>
		Private Shared ReadOnly _specId As Guid = New Guid("{DB11592A-0E36-4B54-A525-11FAB03C4DAB}")
		''' <summary>
		''' The private constructor stops anyone creating an instance, so every member is reached
		''' through the class name.
		''' </summary>
		Private Sub New()
		End Sub
		''' <summary>
		''' The spec instance ID for this view form. This is the ID defined in the Blackbaud MetaData Services API utility.
		''' </summary>
		Public Shared ReadOnly Property SpecId() As Guid
			Get
				Return _specId
			End Get
		End Property
		''' <summary>
		''' Creates a form load request for this view form.
		''' </summary>
		''' <param name="provider">An Application Framework provider.</param>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataFormLoadRequest
			' Reads the backing field directly, which returns the same GUID as the SpecId
			' property. The request is built empty here, and callers must set RecordID or an ID
			' list themselves.
			Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
		End Function    
		''' <summary>
		''' Load form data based on a record ID.
		''' </summary>
		''' <param name="provider">An Application Framework provider.</param>
		''' <param name="recordId">The record ID used to load data.</param>
		Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordId As String) As ImportProcessRecentStatusViewFormData
			' The ID is checked before any request object is created, so validation always comes
			' before the service call.
			DataFormServices.ValidateRecordId(recordId)
			Dim request As ServiceProxy.DataFormLoadRequest = CreateRequest(provider)
			' The spec ID is already on the request from CreateRequest. Adding the record ID
			' completes what the service needs to find one record.
			request.RecordID = recordId
			' Sends the record-ID path through the request overload, so both public entry points
			' share a single retrieval call.
			Return LoadData(provider, request)
		End Function

		''' <summary>
		''' Load form data based on a form load request. Use this method if you need to 
		''' specify an ID list request. For all other purposes, use LoadData(provider, string).
		''' </summary>
		''' <param name="provider">An Application Framework provider.</param>
		''' <param name="request">A form load request.</param>
		Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As ImportProcessRecentStatusViewFormData
			' Every load ends here. The type argument tells DataFormServices which form-data class
			' to build from the service reply.
			Return DataFormServices.GetFormData(Of ImportProcessRecentStatusViewFormData)(provider, request)
		End Function
	End Class
	''' <summary>
	''' Holds one property per field of the view form. Text fields, including counts, dates and
	''' duration, are Strings, while flags, the status code and IDs are nullable. A field the item
	''' never supplied therefore stays Nothing rather than taking a default.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class ImportProcessRecentStatusViewFormData
        Inherits ViewFormData
        ''' <summary>
        ''' Every String property is filled by SetValues only when the data form item says the field
        ''' should be assigned. Otherwise it keeps whatever it held before, which is Nothing on a
        ''' new object.
        ''' </summary>
        Private _STATUS As System.String
        Public Property STATUS() As System.String
            Set
                Me._STATUS = value
            End Set
            Get
                Return Me._STATUS
            End Get
        End Property
        Private _MESSAGE As System.String
        Public Property MESSAGE() As System.String
            Set
                Me._MESSAGE = value
            End Set
            Get
                Return Me._MESSAGE
            End Get
        End Property
        Private _STARTEDBY As System.String
        Public Property STARTEDBY() As System.String
            Set
                Me._STARTEDBY = value
            End Set
            Get
                Return Me._STARTEDBY
            End Get
        End Property
        Private _STARTEDON As System.String
        Public Property STARTEDON() As System.String
            Set
                Me._STARTEDON = value
            End Set
            Get
                Return Me._STARTEDON
            End Get
        End Property
        Private _ENDEDON As System.String
        Public Property ENDEDON() As System.String
            Set
                Me._ENDEDON = value
            End Set
            Get
                Return Me._ENDEDON
            End Get
        End Property
        Private _DURATION As System.String
        Public Property DURATION() As System.String
            Set
                Me._DURATION = value
            End Set
            Get
                Return Me._DURATION
            End Get
        End Property
        ''' <summary>
        ''' The counts are kept as Strings just as the item supplies them. Callers that need numbers
        ''' must parse them and handle Nothing.
        ''' </summary>
        Private _SUCCESSCOUNT As System.String
        Public Property SUCCESSCOUNT() As System.String
            Set
                Me._SUCCESSCOUNT = value
            End Set
            Get
                Return Me._SUCCESSCOUNT
            End Get
        End Property
        Private _EXCEPTIONCOUNT As System.String
        Public Property EXCEPTIONCOUNT() As System.String
            Set
                Me._EXCEPTIONCOUNT = value
            End Set
            Get
                Return Me._EXCEPTIONCOUNT
            End Get
        End Property
        Private _TOTALNUMBERPROCESSED As System.String
        Public Property TOTALNUMBERPROCESSED() As System.String
            Set
                Me._TOTALNUMBERPROCESSED = value
            End Set
            Get
                Return Me._TOTALNUMBERPROCESSED
            End Get
        End Property
        Private _SERVERNAME As System.String
        Public Property SERVERNAME() As System.String
            Set
                Me._SERVERNAME = value
            End Set
            Get
                Return Me._SERVERNAME
            End Get
        End Property
        Private _IMAGEKEY As System.String
        Public Property IMAGEKEY() As System.String
            Set
                Me._IMAGEKEY = value
            End Set
            Get
                Return Me._IMAGEKEY
            End Get
        End Property
        ''' <summary>
        ''' Nothing here means COMPLETED was never assigned. Once SetValues assigns it, the value is
        ''' always True or False, because the value passes through a plain Boolean local first.
        ''' </summary>
        Private _COMPLETED As System.Boolean?
        Public Property COMPLETED() As System.Boolean?
            Set
                Me._COMPLETED = value
            End Set
            Get
                Return Me._COMPLETED
            End Get
        End Property
        Private _ENABLEDOWNLOAD As System.Boolean?
        Public Property ENABLEDOWNLOAD() As System.Boolean?
            Set
                Me._ENABLEDOWNLOAD = value
            End Set
            Get
                Return Me._ENABLEDOWNLOAD
            End Get
        End Property
        Private _ID As System.String
        Public Property ID() As System.String
            Set
                Me._ID = value
            End Set
            Get
                Return Me._ID
            End Get
        End Property
        ''' <summary>
        ''' This is the only Int32 property. SetValues fills it through a separate raw-value path
        ''' that accepts either a string or an integer.
        ''' </summary>
        Private _STATUSCODE As System.Int32?
        Public Property STATUSCODE() As System.Int32?
            Set
                Me._STATUSCODE = value
            End Set
            Get
                Return Me._STATUSCODE
            End Get
        End Property
        Private _ISRUNNING As System.Boolean?
        Public Property ISRUNNING() As System.Boolean?
            Set
                Me._ISRUNNING = value
            End Set
            Get
                Return Me._ISRUNNING
            End Get
        End Property
        Private _DIDNOTFINISH As System.Boolean?
        Public Property DIDNOTFINISH() As System.Boolean?
            Set
                Me._DIDNOTFINISH = value
            End Set
            Get
                Return Me._DIDNOTFINISH
            End Get
        End Property
        ''' <summary>
        ''' IDs are nullable Guids. When SetValues assigns them, they get whatever the item yields,
        ''' and that value starts from Guid.Empty before the lookup.
        ''' </summary>
        Private _PARAMETERSETID As System.Guid?
        Public Property PARAMETERSETID() As System.Guid?
            Set
                Me._PARAMETERSETID = value
            End Set
            Get
                Return Me._PARAMETERSETID
            End Get
        End Property
        Private _BUSINESSPROCESSCATALOGID As System.Guid?
        Public Property BUSINESSPROCESSCATALOGID() As System.Guid?
            Set
                Me._BUSINESSPROCESSCATALOGID = value
            End Set
            Get
                Return Me._BUSINESSPROCESSCATALOGID
            End Get
        End Property
        Private _ENABLELETTERMAILMERGE As System.Boolean?
        Public Property ENABLELETTERMAILMERGE() As System.Boolean?
            Set
                Me._ENABLELETTERMAILMERGE = value
            End Set
            Get
                Return Me._ENABLELETTERMAILMERGE
            End Get
        End Property
        Private _ENABLELABELMAILMERGE As System.Boolean?
        Public Property ENABLELABELMAILMERGE() As System.Boolean?
            Set
                Me._ENABLELABELMAILMERGE = value
            End Set
            Get
                Return Me._ENABLELABELMAILMERGE
            End Get
        End Property
        ''' <summary>
        ''' Paired with BATCHCREATED below: this holds the batch ID, and that holds its text. The
        ''' two are read separately, so one can be set while the other stays Nothing.
        ''' </summary>
        Private _BATCHCREATEDID As System.Guid?
        Public Property BATCHCREATEDID() As System.Guid?
            Set
                Me._BATCHCREATEDID = value
            End Set
            Get
                Return Me._BATCHCREATEDID
            End Get
        End Property
        ''' <summary>
        ''' Filled by a raw-value path in SetValues that turns any non-null value into text with
        ''' CStr, rather than by the typed assignment helper.
        ''' </summary>
        Private _BATCHCREATED As System.String
        Public Property BATCHCREATED() As System.String
            Set
                Me._BATCHCREATED = value
            End Set
            Get
                Return Me._BATCHCREATED
            End Get
        End Property
        Private _CANOPENBATCH As System.Boolean?
        Public Property CANOPENBATCH() As System.Boolean?
            Set
                Me._CANOPENBATCH = value
            End Set
            Get
                Return Me._CANOPENBATCH
            End Get
        End Property
        ''' <summary>
        ''' Same pairing as BATCHCREATEDID and BATCHCREATED, here for the exception batch. Its text
        ''' property is filled by the same CStr path.
        ''' </summary>
        Private _EXCEPTIONBATCHCREATEDID As System.Guid?
        Public Property EXCEPTIONBATCHCREATEDID() As System.Guid?
            Set
                Me._EXCEPTIONBATCHCREATEDID = value
            End Set
            Get
                Return Me._EXCEPTIONBATCHCREATEDID
            End Get
        End Property
        Private _EXCEPTIONBATCHCREATED As System.String
        Public Property EXCEPTIONBATCHCREATED() As System.String
            Set
                Me._EXCEPTIONBATCHCREATED = value
            End Set
            Get
                Return Me._EXCEPTIONBATCHCREATED
            End Get
        End Property
        Private _CANOPENEXCEPTIONBATCH As System.Boolean?
        Public Property CANOPENEXCEPTIONBATCH() As System.Boolean?
            Set
                Me._CANOPENEXCEPTIONBATCH = value
            End Set
            Get
                Return Me._CANOPENEXCEPTIONBATCH
            End Get
        End Property
        Private _ENABLEEXCEPTIONFILEDOWNLOAD As System.Boolean?
        Public Property ENABLEEXCEPTIONFILEDOWNLOAD() As System.Boolean?
            Set
                Me._ENABLEEXCEPTIONFILEDOWNLOAD = value
            End Set
            Get
                Return Me._ENABLEEXCEPTIONFILEDOWNLOAD
            End Get
        End Property
        Private _VALIDATIONEXCEPTIONCOUNT As System.String
        Public Property VALIDATIONEXCEPTIONCOUNT() As System.String
            Set
                Me._VALIDATIONEXCEPTIONCOUNT = value
            End Set
            Get
                Return Me._VALIDATIONEXCEPTIONCOUNT
            End Get
        End Property

		''' <summary>
		''' Leaves every property Nothing. Used where the object is filled later, for example
		''' through SetValuesFromDataFormItem.
		''' </summary>
		Public Sub New()
			' empty constructor
		End Sub
		''' <summary>
		''' Constructs FormData from a <see cref="Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply" /> object.
		''' This package-visible constructor is mostly used by generated service layer code.
		''' </summary>
		Public Sub New(ByVal reply As ServiceProxy.DataFormLoadReply)
			' A missing reply or missing DataFormItem is not an error. The object is simply left
			' with every property Nothing.
			If (reply IsNot Nothing) AndAlso (reply.DataFormItem IsNot Nothing) Then
				SetValues(reply.DataFormItem)
			End If
		End Sub
        ''' <summary>
        ''' This constructor is used for deserialization. It is necessary for form data to be serialized
        ''' (for example, using the Blackbaud.AppFx.WebPart.DataFormPart); in these cases, it is
        ''' preferable that the XML representation of the DataFormItem be stored and not the DataFormItem
        ''' itself, because the data form item is a vastly more complex object and because there are
        ''' potential security vulnerabilities resulting from deserialization of the DataFormItem object. 
        '''</summary>
        Public Sub New(ByVal dataFormItemXml As String)
            ' Calls the string overload of SetValuesFromDataFormItem inherited from ViewFormData,
            ' not the DataFormItem override defined below.
            Me.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub
        ''' <summary>
        ''' Gets the spec instance ID of the data form to which the form data applies.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                ' Ties the data object back to the view form's spec ID, the same GUID that
                ' CreateRequest sends.
                Return ImportProcessRecentStatusViewForm.SpecId
            End Get
        End Property
		''' <summary>
		''' Sets the values in the form data based on the supplied DataFormItem object.
		''' </summary>
		''' <param name="dfi">The DataFormItem object used to populate the form data.</param>
		<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1800")> _
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            ' Scratch variables shared by the three fields read through TryGetValue: STATUSCODE,
            ' BATCHCREATED and EXCEPTIONBATCHCREATED. Each of those blocks resets them to Nothing
            ' before use.
            Dim val As Object = Nothing
            Dim dffv As DataFormFieldValue = Nothing
            ' One flag per field records whether the lookup said to assign it. Each flag is set
            ' and checked within its own block and read nowhere else. The "maybe_" prefix marks
            ' fields whose property type is nullable.
            Dim by_value_Status_sets_property As System.Boolean = False
            Dim by_value_Message_sets_property As System.Boolean = False
            Dim by_value_StartedBy_sets_property As System.Boolean = False
            Dim by_value_StartedOn_sets_property As System.Boolean = False
            Dim by_value_EndedOn_sets_property As System.Boolean = False
            Dim by_value_Duration_sets_property As System.Boolean = False
            Dim by_value_SuccessCount_sets_property As System.Boolean = False
            Dim by_value_ExceptionCount_sets_property As System.Boolean = False
            Dim by_value_TotalNumberProcessed_sets_property As System.Boolean = False
            Dim by_value_ServerName_sets_property As System.Boolean = False
            Dim by_value_ImageKey_sets_property As System.Boolean = False
            Dim maybe_by_value_Completed_sets_property As System.Boolean = False
            Dim maybe_by_value_EnableDownload_sets_property As System.Boolean = False
            Dim by_value_Id_sets_property As System.Boolean = False
            Dim maybe_by_value_StatusCode_sets_property As System.Boolean = False
            Dim maybe_by_value_IsRunning_sets_property As System.Boolean = False
            Dim maybe_by_value_DidNotFinish_sets_property As System.Boolean = False
            Dim maybe_by_value_ParameterSetId_sets_property As System.Boolean = False
            Dim maybe_by_value_BusinessProcessCatalogId_sets_property As System.Boolean = False
            Dim maybe_by_value_EnableLetterMailMerge_sets_property As System.Boolean = False
            Dim maybe_by_value_EnableLabelMailMerge_sets_property As System.Boolean = False
            Dim maybe_by_value_BatchCreatedId_sets_property As System.Boolean = False
            Dim by_value_BatchCreated_sets_property As System.Boolean = False
            Dim maybe_by_value_CanOpenBatch_sets_property As System.Boolean = False
            Dim maybe_by_value_ExceptionBatchCreatedId_sets_property As System.Boolean = False
            Dim by_value_ExceptionBatchCreated_sets_property As System.Boolean = False
            Dim maybe_by_value_CanOpenExceptionBatch_sets_property As System.Boolean = False
            Dim maybe_by_value_EnableExceptionFileDownload_sets_property As System.Boolean = False
            Dim by_value_ValidationExceptionCount_sets_property As System.Boolean = False

			' Locals of the underlying types receive each looked-up value before it is copied to
			' the property. Their starting values are Nothing, False or Guid.Empty, and each block
			' resets its local again before the lookup.
			Dim by_value_Status_value As String = Nothing ' STATUS
			Dim by_value_Message_value As String = Nothing ' MESSAGE
			Dim by_value_StartedBy_value As String = Nothing ' STARTEDBY
			Dim by_value_StartedOn_value As String = Nothing ' STARTEDON
			Dim by_value_EndedOn_value As String = Nothing ' ENDEDON
			Dim by_value_Duration_value As String = Nothing ' DURATION
			Dim by_value_SuccessCount_value As String = Nothing ' SUCCESSCOUNT
			Dim by_value_ExceptionCount_value As String = Nothing ' EXCEPTIONCOUNT
			Dim by_value_TotalNumberProcessed_value As String = Nothing ' TOTALNUMBERPROCESSED
			Dim by_value_ServerName_value As String = Nothing ' SERVERNAME
			Dim by_value_ImageKey_value As String = Nothing ' IMAGEKEY
			Dim maybe_by_value_Completed_value As System.Boolean = False ' COMPLETED
			Dim maybe_by_value_EnableDownload_value As System.Boolean = False ' ENABLEDOWNLOAD
			Dim by_value_Id_value As String = Nothing ' ID
			Dim maybe_by_value_IsRunning_value As System.Boolean = False ' ISRUNNING
			Dim maybe_by_value_DidNotFinish_value As System.Boolean = False ' DIDNOTFINISH
			Dim maybe_by_value_ParameterSetId_value As System.Guid = Guid.Empty ' PARAMETERSETID
			Dim maybe_by_value_BusinessProcessCatalogId_value As System.Guid = Guid.Empty ' BUSINESSPROCESSCATALOGID
			Dim maybe_by_value_EnableLetterMailMerge_value As System.Boolean = False ' ENABLELETTERMAILMERGE
			Dim maybe_by_value_EnableLabelMailMerge_value As System.Boolean = False ' ENABLELABELMAILMERGE
			Dim maybe_by_value_BatchCreatedId_value As System.Guid = Guid.Empty ' BATCHCREATEDID
			Dim by_value_BatchCreated_value As String = Nothing ' BATCHCREATED
			Dim maybe_by_value_CanOpenBatch_value As System.Boolean = False ' CANOPENBATCH
			Dim maybe_by_value_ExceptionBatchCreatedId_value As System.Guid = Guid.Empty ' EXCEPTIONBATCHCREATEDID
			Dim by_value_ExceptionBatchCreated_value As String = Nothing ' EXCEPTIONBATCHCREATED
			Dim maybe_by_value_CanOpenExceptionBatch_value As System.Boolean = False ' CANOPENEXCEPTIONBATCH
			Dim maybe_by_value_EnableExceptionFileDownload_value As System.Boolean = False ' ENABLEEXCEPTIONFILEDOWNLOAD
			Dim by_value_ValidationExceptionCount_value As String = Nothing ' VALIDATIONEXCEPTIONCOUNT

            ' Each field follows the same pattern: reset the local, let
            ' TryGetValueForPropertyAssignment fill it by reference and report whether to assign,
            ' then set the property only when it returns True. Because nothing is cleared
            ' otherwise, calling SetValues on an object that is already filled keeps earlier
            ' values for fields the new item leaves out.
            by_value_Status_value = Nothing
            by_value_Status_sets_property = dfi.TryGetValueForPropertyAssignment("STATUS", by_value_Status_value)
            If by_value_Status_sets_property = True Then 
                STATUS = by_value_Status_value
            End If

            by_value_Message_value = Nothing
            by_value_Message_sets_property = dfi.TryGetValueForPropertyAssignment("MESSAGE", by_value_Message_value)
            If by_value_Message_sets_property = True Then 
                MESSAGE = by_value_Message_value
            End If

            by_value_StartedBy_value = Nothing
            by_value_StartedBy_sets_property = dfi.TryGetValueForPropertyAssignment("STARTEDBY", by_value_StartedBy_value)
            If by_value_StartedBy_sets_property = True Then 
                STARTEDBY = by_value_StartedBy_value
            End If

            by_value_StartedOn_value = Nothing
            by_value_StartedOn_sets_property = dfi.TryGetValueForPropertyAssignment("STARTEDON", by_value_StartedOn_value)
            If by_value_StartedOn_sets_property = True Then 
                STARTEDON = by_value_StartedOn_value
            End If

            by_value_EndedOn_value = Nothing
            by_value_EndedOn_sets_property = dfi.TryGetValueForPropertyAssignment("ENDEDON", by_value_EndedOn_value)
            If by_value_EndedOn_sets_property = True Then 
                ENDEDON = by_value_EndedOn_value
            End If

            by_value_Duration_value = Nothing
            by_value_Duration_sets_property = dfi.TryGetValueForPropertyAssignment("DURATION", by_value_Duration_value)
            If by_value_Duration_sets_property = True Then 
                DURATION = by_value_Duration_value
            End If

            by_value_SuccessCount_value = Nothing
            by_value_SuccessCount_sets_property = dfi.TryGetValueForPropertyAssignment("SUCCESSCOUNT", by_value_SuccessCount_value)
            If by_value_SuccessCount_sets_property = True Then 
                SUCCESSCOUNT = by_value_SuccessCount_value
            End If

            by_value_ExceptionCount_value = Nothing
            by_value_ExceptionCount_sets_property = dfi.TryGetValueForPropertyAssignment("EXCEPTIONCOUNT", by_value_ExceptionCount_value)
            If by_value_ExceptionCount_sets_property = True Then 
                EXCEPTIONCOUNT = by_value_ExceptionCount_value
            End If

            by_value_TotalNumberProcessed_value = Nothing
            by_value_TotalNumberProcessed_sets_property = dfi.TryGetValueForPropertyAssignment("TOTALNUMBERPROCESSED", by_value_TotalNumberProcessed_value)
            If by_value_TotalNumberProcessed_sets_property = True Then 
                TOTALNUMBERPROCESSED = by_value_TotalNumberProcessed_value
            End If

            by_value_ServerName_value = Nothing
            by_value_ServerName_sets_property = dfi.TryGetValueForPropertyAssignment("SERVERNAME", by_value_ServerName_value)
            If by_value_ServerName_sets_property = True Then 
                SERVERNAME = by_value_ServerName_value
            End If

            by_value_ImageKey_value = Nothing
            by_value_ImageKey_sets_property = dfi.TryGetValueForPropertyAssignment("IMAGEKEY", by_value_ImageKey_value)
            If by_value_ImageKey_sets_property = True Then 
                IMAGEKEY = by_value_ImageKey_value
            End If

            ' The Boolean local is widened into the Boolean? property. So an assignment can only
            ' produce True or False, and skipping the assignment is the only way COMPLETED stays
            ' Nothing.
            maybe_by_value_Completed_value = False
            maybe_by_value_Completed_sets_property = dfi.TryGetValueForPropertyAssignment("COMPLETED", maybe_by_value_Completed_value)
            If maybe_by_value_Completed_sets_property = True Then 
                COMPLETED = maybe_by_value_Completed_value
            End If

            maybe_by_value_EnableDownload_value = False
            maybe_by_value_EnableDownload_sets_property = dfi.TryGetValueForPropertyAssignment("ENABLEDOWNLOAD", maybe_by_value_EnableDownload_value)
            If maybe_by_value_EnableDownload_sets_property = True Then 
                ENABLEDOWNLOAD = maybe_by_value_EnableDownload_value
            End If

            ' ID is a String here, not a Guid, so it is assigned exactly as the item supplies it.
            by_value_Id_value = Nothing
            by_value_Id_sets_property = dfi.TryGetValueForPropertyAssignment("ID", by_value_Id_value)
            If by_value_Id_sets_property = True Then 
                ID = by_value_Id_value
            End If

            ' STATUSCODE bypasses the typed helper. TryGetValue returns the raw
            ' DataFormFieldValue, and the code below chooses a conversion by the value's runtime
            ' type.
            val = Nothing
            dffv = Nothing
            maybe_by_value_StatusCode_sets_property = dfi.TryGetValue("STATUSCODE", dffv)
            If maybe_by_value_StatusCode_sets_property = True Then
                If dffv IsNot Nothing Then
                    val = dffv.Value
                    ' Both Nothing and DBNull count as no value. In either case STATUSCODE is left
                    ' unchanged rather than being set to Nothing.
                    Dim is_not_null As Boolean = (Not val Is Nothing) AndAlso (Not Object.ReferenceEquals(val, DBNull.Value))
                    If is_not_null Then

                        If TypeOf val Is String Then
                            ' A string status code, for example "3", is converted by
                            ' DataListUtility.DataListStringValueToInt before being stored.
                            STATUSCODE = DataListUtility.DataListStringValueToInt(CStr(val))
                        Else
                            ' DirectCast only unboxes. The boxed value must be an Int32, such as a
                            ' boxed 3, which becomes 3. A boxed value of any other numeric type,
                            ' such as a Long, throws InvalidCastException here.
                            STATUSCODE = DirectCast(val, System.Int32?)
                        End If
                
                    End If
                End If
            End If

            ' The remaining Boolean flags use the same typed-helper pattern as COMPLETED, each
            ' reset to False before its own lookup.
            maybe_by_value_IsRunning_value = False
            maybe_by_value_IsRunning_sets_property = dfi.TryGetValueForPropertyAssignment("ISRUNNING", maybe_by_value_IsRunning_value)
            If maybe_by_value_IsRunning_sets_property = True Then 
                ISRUNNING = maybe_by_value_IsRunning_value
            End If

            maybe_by_value_DidNotFinish_value = False
            maybe_by_value_DidNotFinish_sets_property = dfi.TryGetValueForPropertyAssignment("DIDNOTFINISH", maybe_by_value_DidNotFinish_value)
            If maybe_by_value_DidNotFinish_sets_property = True Then 
                DIDNOTFINISH = maybe_by_value_DidNotFinish_value
            End If

            ' Guid fields reset their local to Guid.Empty before the lookup, so each lookup starts
            ' from the same value whatever an earlier field left behind.
            maybe_by_value_ParameterSetId_value = Guid.Empty
            maybe_by_value_ParameterSetId_sets_property = dfi.TryGetValueForPropertyAssignment("PARAMETERSETID", maybe_by_value_ParameterSetId_value)
            If maybe_by_value_ParameterSetId_sets_property = True Then 
                PARAMETERSETID = maybe_by_value_ParameterSetId_value
            End If

            maybe_by_value_BusinessProcessCatalogId_value = Guid.Empty
            maybe_by_value_BusinessProcessCatalogId_sets_property = dfi.TryGetValueForPropertyAssignment("BUSINESSPROCESSCATALOGID", maybe_by_value_BusinessProcessCatalogId_value)
            If maybe_by_value_BusinessProcessCatalogId_sets_property = True Then 
                BUSINESSPROCESSCATALOGID = maybe_by_value_BusinessProcessCatalogId_value
            End If

            maybe_by_value_EnableLetterMailMerge_value = False
            maybe_by_value_EnableLetterMailMerge_sets_property = dfi.TryGetValueForPropertyAssignment("ENABLELETTERMAILMERGE", maybe_by_value_EnableLetterMailMerge_value)
            If maybe_by_value_EnableLetterMailMerge_sets_property = True Then 
                ENABLELETTERMAILMERGE = maybe_by_value_EnableLetterMailMerge_value
            End If

            maybe_by_value_EnableLabelMailMerge_value = False
            maybe_by_value_EnableLabelMailMerge_sets_property = dfi.TryGetValueForPropertyAssignment("ENABLELABELMAILMERGE", maybe_by_value_EnableLabelMailMerge_value)
            If maybe_by_value_EnableLabelMailMerge_sets_property = True Then 
                ENABLELABELMAILMERGE = maybe_by_value_EnableLabelMailMerge_value
            End If

            maybe_by_value_BatchCreatedId_value = Guid.Empty
            maybe_by_value_BatchCreatedId_sets_property = dfi.TryGetValueForPropertyAssignment("BATCHCREATEDID", maybe_by_value_BatchCreatedId_value)
            If maybe_by_value_BatchCreatedId_sets_property = True Then 
                BATCHCREATEDID = maybe_by_value_BatchCreatedId_value
            End If

            ' BATCHCREATED is read as a raw value so that any non-string value can still become
            ' text.
            by_value_BatchCreated_value = Nothing
            val = Nothing
            dffv = Nothing
            by_value_BatchCreated_sets_property = dfi.TryGetValue("BATCHCREATED", dffv)
            If by_value_BatchCreated_sets_property = True Then
                If dffv IsNot Nothing Then
                    val = dffv.Value
                    Dim is_not_null As Boolean = (Not val Is Nothing) AndAlso (Not Object.ReferenceEquals(val, DBNull.Value))
                    If is_not_null Then

                        ' Either branch yields CStr(val), so a non-string value is converted to
                        ' its text form. For example, a boxed Integer 12 becomes "12".
                        If TypeOf val Is String Then
                            by_value_BatchCreated_value = CStr(val)
                        Else
                            by_value_BatchCreated_value = CStr(val)
                        End If
                
                        ' The assignment sits inside the not-null check. A null or DBNull value
                        ' leaves BATCHCREATED with its previous value, even though TryGetValue
                        ' found the field.
                        BATCHCREATED = by_value_BatchCreated_value
                    End If
                End If
            End If

            maybe_by_value_CanOpenBatch_value = False
            maybe_by_value_CanOpenBatch_sets_property = dfi.TryGetValueForPropertyAssignment("CANOPENBATCH", maybe_by_value_CanOpenBatch_value)
            If maybe_by_value_CanOpenBatch_sets_property = True Then 
                CANOPENBATCH = maybe_by_value_CanOpenBatch_value
            End If

            maybe_by_value_ExceptionBatchCreatedId_value = Guid.Empty
            maybe_by_value_ExceptionBatchCreatedId_sets_property = dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHCREATEDID", maybe_by_value_ExceptionBatchCreatedId_value)
            If maybe_by_value_ExceptionBatchCreatedId_sets_property = True Then 
                EXCEPTIONBATCHCREATEDID = maybe_by_value_ExceptionBatchCreatedId_value
            End If

            ' Same raw-value path as BATCHCREATED: null and DBNull leave EXCEPTIONBATCHCREATED
            ' unchanged, and anything else is stored through CStr.
            by_value_ExceptionBatchCreated_value = Nothing
            val = Nothing
            dffv = Nothing
            by_value_ExceptionBatchCreated_sets_property = dfi.TryGetValue("EXCEPTIONBATCHCREATED", dffv)
            If by_value_ExceptionBatchCreated_sets_property = True Then
                If dffv IsNot Nothing Then
                    val = dffv.Value
                    Dim is_not_null As Boolean = (Not val Is Nothing) AndAlso (Not Object.ReferenceEquals(val, DBNull.Value))
                    If is_not_null Then

                        If TypeOf val Is String Then
                            by_value_ExceptionBatchCreated_value = CStr(val)
                        Else
                            by_value_ExceptionBatchCreated_value = CStr(val)
                        End If
                
                        EXCEPTIONBATCHCREATED = by_value_ExceptionBatchCreated_value
                    End If
                End If
            End If

            ' The last flags return to the typed-helper pattern, reading their values through
            ' TryGetValueForPropertyAssignment.
            maybe_by_value_CanOpenExceptionBatch_value = False
            maybe_by_value_CanOpenExceptionBatch_sets_property = dfi.TryGetValueForPropertyAssignment("CANOPENEXCEPTIONBATCH", maybe_by_value_CanOpenExceptionBatch_value)
            If maybe_by_value_CanOpenExceptionBatch_sets_property = True Then 
                CANOPENEXCEPTIONBATCH = maybe_by_value_CanOpenExceptionBatch_value
            End If

            maybe_by_value_EnableExceptionFileDownload_value = False
            maybe_by_value_EnableExceptionFileDownload_sets_property = dfi.TryGetValueForPropertyAssignment("ENABLEEXCEPTIONFILEDOWNLOAD", maybe_by_value_EnableExceptionFileDownload_value)
            If maybe_by_value_EnableExceptionFileDownload_sets_property = True Then 
                ENABLEEXCEPTIONFILEDOWNLOAD = maybe_by_value_EnableExceptionFileDownload_value
            End If

            ' VALIDATIONEXCEPTIONCOUNT is a String like the other counts, so callers must parse it
            ' themselves.
            by_value_ValidationExceptionCount_value = Nothing
            by_value_ValidationExceptionCount_sets_property = dfi.TryGetValueForPropertyAssignment("VALIDATIONEXCEPTIONCOUNT", by_value_ValidationExceptionCount_value)
            If by_value_ValidationExceptionCount_sets_property = True Then 
                VALIDATIONEXCEPTIONCOUNT = by_value_ValidationExceptionCount_value
            End If

        End Sub
        ''' <summary>
        ''' Populates the form data based on the DataFormItem.
        '''</summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
            ' Makes the Friend SetValues reachable through the public override, so code that works
            ' with the ViewFormData base type fills this class the same way the reply constructor
            ' does.
            SetValues(dataFormItem)
        End Sub
    End Class
End Namespace
