' Reads the status of one business process run through a read-only view form. The shared helper
' class validates the record ID, builds a request tagged with the spec ID and asks
' DataFormServices.GetFormData for a BusinessProcessParameterSetRecentStatusViewFormData. That
' data class holds 21 nullable properties: 12 strings, 6 booleans, 1 integer and 2 GUIDs. It fills
' them through SetValues, whether the values come from a load reply, from XML or from an item
' passed to the override. There is no save path; the data class only receives values.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI

Namespace ViewForms.BusinessProcessParameterSet
	'''<summary>
	'''Provides strongly-typed access to the user interface metadata for the This view form displays the status of a recently queued/running Business Process.
	'''</summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class BusinessProcessParameterSetRecentStatusViewForm
		''' <summary>
		''' The same GUID is returned by SpecId and by the data class's DataFormInstanceID, so
		''' requests and results name one form.
		''' </summary>
		Private Shared ReadOnly _specId As Guid = New Guid("{621E3FFA-8EA0-4C68-8822-AF6444B8FAAA}")
		''' <summary>
		''' The constructor is private and all members are Shared, so the helper is never
		''' instantiated.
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
			' The request names the view form but carries no record ID; the LoadData overloads
			' supply it.
			Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
		End Function    
		''' <summary>
		''' Load form data based on a record ID.
		''' </summary>
		''' <param name="provider">An Application Framework provider.</param>
		''' <param name="recordId">The record ID used to load data.</param>
		Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordId As String) As BusinessProcessParameterSetRecentStatusViewFormData
			' The record ID is checked by ValidateRecordId before any request exists. The overload
			' that takes a prepared request skips this check.
			DataFormServices.ValidateRecordId(recordId)
			Dim request As ServiceProxy.DataFormLoadRequest = CreateRequest(provider)
			request.RecordID = recordId
			' The call delegates to the request overload, so both entry points share one fetch
			' path.
			Return LoadData(provider, request)
		End Function

		''' <summary>
		''' Load form data based on a form load request. Use this method if you need to 
		''' specify an ID list request. For all other purposes, use LoadData(provider, string).
		''' </summary>
		''' <param name="provider">An Application Framework provider.</param>
		''' <param name="request">A form load request.</param>
		Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As BusinessProcessParameterSetRecentStatusViewFormData
			' The provider sends the request and returns the reply as the typed view data class,
			' ready for reading.
			Return DataFormServices.GetFormData(Of BusinessProcessParameterSetRecentStatusViewFormData)(provider, request)
		End Function
	End Class
	''' <summary>
	''' This view data class has no ToDataFormItem or save builder. Every property stays Nothing
	''' until SetValues assigns it.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class BusinessProcessParameterSetRecentStatusViewFormData
        Inherits ViewFormData
        ''' <summary>
        ''' STATUS is the status as text; the numeric form comes separately in STATUSCODE.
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
        ''' <summary>
        ''' STARTEDON, ENDEDON and DURATION are kept as the strings received. Nothing here parses
        ''' them into dates or time spans, so callers that need arithmetic must parse them.
        ''' </summary>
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
        ''' SUCCESSCOUNT, EXCEPTIONCOUNT and TOTALNUMBERPROCESSED are strings too. They are numeric
        ''' only by content, and nothing checks that the first two add up to the third.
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
        ''' A nullable Boolean lets Nothing, meaning the field was not supplied, stay distinct from
        ''' False.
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
        ''' <summary>
        ''' ID is typed as a string, unlike PARAMETERSETID and BUSINESSPROCESSCATALOGID, which are
        ''' GUIDs.
        ''' </summary>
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
        ''' STATUSCODE is the only integer property, and SetValues fills it by a different route
        ''' from the others.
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
        ''' <summary>
        ''' ISRUNNING, DIDNOTFINISH and COMPLETED are stored independently; no code here checks them
        ''' against one another.
        ''' </summary>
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
        ''' PARAMETERSETID gets a value only when the item supplies one. Nothing here means the
        ''' field was absent, not an empty GUID.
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
        ''' <summary>
        ''' The letter and label mail merge flags are separate nullable Booleans, each filled by its
        ''' own read.
        ''' </summary>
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
		''' The empty constructor leaves every property Nothing. Values arrive later through
		''' SetValuesFromDataFormItem.
		''' </summary>
		Public Sub New()
			' empty constructor
		End Sub
		''' <summary>
		''' Constructs FormData from a <see cref="Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply" /> object.
		''' This package-visible constructor is mostly used by generated service layer code.
		''' </summary>
		Public Sub New(ByVal reply As ServiceProxy.DataFormLoadReply)
			' A missing reply or reply item is tolerated: the object stays empty and no error is
			' raised.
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
            ' The XML string goes to the inherited string overload, which is separate from the
            ' DataFormItem override below.
            Me.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub
        ''' <summary>
        ''' Gets the spec instance ID of the data form to which the form data applies.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                ' This returns the helper class's spec ID, which ties the data back to the form it
                ' was loaded from.
                Return BusinessProcessParameterSetRecentStatusViewForm.SpecId
            End Get
        End Property
		''' <summary>
		''' Sets the values in the form data based on the supplied DataFormItem object.
		''' </summary>
		''' <param name="dfi">The DataFormItem object used to populate the form data.</param>
		<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1800")> _
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            ' Every field follows the same rule: reset a local, try to read the named field, and
            ' assign the property only if the read succeeded. Fields missing from dfi therefore
            ' leave their properties untouched, and dfi must not be Nothing. val and dffv are used
            ' only for STATUSCODE.
            Dim val As Object = Nothing
            Dim dffv As DataFormFieldValue = Nothing
            ' There is one success flag per field. The maybe_ names mark fields whose properties
            ' are nullable value types.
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

			' These are value locals with neutral defaults. STATUSCODE has none because it is read
			' raw through dffv and val.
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

            ' The reset before each read stops a value left over from an earlier pass from being
            ' assigned.
            by_value_Status_value = Nothing
            by_value_Status_sets_property = dfi.TryGetValueForPropertyAssignment("STATUS", by_value_Status_value)
            If by_value_Status_sets_property = True Then 
                ' The property is assigned only when the flag is True; otherwise STATUS keeps its
                ' current value.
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

            ' False is only the starting value of the local. COMPLETED receives it only if the
            ' read succeeds, so an absent field leaves the property Nothing, not False.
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

            by_value_Id_value = Nothing
            by_value_Id_sets_property = dfi.TryGetValueForPropertyAssignment("ID", by_value_Id_value)
            If by_value_Id_sets_property = True Then 
                ID = by_value_Id_value
            End If

            val = Nothing
            dffv = Nothing
            ' STATUSCODE is fetched as a raw field value because it may arrive either as a string
            ' or as a boxed integer.
            maybe_by_value_StatusCode_sets_property = dfi.TryGetValue("STATUSCODE", dffv)
            If maybe_by_value_StatusCode_sets_property = True Then
                If dffv IsNot Nothing Then
                    val = dffv.Value
                    ' DBNull has a single shared instance, so a reference check against
                    ' DBNull.Value is enough. A Nothing or DBNull value leaves STATUSCODE
                    ' unchanged.
                    Dim is_not_null As Boolean = (Not val Is Nothing) AndAlso (Not Object.ReferenceEquals(val, DBNull.Value))
                    If is_not_null Then

                        If TypeOf val Is String Then
                            ' A string value is turned into an integer by
                            ' DataListUtility.DataListStringValueToInt rather than being cast.
                            STATUSCODE = DataListUtility.DataListStringValueToInt(CStr(val))
                        Else
                            ' DirectCast unboxes only an Int32, so any other boxed type, such as a
                            ' Long, raises InvalidCastException. The edit form's TEMPLATEUSECODE
                            ' path sets Nothing in that case instead.
                            STATUSCODE = DirectCast(val, System.Int32?)
                        End If
                
                    End If
                End If
            End If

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

            ' Guid.Empty is only the local's starting value. PARAMETERSETID is set only on a
            ' successful read, so an absent field leaves it Nothing.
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

            ' The label mail merge flag is the last field read; no step after it depends on the
            ' earlier reads.
            maybe_by_value_EnableLabelMailMerge_value = False
            maybe_by_value_EnableLabelMailMerge_sets_property = dfi.TryGetValueForPropertyAssignment("ENABLELABELMAILMERGE", maybe_by_value_EnableLabelMailMerge_value)
            If maybe_by_value_EnableLabelMailMerge_sets_property = True Then 
                ENABLELABELMAILMERGE = maybe_by_value_EnableLabelMailMerge_value
            End If

        End Sub
        ''' <summary>
        ''' Populates the form data based on the DataFormItem.
        '''</summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
            ' Every DataFormItem handed to this override is loaded through SetValues, the same
            ' path the reply constructor uses.
            SetValues(dataFormItem)
        End Sub
    End Class
End Namespace
