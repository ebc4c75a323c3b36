Imports System.ComponentModel
Imports Xunit
Imports ZENLELIX.ZenvoTia

''' <summary>The property grid's path: cGlobalConverter with the owner's conversion hook and the display units.</summary>
<Collection("units")>
Public Class GlobalConverterTests

    ''' <summary>
    ''' Span carries a Length unit, so the global converter shifts it between units; Material has no
    ''' unit and is turned into text by the overrides below.
    ''' </summary>
    Public Class cBeam
        Inherits cModelNamed

        <TypeConverter(GetType(cGlobalConverter)), cUnit(cDisplayUnit.eType.Length)>
        Public Property Span As Double

        <TypeConverter(GetType(cGlobalConverter))>
        Public Property Material As Integer

        ''' <summary>
        ''' Reached through cGlobalConverter on display: Material 1 becomes "Steel" and any other
        ''' number becomes "Concrete"; every other property passes through unchanged.
        ''' </summary>
        Public Overrides Function ConvertTo(ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal ConvertUnits As Boolean, ByVal ShowFormatted As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NULL_TYPE) As Object
            If PropertyName = "Material" Then Return If(CInt(PropertyValue) = 1, "Steel", "Concrete")
            Return PropertyValue
        End Function

        Public Overrides Function ConvertFrom(ByVal PropertyName As String, ByVal Value As Object, ByVal ConvertUnits As Boolean, Optional ByVal MyUnitsType As cDisplayUnit.eType = cDisplayUnit.eType.NULL_TYPE, Optional ByVal MyEnumType As Type = Nothing) As Object
            ' The reverse: "Steel" gives 1 and any other text gives 2.
            If PropertyName = "Material" Then Return If(CStr(Value) = "Steel", 1, 2)
            Return Value
        End Function
    End Class

    ''' <summary>
    ''' The smallest context the converter needs: the object and its property; Container and every
    ''' service are Nothing.
    ''' </summary>
    Private Class cContext
        Implements ITypeDescriptorContext
        Public Sub New(ByVal instance As Object, ByVal pd As PropertyDescriptor)
            Me.Instance = instance
            Me.PropertyDescriptor = pd
        End Sub
        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub
        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function
        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            Return Nothing
        End Function
    End Class

    <Fact>
    Public Sub GridValues_ShowInDisplayUnits_AndOwnerConvertsItsOwnProperties()
        ' Database units are inch, kip and F; display units are m, kN and C.
        Dim model As New cObjectModel(True, New cUnits(cUnits.eLength.inch, cUnits.eForce.kip, cUnits.eTemperature.Fahrenheit))
        xApplication.ObjectModels.Clear()
        ' Add returns the new model's index, and storing it makes that model the current one.
        xApplication.CurrentObjectModelIndex = xApplication.ObjectModels.Add(model)
        cDisplayUnit.UpdateCurrentUnitsToDefaults(cDisplayUnit.eDefaultUnitsSetType.UserDefault, cUnits.eLength.m, cUnits.eForce.kN, cUnits.eTemperature.C)
        Try
            Dim beam As New cBeam With {.Span = 120.0, .Material = 1}
            Dim span = TypeDescriptor.GetProperties(beam)("Span")
            Dim spanContext As New cContext(beam, span)
            Dim conv = span.Converter
            Assert.IsType(Of cGlobalConverter)(conv)
            ' 120 in × 0.0254 = 3.048 m; the expected text uses ToString so the culture's decimal
            ' sign matches.
            Assert.Equal(3.048.ToString(), conv.ConvertToString(spanContext, beam.Span))
            ' Text in metres converts back to 120 inches, checked to nine places.
            Assert.Equal(120.0, CDbl(conv.ConvertFromString(spanContext, 3.048.ToString())), 9)
            ' Text that is not a number raises a cException.
            Assert.Throws(Of cException)(Function() conv.ConvertFromString(spanContext, "three"))

            Dim material = TypeDescriptor.GetProperties(beam)("Material")
            Dim materialContext As New cContext(beam, material)
            Assert.Equal("Steel", material.Converter.ConvertToString(materialContext, 1))
            ' Reading back goes through the owner's ConvertFrom: "Concrete" gives 2.
            Assert.Equal(2, material.Converter.ConvertFromString(materialContext, "Concrete"))
        Finally
            ' The model list and the current index are shared state; clearing them keeps the other
            ' tests in the "units" collection from seeing this model.
            xApplication.ObjectModels.Clear()
            xApplication.CurrentObjectModelIndex = -1
        End Try
    End Sub
End Class
