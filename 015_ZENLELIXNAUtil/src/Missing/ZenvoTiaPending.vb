' Temporary: declarations of ZENLELIX.ZenvoTia used by this part until the core library lands on main.
Namespace Global.ZENLELIX.ZenvoTia
    <AttributeUsage(AttributeTargets.Class)>
    Public Class cClassID : Inherits Attribute
        Public ReadOnly ID As String
        Public Sub New(inID As String)
            ID = inID
        End Sub
    End Class
    Public Interface IStreamRead
        Sub ReadStart(Optional name As String = "")
        Sub ReadEnd()
        Sub Read(Of T)(name As String, ByRef value As T)
    End Interface
    Public Interface IStreamWrite
        Sub WriteStart(Optional name As String = "")
        Sub WriteEnd()
        Sub Write(Of T)(name As String, value As T)
    End Interface
    Public Class cModelBase
        Public Sub New()
        End Sub
        Public Sub New(doInit As Boolean)
        End Sub
        Protected Overridable Sub Initialize()
        End Sub
        Protected Overridable Sub InitializeMeFrom(v As cModelBase)
        End Sub
        Protected Overridable Sub InitializeModelDependentItems()
        End Sub
        Public Overridable Sub CheckSelf()
        End Sub
        Public Overridable Function Clone() As cModelBase
            Return Nothing
        End Function
        Protected Overridable Sub ReadSelf(stream As IStreamRead)
        End Sub
        Protected Overridable Sub WriteSelf(stream As IStreamWrite)
        End Sub
        Protected Sub SetContainers()
        End Sub
        Protected Sub CommonToUpdate()
        End Sub
        Public Sub Read(stream As IStreamRead)
            ReadSelf(stream)
        End Sub
        Public Sub Write(stream As IStreamWrite)
            WriteSelf(stream)
        End Sub
        Protected ForceInitializeModelDependentItems As Boolean
    End Class
    Public Class cException : Inherits Exception
        Public Enum eType
            NullPointerError
            ArgumentNullException
            WrongVersionException
            BadArgument
            BadFormat
            ClassVersionMismatch
            FileContentsError
            InvalidInputData
            NullAddress
            Structure_OpenStreamRequired
            Structure_UnknownVersion
            WrongOrNULLstreamInputArgument
        End Enum
        Public Sub New(t As eType)
        End Sub
    End Class
    Public Class cI18N
        Public Shared Function GT(a As String, b As String) As String
            Return a
        End Function
    End Class
    Public Class cPropertyNameSorterBase
        Protected SortOrder() As String
    End Class
    Public MustInherit Class cDescriptionAttributeBase : Inherits Attribute
        Public Sub New(d As String)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cCategoryAttributeBase : Inherits Attribute
        Public Category As String
        Public Sub New(d As String)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cDisplayNameAttributeBase : Inherits Attribute
        Public Sub New(d As String)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cUserTableAttributeBase : Inherits Attribute
        Public Sub New(d As String, s As Boolean, r As Boolean)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public MustInherit Class cClassTypeTextAttributeBase : Inherits Attribute
        Public Sub New(d As String, t As Type, o As Integer, i As Boolean)
        End Sub
        Protected MustOverride ReadOnly Property MyType As Type
    End Class
    Public Class cDisplayUnit
        Public Enum eType
            NONE
            Length
            AbsoluteDistL
            Angle
            AreaM
            DensityD
            ForceF
            ForcePerLengthfpL
            GenNumber
            LengthL
            MomentM
            Percentage
            PressureF
            RebarAPL
            RebarAR
            StressS
            StringS
            TemperatureT
            TrueFalseTF
            WeightM
            WeightPerLengthWPLV
        End Enum
        Public Enum eDefaultUnitsSetType
            UserDefault
        End Enum
        Public Shared Sub UpdateCurrentUnitsToDefaults(t As eDefaultUnitsSetType, l As cUnits.eLength, f As cUnits.eForce, te As cUnits.eTemperature)
        End Sub
        Public Shared Function GetDisplayValue(v As Double, t As eType) As Double
            Return v
        End Function
        Public Shared Function GetValueInDisplayUnits(v As Double, t As eType) As Double
            Return v
        End Function
        Public Shared Function ConvertAbsTempUnits(v As Double, a As cUnits.eTemperature, b As cUnits.eTemperature) As Double
            Return v
        End Function
    End Class
    Public Class cUnits
        Public Enum eLength
            inch
            foot
            millimeter
            Centimeter
            Meter
        End Enum
        Public Enum eForce
            lb
            kip
            Newton
            kN
            kgf
            tonf
        End Enum
        Public Enum eTemperature
            Fahrenheit
            Celcius
        End Enum
        Public Length As eLength
        Public Force As eForce
        Public Temperature As eTemperature
        Public NotInheritable Class Factor
            Public Shared Function Length(u As eLength) As Double
                Return 1
            End Function
            Public Shared Function Force(u As eForce) As Double
                Return 1
            End Function
            Public Shared Function Temperature(u As eTemperature) As Double
                Return 1
            End Function
            Public Shared Function TemplateLengths(u As eLength) As Double
                Return 1
            End Function
        End Class
    End Class
    Public Class cModel
        Public DatabaseUnits As New cUnits
    End Class
End Namespace
