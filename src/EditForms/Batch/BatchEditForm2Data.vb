' Holds the values of one batch edit form and converts them to and from the DataFormItem
' name/value structure used by the AppFx web API. Loading runs through SetValues, which the
' DataFormItem constructors and the SetValuesFromDataFormItem override call, copying each field
' found in the item into the typed properties. Saving goes the other way: ToDataFormItem calls
' BuildDataFormItemForSave, which writes six of the ten properties back under the same field
' names. DataFormInstanceID ties every instance to the form spec given by BatchEditForm2.SpecId.
Option Strict Off
Option Explicit On

Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports System.CodeDom.Compiler

Namespace EditForms.Batch


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchEditForm2Data
    Inherits Blackbaud.AppFx.WebAPI.EditFormData

    Private _BATCHNUMBER As String
    Private _DESCRIPTION As String
    Private _OWNERID As System.Nullable (Of System.Guid)
    Private _PROJECTEDNUMBEROFRECORDS As System.Nullable (Of Integer)
    Private _PROJECTEDTOTALAMOUNT As System.Nullable (Of Decimal)
    Private _BATCHTEMPLATEID As System.Nullable (Of System.Guid)
    Private _DISPLAYTOTALAMOUNT As System.Nullable (Of Boolean)
    Private _CANCHANGEBATCHNUMBERS As System.Nullable (Of Boolean)
    ''' <summary>
    ''' Unlike the other numeric fields this one is not nullable, so it reads as 0 until a value is
    ''' loaded and cannot represent an absent value.
    ''' </summary>
    Private _PROJECTEDTOTALAMOUNTDECIMAL As Decimal
    Private _AUTOSAVEONROWCHANGE As System.Nullable (Of Boolean)

    Public Sub New()
      ' Starts with a null record ID and every property at its default.
      MyBase.New(CStr(Nothing))
    End Sub

    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      ' The record ID is read from request, so request must not be Nothing; a missing reply or
      ' item only leaves the properties at their defaults.
      MyBase.New(request.RecordID)

      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
        Me.SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      MyBase.New()
      If dfi IsNot Nothing Then Me.SetValues(dfi)
    End Sub

    Public Sub New(ByVal dataFormItemXml As String)
      MyBase.New()
      ' Hands the raw XML text to the String overload of SetValuesFromDataFormItem rather than to
      ' SetValues directly.
      Me.SetValuesFromDataFormItem (dataFormItemXml)
    End Sub

    Public Property BATCHNUMBER As String
      Get
      return Me._BATCHNUMBER
      End Get
      Set(value As String)
        Me._BATCHNUMBER = value
      End Set
    End Property
    
    Public Property DESCRIPTION As String
      Get
      return Me._DESCRIPTION
      End Get
      Set(value As String)
        Me._DESCRIPTION = value
      End Set
    End Property
    
    Public Property OWNERID As System.Nullable (Of System.Guid)
      Get
      return Me._OWNERID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._OWNERID = value
      End Set
    End Property
    
    Public Property PROJECTEDNUMBEROFRECORDS As System.Nullable (Of Integer)
      Get
      return Me._PROJECTEDNUMBEROFRECORDS
      End Get
      Set(value As System.Nullable (Of Integer))
        Me._PROJECTEDNUMBEROFRECORDS = value
      End Set
    End Property
    
    Public Property PROJECTEDTOTALAMOUNT As System.Nullable (Of Decimal)
      Get
      return Me._PROJECTEDTOTALAMOUNT
      End Get
      Set(value As System.Nullable (Of Decimal))
        Me._PROJECTEDTOTALAMOUNT = value
      End Set
    End Property
    
    Public Property BATCHTEMPLATEID As System.Nullable (Of System.Guid)
      Get
      return Me._BATCHTEMPLATEID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._BATCHTEMPLATEID = value
      End Set
    End Property
    
    Public Property DISPLAYTOTALAMOUNT As System.Nullable (Of Boolean)
      Get
      return Me._DISPLAYTOTALAMOUNT
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._DISPLAYTOTALAMOUNT = value
      End Set
    End Property
    
    Public Property CANCHANGEBATCHNUMBERS As System.Nullable (Of Boolean)
      Get
      return Me._CANCHANGEBATCHNUMBERS
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._CANCHANGEBATCHNUMBERS = value
      End Set
    End Property
    
    Public Property PROJECTEDTOTALAMOUNTDECIMAL() As Decimal
      Get
      return Me._PROJECTEDTOTALAMOUNTDECIMAL
      End Get
      Set(value As Decimal)
        Me._PROJECTEDTOTALAMOUNTDECIMAL = value
      End Set
    End Property

    
    Public Property AUTOSAVEONROWCHANGE As System.Nullable (Of Boolean)
      Get
      return Me._AUTOSAVEONROWCHANGE
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._AUTOSAVEONROWCHANGE = value
      End Set
    End Property


    ''' <summary>
    ''' Every instance reports the spec ID of BatchEditForm2, which identifies the form definition
    ''' these values belong to.
    ''' </summary>
    Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
      Get
        Return BatchEditForm2.SpecId
      End Get
    End Property

    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Return Me.BuildDataFormItemForSave
    End Function

    Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Dim _val As Object = Nothing
      Dim fldVal As DataFormFieldValue = Nothing
      Dim blnVal As Boolean
      Dim guidVal As Guid
      Dim strVal As String = Nothing

      Dim isSet As Boolean

      ' Each scratch variable is reset before its lookup so a value left over from an earlier
      ' field cannot be assigned. A property is set only when isSet is True, so fields absent from
      ' dfi keep their current values and calling SetValues on a filled object merges rather than
      ' replaces.
      strVal = Nothing
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", _
                                               strVal)
      If isSet Then
        Me.BATCHNUMBER = strVal
      End If


      strVal = Nothing
      isSet = dfi.TryGetValueForPropertyAssignment("DESCRIPTION", _
                                               strVal)
      If isSet Then
        Me.DESCRIPTION = strVal
      End If

      ' Assigning the Guid to the nullable property always gives it a value, so a found OWNERID is
      ' never stored as Nothing by this path.
      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("OWNERID", _
                                               guidVal)
      If isSet Then
        Me.OWNERID = guidVal
      End If

      _val = Nothing
      fldVal = Nothing

      ' Numeric fields are read as raw field values so that both text and typed values are
      ' accepted. A Nothing or DBNull value leaves the property untouched instead of clearing it.
      isSet = dfi.TryGetValue("PROJECTEDNUMBEROFRECORDS", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              ' Text such as "25" goes through the data list parser and becomes 25.
              Me.PROJECTEDNUMBEROFRECORDS = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(_val))
            else
              ' Only a boxed Integer is kept; any other type, for example a boxed Long 25, sets
              ' the property to Nothing rather than being converted.
              Me.PROJECTEDNUMBEROFRECORDS = If(TypeOf _val Is Integer, CType(_val, Integer?), Nothing)
            End If
          End If
        End If
      End If

      _val = Nothing
      fldVal = Nothing

      isSet = dfi.TryGetValue("PROJECTEDTOTALAMOUNT", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              Me.PROJECTEDTOTALAMOUNT = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(CStr(_val))
            else
              ' Same rule as the record count: a boxed Decimal 10.5 is kept, while a boxed Double
              ' 10.5 becomes Nothing.
              Me.PROJECTEDTOTALAMOUNT = If(TypeOf _val Is Decimal, CType(_val, Decimal?), Nothing)
            End If
          End If
        End If
      End If

      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", _
                                               guidVal)
      If isSet Then
        Me.BATCHTEMPLATEID = guidVal
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("DISPLAYTOTALAMOUNT", _
                                               blnVal)
      If isSet Then
        Me.DISPLAYTOTALAMOUNT = blnVal
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("CANCHANGEBATCHNUMBERS", _
                                               blnVal)
      If isSet Then
        Me.CANCHANGEBATCHNUMBERS = blnVal
      End If

      _val = Nothing
      fldVal = Nothing

      isSet = dfi.TryGetValue("PROJECTEDTOTALAMOUNTDECIMAL", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              Me.PROJECTEDTOTALAMOUNTDECIMAL = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(CStr(_val))
            else
              ' Because the target is a plain Decimal, CType converts other numeric types here (a
              ' boxed Integer 7 becomes 7D) instead of falling back to Nothing; a value that
              ' cannot be converted throws.
              Me.PROJECTEDTOTALAMOUNTDECIMAL = CType(_val, Decimal)
            End If
          End If
        End If
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", _
                                               blnVal)
      If isSet Then
        Me.AUTOSAVEONROWCHANGE = blnVal
      End If

    End Sub

    ''' <summary>
    ''' Only BATCHNUMBER, DESCRIPTION, OWNERID, PROJECTEDNUMBEROFRECORDS, PROJECTEDTOTALAMOUNT and
    ''' AUTOSAVEONROWCHANGE are written; BATCHTEMPLATEID, DISPLAYTOTALAMOUNT, CANCHANGEBATCHNUMBERS
    ''' and PROJECTEDTOTALAMOUNTDECIMAL are loaded by SetValues but never placed in the saved item.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
      Dim _val As Object = Nothing

      ' Each value is boxed into _val before the call; an empty nullable boxes to Nothing, so
      ' unset properties reach SetValueIfNotNull as Nothing.
      _val = Me.BATCHNUMBER
      dfi.SetValueIfNotNull("BATCHNUMBER", _val)
      _val = Me.DESCRIPTION
      dfi.SetValueIfNotNull("DESCRIPTION", _val)
      _val = Me.OWNERID
      dfi.SetValueIfNotNull("OWNERID", _val)
      _val = Me.PROJECTEDNUMBEROFRECORDS
      dfi.SetValueIfNotNull("PROJECTEDNUMBEROFRECORDS", _val)
      _val = Me.PROJECTEDTOTALAMOUNT
      dfi.SetValueIfNotNull("PROJECTEDTOTALAMOUNT", _val)
      _val = Me.AUTOSAVEONROWCHANGE
      dfi.SetValueIfNotNull("AUTOSAVEONROWCHANGE", _val)

      Return dfi
    End Function


    ''' <summary>
    ''' Routes loading from an existing item through the same SetValues logic the constructors use,
    ''' so the field conversions stay identical on every load path.
    ''' </summary>
    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Me.SetValues (dataFormItem)
    End Sub
  End Class
  
End Namespace
