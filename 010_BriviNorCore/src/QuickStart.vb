Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports ZENLELIX.NAUtil
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.ZenvoTia
Imports BriviNor.Core.SM

''' <summary>Utility class to store the parameters used to define the Quick Start Soil Layer model.</summary>
Public Class QuickStart
    Inherits cObjectsModel

#Region " Constructors."


    ''' <summary>Public Default Constructor</summary>
    Public Sub New()
        Me.New(True)
    End Sub

    ''' <summary>Public Constructor that sets the model parameters, as used to define a generated model.</summary>
    ''' <param name="inNLayers">Number of layers</param>
    ''' <param name="inTotalDepth">Total depth to the center of the last layer</param>
    ''' <param name="inAvgKS">Average Ks at the center of the last layer.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal inNLayers As Integer, ByVal inTotalDepth As Double, ByVal inAvgKS As Double)
        ' The chained constructor runs base initialization first; these three assignments then
        ' replace whatever it set. DepthRatio and ShearFactor are not parameters and keep the
        ' value that initialization gave them.
        Me.New()
        Me.TotalDepth = inTotalDepth
        Me.NoLayers = inNLayers
        Me.AverageKs = inAvgKS
    End Sub

    ''' <summary>Public Parameterized Constructor</summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        ' The base is always built with False; base initialization runs only when DoInitialize is
        ' True. The copy constructor takes its values from InitializeMeFrom instead.
        MyBase.New(False)
        If DoInitialize Then MyBase.Initialize()
    End Sub

    ''' <summary>Public Copy Constructor</summary>
    Public Sub New(ByVal value As QuickStart)
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>Copies the object reference passed in, to the current instance.</summary>
    ''' <param name="inValue">The source from which the current instance receives it's values.  If the value is is not (or does not inherit from) then the current instance is assigned default Property values.</param>
    ''' <remarks>This member usually overriden, however since properties are cloned you should never 
    ''' have to override this member, unless you need special handling.</remarks>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue) 'Initialize base class properties.

        Dim DoDefault As Boolean = True

        Dim inOBJ As QuickStart

        ' A Nothing source, or one that is not a QuickStart, gets unit-based defaults. Base
        ' properties were already taken from it above either way.
        If inValue Is Nothing = False Then
            inOBJ = TryCast(inValue, QuickStart)
            If inOBJ Is Nothing = False Then
                'If the value type = Me type then assign its properties to me.
                DoDefault = False
                'Copy properties
                Me.TotalDepth = inOBJ.TotalDepth
                Me.NoLayers = inOBJ.NoLayers
                Me.AverageKs = inOBJ.AverageKs
                Me.DepthRatio = inOBJ.DepthRatio
                Me.ShearFactor = inOBJ.ShearFactor
            End If
        End If

        If DoDefault Then
            'If the value type <> Me type then assign default properties.
            InitializeDefaultValues()
        End If

    End Sub

    Private Sub InitializeDefaultValues()
        Dim FF As Double = xApp.GetLengthFactor()
        Dim KF As Double = xApp.GetForceFactor()
        ' There is no Case Else. If the database length unit is none of the five listed, no field
        ' is assigned and each keeps its prior value, which is zero on a new instance.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.ft, eLengthUnitType.in
                Me.TotalDepth = 240 * FF
                Me.NoLayers = 3
                ' Ks is force per length cubed, so it scales with KF and with the cube of FF. With
                ' KF = 1 and FF = 2 this gives 0.1 / 8 = 0.0125.
                Me.AverageKs = 0.1 * KF / (FF ^ 3)      '0.1 kcf in kef / m**3 in supports
                ' NoLayers, DepthRatio and ShearFactor are dimensionless, so both unit branches
                ' use the same values.
                Me.DepthRatio = 2
                Me.ShearFactor = 0.1
            Case eLengthUnitType.m, eLengthUnitType.cm, eLengthUnitType.mm
                Me.TotalDepth = 6 * FF
                Me.NoLayers = 3
                Me.AverageKs = 27000 * KF / (FF ^ 3)    '27 MN/m**3 in kn/m**3 in supports
                Me.DepthRatio = 2
                Me.ShearFactor = 0.1
        End Select
    End Sub

    ''' <summary>
    ''' Only the five soil fields are reset; base class properties are left as they are.
    ''' </summary>
    Public Sub ResetToDefaults()
        Me.InitializeDefaultValues()
    End Sub

    ''' <summary>Overload. Creates and returns a new table upon each call.</summary>
    ''' <remarks>All classes that inherit <seealso cref="cModelBase">cHSSCCtrlTable</seealso>
    ''' must override this method to provide for a deep copy of all properties.  
    ''' <para>Properties that inherit <seealso cref="cModelBase">cModelBase</seealso> or are a type of cModelBase(), must implement a Copy constructor.</para>
    ''' <example>This example shows how to programatically create a new instance 
    ''' <code>Dim a As Integer = MyBase.Clone()
    ''' Return New YourModelType(a)</code></example></remarks>
    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        ' The copy constructor copies through InitializeMeFrom without calling base Initialize.
        Return New QuickStart(Me)
    End Function

#End Region
#Region " Public Methods "

    Public Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        inStream.WriteNodeStart(inTag, inTab)

        ' Values are indented one Tab deeper than the node start and end lines.
        With inStream
            .WriteValueLine("TotalDepth", Me.TotalDepth, inTab & inStream.Tab)
            ' NoLayers is written as a Double and read back with ValInteger, so the tag names here
            ' must match those in ExtractFromXMLStream.
            .WriteValueLine("NoLayers", CDbl(Me.NoLayers), inTab & inStream.Tab)
            .WriteValueLine("AverageKs", Me.AverageKs, inTab & inStream.Tab)
            .WriteValueLine("DepthRatio", Me.DepthRatio, inTab & inStream.Tab)
            .WriteValueLine("ShearFactor", Me.ShearFactor, inTab & inStream.Tab)
        End With

        inStream.WriteNodeEnd(inTag, inTab)
    End Sub

    Public Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
        Dim TagText As String
        With inStream
            ' Reading stops at inEndTag or at end of stream, so a missing end tag consumes the
            ' rest of the stream. Unknown tags are skipped. Absent tags leave the current value,
            ' and a repeated tag takes its last value.
            Do While .EOF = False
                .ReadNextLine()
                TagText = .TagText
                If TagText = "TotalDepth" Then
                    Me.TotalDepth = .ValDouble
                ElseIf TagText = "NoLayers" Then
                    Me.NoLayers = .ValInteger
                ElseIf TagText = "AverageKs" Then
                    Me.AverageKs = .ValDouble
                ElseIf TagText = "DepthRatio" Then
                    Me.DepthRatio = .ValDouble
                ElseIf TagText = "ShearFactor" Then
                    Me.ShearFactor = .ValDouble
                ElseIf TagText = inEndTag Then
                    Exit Do
                End If
            Loop
        End With
    End Sub

    ''' <summary>Returns the property page object derived from <seefield cref="cSubProperyObject"/> to serve up the local properties.</summary>
    Public Overloads Function SubPropertyObject() As cSubProperyObject
        ' The wrapper holds a reference to this instance, so grid edits change these fields at
        ' once, with no copy.
        Return New cTabProperties(Me, "Properties")
    End Function
#End Region

    Public TotalDepth As Double
    Public NoLayers As Integer
    Public AverageKs As Double
    Public DepthRatio As Double
    Public ShearFactor As Double

    ''' <summary>
    ''' The sorter on this class fixes the order of properties in the grid.
    ''' </summary>
    <TypeConverter(GetType(cTabProperties.PropertyNameSorter))> _
    Private Class cTabProperties
        Inherits cSubProperyObject

        Public Sub New(ByVal inObj As QuickStart, ByVal inCap As String)
            Me.Parent = inObj
            Me.Caption = inCap
            Me.UpdateBrowsableProperties()
        End Sub
        ''' <summary>
        ''' The suffix is part of the category name, and the sorter matches category names including
        ''' it.
        ''' </summary>
        Protected Const CategorySoilProperties As String = "Quick Start Parameters\2"
        Public Parent As QuickStart

        ''' <summary>
        ''' Name is hidden from the grid.
        ''' </summary>
        <Browsable(False)> _
        Public Overloads Property Name() As String 'Name as a property not applicable.

#Region " QuickStart Properties "

        <Browsable(True), [ReadOnly](False), _
        cModelNamed.cCategory(CategorySoilProperties), _
        cDisplayName("Total Depth"), _
        cModelNamed.cDescription("Total depth for all soil layers."), _
        Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property TotalDepth() As Double
            Get
                Return Me.Parent.TotalDepth
            End Get
            Set(ByVal value As Double)
                Me.Parent.TotalDepth = value
            End Set
        End Property
        ''' <summary>
        ''' Returning False makes the grid treat the value as not changed from default, so it is
        ''' never shown bold or serialized by the designer.
        ''' </summary>
        Private Function ShouldSerializeTotalDepth() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
        cModelNamed.cCategory(CategorySoilProperties), _
        cDisplayName("Number of Layers"), _
        cModelNamed.cDescription("Number of soil layers having equal depth."), _
        Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property NoLayers() As Integer
            Get
                Return Me.Parent.NoLayers
            End Get
            Set(ByVal value As Integer)
                Me.Parent.NoLayers = value
            End Set
        End Property
        Private Function ShouldSerializeNoLayers() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
        cModelNamed.cCategory(CategorySoilProperties), _
        cDisplayName("Average Ks"), _
        cModelNamed.cDescription("Average soil stiffness per unit area normal to the surface of piles and footings, at mid depth of ."), _
        Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property AverageKs() As Double
            Get
                Return Me.Parent.AverageKs
            End Get
            Set(ByVal value As Double)
                Me.Parent.AverageKs = value
            End Set
        End Property
        Private Function ShouldSerializeAverageKs() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
        cModelNamed.cCategory(CategorySoilProperties), _
        cDisplayName("Ks Depth Ratio"), _
        cModelNamed.cDescription("Ratio of Ks for the bottom layer to Ks for the top layer. Ks increases linearly with depth at the center of each layer."), _
        Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property DepthRatio() As Double
            Get
                Return Me.Parent.DepthRatio
            End Get
            Set(ByVal value As Double)
                Me.Parent.DepthRatio = value
            End Set
        End Property
        Private Function ShouldSerializeDepthRatio() As Boolean
            Return False
        End Function

        <Browsable(True), [ReadOnly](False), _
        cModelNamed.cCategory(CategorySoilProperties), _
        cDisplayName("Shear Factor"), _
        cModelNamed.cDescription("Factor that multiplies Ks to get the soil stiffness per unit area parallel to the surface of piles and footings."), _
        Editor(GetType(ZENLELIX.ZenvoTia.cCalculatorEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        TypeConverter(GetType(cGlobalConverter))> _
        Public Property ShearFactor() As Double
            Get
                Return Me.Parent.ShearFactor
            End Get
            Set(ByVal value As Double)
                Me.Parent.ShearFactor = value
            End Set
        End Property
        Private Function ShouldSerializeShearFactor() As Boolean
            Return False
        End Function

#End Region

        ''' <summary>
        ''' This only forwards to the base and adds no rule of its own.
        ''' </summary>
        Friend Overrides Sub UpdateBrowsableProperties()
            MyBase.UpdateBrowsableProperties()
        End Sub

        ''' <summary>Custom DisplayName attribute that uses this objects resource file for string lookup.</summary>
        Public Class cDisplayNameAttribute
            Inherits ZENLELIX.ZenvoTia.cDisplayNameAttributeBase
            Public Sub New(ByVal DisplayText As String)
                MyBase.New(DisplayText)
            End Sub
            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    ' Returns this type so display names are looked up in the resources of
                    ' cTabProperties.
                    Return GetType(cTabProperties)
                End Get
            End Property
        End Class

        Public Class PropertyNameSorter
            Inherits ZENLELIX.ZenvoTia.cPropertyNameSorterBase

            ''' <summary>Defines a custom sort order for the property display.</summary>
            ''' <remarks>Specify the sort order for Properties and Categories (as seen by default in the
            ''' VB.Net/C# property grid).  Properties Or Categories Not specified in this list are 
            ''' appended to the bottom.  Ensure that Property PropertyName are spelled the same as
            ''' your property and that Category Names include the Category backslash symbol for proper
            ''' matching to occur.</remarks>
            Public Sub New()
                ' The names come from lambdas, so renaming a property keeps this list in step.
                ' Properties not listed are appended at the end.
                Me.SortOrder = New String() _
                { _
                 MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.TotalDepth) _
                , MyBase.GetPropertyName(Of cTabProperties, Integer)(Function(obj) obj.NoLayers) _
                , MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.AverageKs) _
                , MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.DepthRatio) _
                , MyBase.GetPropertyName(Of cTabProperties, Double)(Function(obj) obj.ShearFactor) _
                }
            End Sub

        End Class
    End Class


End Class
