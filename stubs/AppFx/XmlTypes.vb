' Stand-in for the CRM client library that FirstClassLibrary imports (not to be had here):
' the data form item with its typed values, and the form field descriptions.
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

Namespace Blackbaud.AppFx.XmlTypes

    Public Enum FormFieldDataType
        [String]
        [Integer]
        XML
    End Enum

    ''' <summary>
    ''' Describes one field of a form; a collection field describes its rows through Item.
    ''' </summary>
    Public Class FormField
        Public Property FieldID As String
        Public Property DataType As FormFieldDataType
        Public Property Item As CollectionFieldDescriptor
    End Class

    Public Class CollectionFieldDescriptor
        Public Property Fields As FormField()
    End Class

End Namespace

Namespace Blackbaud.AppFx.XmlTypes.DataForms

    Public Class DataFormFieldValue
        Public Property ID As String
        Public Property Value As Object
    End Class

    ''' <summary>
    ''' The value of a collection field: its rows.
    ''' </summary>
    Public Class DataFormItemArrayValue
        Public Property Items As DataFormItem()
    End Class

    ''' <summary>
    ''' A form's values by field ID. Enums are kept as Int32 and collections as DataFormItemArrayValue;
    ''' the XML text form keeps each value's type.
    ''' </summary>
    Public Class DataFormItem
        Implements IXmlSerializable

        Public ReadOnly Property Values As New List(Of DataFormFieldValue)

        Public Sub SetValue(ByVal id As String, ByVal value As Object)
            If TypeOf value Is DBNull Then
                value = Nothing
            ElseIf TypeOf value Is IEnumerable(Of DataFormItem) Then
                value = New DataFormItemArrayValue With {.Items = CType(value, IEnumerable(Of DataFormItem)).ToArray()}
            ElseIf TypeOf value Is [Enum] Then
                value = Convert.ToInt32(value, CultureInfo.InvariantCulture)
            End If
            Dim existing As DataFormFieldValue = Nothing
            If TryGetValue(id, existing) Then
                existing.Value = value
            Else
                Values.Add(New DataFormFieldValue With {.ID = id, .Value = value})
            End If
        End Sub

        Public Sub SetValueIfNotNull(ByVal id As String, ByVal value As Object)
            If value IsNot Nothing Then SetValue(id, value)
        End Sub

        Public Function TryGetValue(ByVal id As String, ByRef value As DataFormFieldValue) As Boolean
            value = Values.FirstOrDefault(Function(v) String.Equals(v.ID, id, StringComparison.OrdinalIgnoreCase))
            Return value IsNot Nothing
        End Function

        ''' <summary>
        ''' Converts the field's value for the caller; an absent or null field gives False.
        ''' </summary>
        Private Function TryConvert(Of T)(ByVal id As String, ByRef value As T, ByVal convert As Func(Of Object, T)) As Boolean
            Dim field As DataFormFieldValue = Nothing
            If Not TryGetValue(id, field) OrElse field.Value Is Nothing Then Return False
            value = convert(field.Value)
            Return True
        End Function

        Public Function TryGetValueForPropertyAssignment(ByVal id As String, ByRef value As String) As Boolean
            Return TryConvert(id, value, Function(raw) System.Convert.ToString(raw, CultureInfo.InvariantCulture))
        End Function

        Public Function TryGetValueForPropertyAssignment(ByVal id As String, ByRef value As Guid) As Boolean
            Return TryConvert(id, value, Function(raw) If(TypeOf raw Is Guid, CType(raw, Guid), New Guid(raw.ToString())))
        End Function

        Public Function TryGetValueForPropertyAssignment(ByVal id As String, ByRef value As Boolean) As Boolean
            Return TryConvert(id, value, Function(raw) System.Convert.ToBoolean(raw, CultureInfo.InvariantCulture))
        End Function

        Public Function TryGetValueForPropertyAssignment(ByVal id As String, ByRef value As Byte) As Boolean
            Return TryConvert(id, value, Function(raw) System.Convert.ToByte(raw, CultureInfo.InvariantCulture))
        End Function

        Public Function ToXml() As String
            Return ToElement().ToString(SaveOptions.DisableFormatting)
        End Function

        Public Shared Function FromXml(ByVal xml As String) As DataFormItem
            Dim item As New DataFormItem
            item.LoadElement(XElement.Parse(xml))
            Return item
        End Function

        Private Function ToElement() As XElement
            Dim root As New XElement("DataFormItem")
            For Each field In Values
                Dim el As New XElement("Value", New XAttribute("ID", field.ID))
                Dim v As Object = field.Value
                If v Is Nothing Then
                    el.Add(New XAttribute("Type", "Null"))
                ElseIf TypeOf v Is DataFormItemArrayValue Then
                    el.Add(New XAttribute("Type", "Items"))
                    For Each row In If(CType(v, DataFormItemArrayValue).Items, New DataFormItem() {})
                        el.Add(row.ToElement())
                    Next
                ElseIf TypeOf v Is Guid Then
                    el.Add(New XAttribute("Type", "Guid"), v.ToString())
                ElseIf TypeOf v Is DateTime Then
                    el.Add(New XAttribute("Type", "DateTime"), XmlConvert.ToString(CDate(v), XmlDateTimeSerializationMode.RoundtripKind))
                Else
                    el.Add(New XAttribute("Type", Type.GetTypeCode(v.GetType()).ToString()), Convert.ToString(v, CultureInfo.InvariantCulture))
                End If
                root.Add(el)
            Next
            Return root
        End Function

        Private Sub LoadElement(ByVal root As XElement)
            For Each el In root.Elements("Value")
                Dim type As String = el.Attribute("Type").Value
                Dim value As Object
                Select Case type
                    Case "Null"
                        value = Nothing
                    Case "Items"
                        value = el.Elements("DataFormItem").Select(Function(r)
                                                                       Dim row As New DataFormItem
                                                                       row.LoadElement(r)
                                                                       Return row
                                                                   End Function).ToArray()
                    Case "Guid"
                        value = New Guid(el.Value)
                    Case "DateTime"
                        value = XmlConvert.ToDateTime(el.Value, XmlDateTimeSerializationMode.RoundtripKind)
                    Case Else
                        value = Convert.ChangeType(el.Value, CType([Enum].Parse(GetType(TypeCode), type), TypeCode), CultureInfo.InvariantCulture)
                End Select
                SetValue(el.Attribute("ID").Value, value)
            Next
        End Sub

        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

        Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
            LoadElement(CType(XNode.ReadFrom(reader), XElement))
        End Sub

        Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
            For Each el In ToElement().Elements()
                el.WriteTo(writer)
            Next
        End Sub
    End Class

End Namespace

Namespace Blackbaud.AppFx.XmlTypes.DataForms.Extensions
End Namespace
