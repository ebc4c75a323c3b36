Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

''' <summary>
''' Property-grid converter of the model properties: numbers are shown and typed in the display
''' units of the property's cUnit kind (kept in database units); other values use their own converter.
''' </summary>
Partial Public Class cGlobalConverter
    Inherits TypeConverter

    ''' <summary>
    ''' Only floating-point and Decimal types count as numbers here. Integer properties go through
    ''' their own converter with no unit conversion.
    ''' </summary>
    Private Shared Function IsNumber(ByVal t As Type) As Boolean
        Return t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Decimal)
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no context or property descriptor. The callers then fall back
    ''' to the base converter or report no standard values.
    ''' </summary>
    Private Shared Function PropertyTypeOf(ByVal context As ITypeDescriptorContext) As Type
        If context IsNot Nothing AndAlso context.PropertyDescriptor IsNot Nothing Then Return context.PropertyDescriptor.PropertyType
        Return Nothing
    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        If sourceType Is GetType(String) Then Return True
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        ' Only a non-null value bound for String is handled here; every other request goes to the
        ' base TypeConverter.
        If destinationType Is GetType(String) AndAlso value IsNot Nothing Then
            ' A property without a cUnit attribute yields NoUnit.
            Dim unitType = cUnitAttribute.GetUnitType(If(context Is Nothing, Nothing, context.PropertyDescriptor))
            ' the owning object converts the properties it knows first
            Dim owner = If(context Is Nothing, Nothing, TryCast(context.Instance, cModelNamed))
            If owner IsNot Nothing AndAlso context.PropertyDescriptor IsNot Nothing Then
                ' The owner gets the first chance to format its own property. A result that is
                ' Nothing or a String is final; any other result replaces value for the steps
                ' below.
                value = owner.ConvertTo(context.PropertyDescriptor.Name, value, True, True, unitType)
                If value Is Nothing OrElse TypeOf value Is String Then Return value
            End If
            ' A floating-point value whose unit kind is not a text kind gets its display text from
            ' cDisplayUnit.GetDisplayValue.
            If IsNumber(value.GetType()) AndAlso Not cDisplayUnit.UnitsTypeIsText(unitType) Then
                Return cDisplayUnit.GetDisplayValue(Convert.ToDouble(value), unitType)
            End If
            ' Everything else, such as integers, enums and Booleans, uses the converter registered
            ' for the value's own type.
            Return TypeDescriptor.GetConverter(value.GetType()).ConvertToString(context, culture, value)
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        Dim text = TryCast(value, String)
        Dim target = PropertyTypeOf(context)
        ' Non-string input, or a context without a property type, cannot be placed and goes to the
        ' base converter.
        If text Is Nothing OrElse target Is Nothing Then Return MyBase.ConvertFrom(context, culture, value)
        Dim unitType = cUnitAttribute.GetUnitType(context.PropertyDescriptor)
        Dim owner = TryCast(context.Instance, cModelNamed)
        If owner IsNot Nothing Then
            ' For an enum property the owner also gets the enum type, so it can map a description
            ' back to a member.
            Dim converted = owner.ConvertFrom(context.PropertyDescriptor.Name, text, True, unitType, If(target.IsEnum, target, Nothing))
            ' If the owner hands back the very same string instance, it has not handled the text,
            ' and the general number or type path below runs instead.
            If converted IsNot Nothing AndAlso Not ReferenceEquals(converted, text) Then
                ' The owner's result is shaped to the property type. It is returned as is if it
                ' already fits, an enum is built from a number, and anything else goes through
                ' ChangeType with the invariant culture; for example, an Integer 3 for a Double
                ' property becomes 3.0.
                If target.IsInstanceOfType(converted) Then Return converted
                If target.IsEnum Then Return [Enum].ToObject(target, converted)
                Return Convert.ChangeType(converted, target, CultureInfo.InvariantCulture)
            End If
        End If
        If IsNumber(target) AndAlso Not cDisplayUnit.UnitsTypeIsText(unitType) Then
            ' Text that cDisplayUnit.CheckNum rejects raises a BadInput cException with a
            ' translated message, instead of a parse error.
            If Not cDisplayUnit.CheckNum(text, False, True) Then
                Throw New cException(cException.eType.BadInput, "'" & text & "' " & cI18N.GT("is an illegal value!"))
            End If
            ' The text is parsed in the given culture, or the current one when none is given, and
            ' thousands separators are accepted. Under en-US, "1,250.5" becomes 1250.5 and is then
            ' turned back from display units before ChangeType fits it to Single, Double or
            ' Decimal.
            Dim shown = Double.Parse(text, NumberStyles.Float Or NumberStyles.AllowThousands, If(culture, CultureInfo.CurrentCulture))
            Return Convert.ChangeType(cDisplayUnit.SetValueFromDisplayUnits(shown, unitType), target)
        End If
        ' Any other property type parses through its own converter.
        Return TypeDescriptor.GetConverter(target).ConvertFromString(context, If(culture, CultureInfo.CurrentCulture), text)
    End Function

    ' choices (enums, Yes/No) come from the property type's own converter
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        ' Drop-down choices, such as enum members or Yes/No, come from the property type's own
        ' converter. Without a property type there are none.
        Dim t = PropertyTypeOf(context)
        Return t IsNot Nothing AndAlso TypeDescriptor.GetConverter(t).GetStandardValuesSupported(context)
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Dim t = PropertyTypeOf(context)
        Return t IsNot Nothing AndAlso TypeDescriptor.GetConverter(t).GetStandardValuesExclusive(context)
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Dim t = PropertyTypeOf(context)
        If t Is Nothing Then Return Nothing
        Return TypeDescriptor.GetConverter(t).GetStandardValues(context)
    End Function

    ''' <summary>
    ''' Only class-typed properties other than String expand into sub-properties in the grid.
    ''' </summary>
    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Dim t = PropertyTypeOf(context)
        Return t IsNot Nothing AndAlso t.IsClass AndAlso t IsNot GetType(String)
    End Function

    ''' <summary>
    ''' Lists the value's own properties, filtered by the grid's attributes.
    ''' </summary>
    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
        Return TypeDescriptor.GetProperties(value, attributes)
    End Function
End Class

''' <summary>Shows a Boolean as "Yes" / "No".</summary>
Partial Public Class cYesNoTypeConverter
    Inherits BooleanConverter

    ''' <summary>
    ''' The words shown are the translations of "Yes" and "No", so ConvertFrom must compare against
    ''' the same translations.
    ''' </summary>
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso TypeOf value Is Boolean Then
            Return cI18N.GT(If(CBool(value), "Yes", "No"))
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    ''' <summary>
    ''' Surrounding spaces are trimmed and case is ignored. Any other text, such as "True", falls
    ''' through to BooleanConverter.
    ''' </summary>
    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        Dim text = TryCast(value, String)
        If text IsNot Nothing Then
            text = text.Trim()
            If String.Equals(text, cI18N.GT("Yes"), StringComparison.CurrentCultureIgnoreCase) Then Return True
            If String.Equals(text, cI18N.GT("No"), StringComparison.CurrentCultureIgnoreCase) Then Return False
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
End Class

''' <summary>
''' Drop-down list of texts for a property: the owning object (a cModelNamed) gives them through
''' its GetDescriptionList(PropertyName, DescriptionList, SortType).
''' </summary>
Partial Public Class cComboBoxConverter
    Inherits StringConverter

    ''' <summary>
    ''' Because the values are exclusive, the grid offers only the listed texts. The list is fetched
    ''' anew on every call, so it follows the owner's current state.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(cComboBoxEditor.GetList(context))
    End Function
End Class

''' <summary>Drop-down editor listing the texts the owning object gives (see cComboBoxConverter).</summary>
Partial Public Class cComboBoxEditor
    Inherits Drawing.Design.UITypeEditor

    ''' <summary>
    ''' None and NoSort share the value 0, and either one keeps the owner's order.
    ''' </summary>
    Public Enum eSortType
        None = 0
        NoSort = 0
        SortedByValue = 1
        Alphabetic = 2
    End Enum

    ''' <summary>The texts of the property in context, in the order the owner asks for.</summary>
    Friend Shared Function GetList(ByVal context As ITypeDescriptorContext) As String()
        ' Any missing part of the context, or an owner that is not a cModelNamed, gives an empty
        ' array rather than Nothing. This keeps AddRange and StandardValuesCollection working.
        If context Is Nothing OrElse context.Instance Is Nothing OrElse context.PropertyDescriptor Is Nothing Then Return New String() {}
        Dim list() As String = Nothing
        Dim sortType As eSortType = eSortType.None
        Dim owner = TryCast(context.Instance, cModelNamed)
        If owner Is Nothing Then Return New String() {}
        ' The owner fills the list and may change sortType through ByRef. Because sortType starts
        ' as None, an owner that leaves it untouched keeps its own order.
        owner.GetDescriptionList(context.PropertyDescriptor.Name, list, sortType)
        If list Is Nothing Then Return New String() {}
        Select Case sortType
            ' CompareLabels puts numbers first, ordered by value, then text without regard to
            ' case. For example, {"10", "a", "2"} sorts as {"2", "10", "a"}.
            Case eSortType.SortedByValue : Array.Sort(list, AddressOf fFormBaseZero.CompareLabels)
            Case eSortType.Alphabetic : Array.Sort(list, StringComparer.CurrentCultureIgnoreCase)
        End Select
        Return list
    End Function

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As Drawing.Design.UITypeEditorEditStyle
        Return Drawing.Design.UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim service = If(provider Is Nothing, Nothing, TryCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService))
        ' Without the editor service no drop-down can open, so the value stays unchanged.
        If service Is Nothing Then Return value
        Using box As New ListBox()
            box.Items.AddRange(GetList(context))
            ' Setting the current value highlights it when it appears in the list.
            box.SelectedItem = value
            ' DropDownControl blocks until the drop-down closes, and a click on the list closes
            ' it.
            AddHandler box.Click, Sub() service.CloseDropDown()
            service.DropDownControl(box)
            ' When nothing is selected, the old value is kept.
            If box.SelectedItem IsNot Nothing Then Return box.SelectedItem
        End Using
        Return value
    End Function
End Class

''' <summary>
''' Enum converter that shows each value by its Description attribute (translated), and finds a
''' value back from its description.
''' </summary>
Partial Public Class cEnumTypeConverter
    Inherits EnumConverter

    Public Sub New(ByVal type As Type)
        MyBase.New(type)
    End Sub

    ''' <summary>The description of an enum value (its name where it has none), translated when asked.</summary>
    Public Shared Function GetEnumDescription(ByVal value As [Enum], Optional ByVal translate As Boolean = True) As String
        If value Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
        ' GetName returns Nothing for a number that is not a member, such as a combination of
        ' flags. That number's ToString is then returned untranslated.
        Dim name = [Enum].GetName(value.GetType(), value)
        If name Is Nothing Then Return value.ToString()
        Dim fi = value.GetType().GetField(name)
        ' Any attribute derived from DescriptionAttribute counts too. A member without one is
        ' shown by its name.
        Dim a = DirectCast(Attribute.GetCustomAttribute(fi, GetType(DescriptionAttribute)), DescriptionAttribute)
        Dim text = If(a Is Nothing, name, a.Description)
        ' The enum's full type name serves as the translation context.
        Return If(translate, cI18N.GT(text, value.GetType().FullName), text)
    End Function

    ''' <summary>The integer value of the enum member whose description (or name) is the given text.</summary>
    Public Shared Function GetEnumIntegerValueFromDescription(ByVal enumType As Type, ByVal description As String, Optional ByVal translate As Boolean = True) As Integer
        If enumType Is Nothing OrElse Not enumType.IsEnum Then Throw New cException(cException.eType.BadArgument, "An enum type is required.")
        ' The first pass compares descriptions exactly, with case and ordinal comparison. With
        ' duplicate descriptions, the first member in GetValues order wins.
        For Each v As [Enum] In [Enum].GetValues(enumType)
            If String.Equals(GetEnumDescription(v, translate), description, StringComparison.Ordinal) Then Return Convert.ToInt32(v)
        Next
        ' The second pass accepts a member name, so "Alphabetic" finds its member even when its
        ' description is different.
        For Each v As [Enum] In [Enum].GetValues(enumType)
            If String.Equals(v.ToString(), description, StringComparison.Ordinal) Then Return Convert.ToInt32(v)
        Next
        Throw New cException(cException.eType.BadArgument, "'" & description & "' is no value of " & enumType.Name & ".")
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso value IsNot Nothing AndAlso value.GetType().IsEnum Then
            Return GetEnumDescription(DirectCast(value, [Enum]))
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            ' The integer found from the description or name is turned back into a member of the
            ' converter's enum type; unknown text throws.
            Return [Enum].ToObject(EnumType, GetEnumIntegerValueFromDescription(EnumType, CStr(value)))
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
End Class
