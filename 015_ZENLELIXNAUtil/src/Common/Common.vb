' The part's own common types that the files of ZENLELIX.NAUtil use and that stand nowhere else.
Namespace Common

    Public Enum FunctionResponse
        None
        OK
        NotOK
    End Enum

    Public Enum ViewPlanes
        XY
        XZ
        YZ
        YX
        ZX
        ZY
    End Enum

    Public Enum UserResponseTypes
        OK
        Cancel
    End Enum

    Public Enum ExceptionActions
        None
        ShowMessage
        Log
        ShowMessageAndLog
    End Enum

    Public Enum ExceptionLevels
        Info
        Warning
        [Error]
        Fatal
    End Enum

    Public Enum eArrowHeadTypes
        None
        Simple
        SimpleShort
        Triangle
        TriangleShort
        Tick
        Slash
        BackSlash
        Circle
        Square
        Parallel
        HalfUp
        HalfDn
    End Enum

    Public Enum eDataTypes
        GenNumber
        GenString
        Length
        AbsoluteDist
        Coordinates
        Area
        LPower3
        LPower4
        LPower6
        Force
        Moment
        Stress
        StressByLength
        ForceArea
        ForceVolume
        ForcePerBolt
        Density
        Temperature
        Angle
        Rotation
        Strain
        Percentage
        RebarDia
        RebarArea
        RebarAreaPerL
        RebarSpacing
        XSSize
        MouseCord
        DrawingScale
        BOQLength
        BOQArea
        BOQVol
        BOQWeight
        BOQWPerL
        BOQWPerV
        TrueFalse
        YesNo
    End Enum

    Public Enum eLengthUnitType
        Inch
        Foot
        Meter
        Centimeter
        Millimeter
        Unspecified
        ' The names that callers of other versions give the same units.
        Inches = Inch
        [In] = Inch
        eInch = Inch
        EnglishInches = Inch
        Feet = Foot
        FT = Foot
        eFoot = Foot
        English = Foot
        Meters = Meter
        M = Meter
        eM = Meter
        Centimeters = Centimeter
        CM = Centimeter
        eCm = Centimeter
        Millimeters = Millimeter
        MM = Millimeter
        eMM = Millimeter
        EMPTY = Unspecified
        in_ = Inch : english_in = Inch : eLum_Inches = Inch : english_ft = Foot : SI_m = Meter : eLum_Meters = Meter
        SI_cm = Centimeter : zCentimeter = Centimeter : eLum_Centimeters = Centimeter : SI_mm = Millimeter : eLum_Millimeters = Millimeter : eLum_unitless = Unspecified
        eIN = Inch : eInches = Inch : USInch = Inch : uFt = Foot : eFT = Foot : eFeet = Foot : USFeet = Foot : FeetInch = Foot
        eMeters = Meter : eCentimeters = Centimeter : eMillimeters = Millimeter
    End Enum

    Public Enum eForceUnitType
        lb
        kip
        N
        kN
        kgf
        tonf
        ' The names that callers of other versions give the same units.
        Kg = kgf
        Ton = tonf
        ' the names the bridge classes give the same units
        Pound = lb : UsTon = kip : Kilogram = N : Kiloton = kN : KilogramSecondDeg2 = kgf : MetricTon = tonf
    End Enum

    Public Enum ObjectCompareResults
        None
        PartailMatch
        ExactMatch
    End Enum

    ''' <summary>
    ''' The base of the part's named model objects: an ID name, caption, GUID and alive flag on top
    ''' of the core model base, and the stream read/write that cObject offers.
    ''' </summary>
    Public Class cBaseObject
        Inherits ZENLELIX.ZenvoTia.cModelNamed
        Public IDName As String
        Public Caption As String
        Public Guid As String = System.Guid.NewGuid.ToString

        ''' <summary>A new object; derived classes initialize it themselves.</summary>
        Public Sub New()
            MyBase.New(False)
        End Sub

        ''' <summary>A new object, given its default values when DoInitialize is set.</summary>
        Public Sub New(ByVal DoInitialize As Boolean)
            MyBase.New(DoInitialize)
        End Sub

        ''' <summary>Copies the base values of inValue (nothing: keeps the defaults).</summary>
        Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
            MyBase.InitializeMeFrom(inValue)
            Dim src As cBaseObject = TryCast(inValue, cBaseObject)
            If src Is Nothing Then Exit Sub
            IDName = src.IDName
            Name = src.Name
            Caption = src.Caption
            Alive = src.Alive
        End Sub

        Public Overridable Function ReadFrom(ByVal stream As cXMLrw.Reader) As Boolean
            stream.Read("IDName", IDName)
            stream.Read("Caption", Caption)
            Return True
        End Function

        Public Overridable Function WriteTo(ByVal stream As cXMLrw.Writer) As Boolean
            stream.Write("IDName", IDName)
            stream.Write("Caption", Caption)
            Return True
        End Function
    End Class

    ''' <summary>A set of named text parameters; NPoints and Points hold the point counts some shapes keep.</summary>
    Public Structure sParameterInTextSet
        Public NPoints As Integer
        Public Points() As String
    End Structure

    ''' <summary>The application settings the drawing code reads: temporary and resource folders, text and arrow sizes, tolerances.</summary>
    Public Class cApp
        ''' <summary>The drawing viewers' own cursors (zoom, pan), loaded by the program at its start.</summary>
        Public Shared CustomCursors() As System.Windows.Forms.Cursor
        Public TempPath As String = IO.Path.GetTempPath
        Public ResurcePath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
        Public CurrentTextSizeInInch As Double = 0.1
        Public CurrentArrowSizeInInch As Double = 0.1
        Public Tol As New sTolerances
    End Class

    Public Class sTolerances
        Public PointMerge As Double = 0.001

        ''' <summary>Read as a number, the tolerances give the point merge distance.</summary>
        Public Shared Widening Operator CType(ByVal inTol As sTolerances) As Double
            Return inTol.PointMerge
        End Operator
    End Class

    ''' <summary>Application-wide helpers of the part: angles, number formatting and comparison.</summary>
    Public Module xApp
        Public App As New cApp
        Public ForTesting As Boolean
        ''' <summary>Side of the sizing handles of drawing entities, in drawing units.</summary>
        Public SizingHandleSize As Double = 0.1
        Private myObjectCount As Integer

        ''' <summary>A new ID for inObj: its class name and a running number.</summary>
        Public Function GenerateUniqueObjectID(ByVal inObj As Object) As String
            myObjectCount += 1
            Return inObj.GetType.Name & "-" & myObjectCount
        End Function

        ''' <summary>Copies the field values of inSource into inTarget, for every class of inSource's that inTarget also is.</summary>
        Public Sub CloneObject(ByVal inSource As Object, ByVal inTarget As Object)
            Dim t As Type = inSource.GetType
            Do While t IsNot Nothing AndAlso t IsNot GetType(Object)
                If t.IsInstanceOfType(inTarget) Then
                    For Each f As Reflection.FieldInfo In t.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
                        f.SetValue(inTarget, f.GetValue(inSource))
                    Next
                End If
                t = t.BaseType
            Loop
        End Sub

        ''' <summary>Spring stiffness that stands for a rigid support.</summary>
        Public RigidSpringK As Double = 5000000000.0
        Public Standalone As Boolean = True
        Public WorkUnits As New cWorkUnitsZENLELIX
        Public PresentUnits As New ZENLELIX.ZenvoTia.cUnits
        Public DesignCodeUnits As New ZENLELIX.ZenvoTia.cUnits

        ''' <summary>The current object model of the program.</summary>
        Public ReadOnly Property ObjectModel As Object
            Get
                Return ZENLELIX.ZenvoTia.xApplication.ObjectModel
            End Get
        End Property

        ''' <summary>
        ''' Starts the part's application state in the given units: a new object model in those
        ''' database units, the same units for display and design, and the unit factors.
        ''' </summary>
        Public Sub InitializeApplication(ByVal inUnits As ZENLELIX.ZenvoTia.cUnits)
            PresentUnits = inUnits
            DesignCodeUnits = inUnits
            Dim pc As New cProgramControlTools
            pc.SetNewObjectModel(inUnits)
            WorkUnits.CalculateUnitsFactors()
        End Sub

        ''' <summary>
        ''' Roughly how many database length units make an inch (25 for millimetres, 1/12 for feet),
        ''' to scale default sizes written in inches.
        ''' </summary>
        Public Function ApproxLFactor() As Double
            Select Case WorkUnits.DBLengthUnit
                Case eLengthUnitType.Foot : Return 1 / 12
                Case eLengthUnitType.Meter : Return 0.025
                Case eLengthUnitType.Centimeter : Return 2.5
                Case eLengthUnitType.Millimeter : Return 25
                Case Else : Return 1
            End Select
        End Function

        ' ---- unit factors of the presets (used by the bridge and template classes) ----

        Private ReadOnly Property DBUnits As ZENLELIX.ZenvoTia.cUnits
            Get
                Dim m = TryCast(ObjectModel, ZENLELIX.ZenvoTia.cModel)
                Return If(m Is Nothing, New ZENLELIX.ZenvoTia.cUnits, m.DatabaseUnits)
            End Get
        End Property

        Private Function IsMetric(ByVal u As ZENLELIX.ZenvoTia.cUnits) As Boolean
            Return u.Length = ZENLELIX.ZenvoTia.cUnits.eLength.mm OrElse u.Length = ZENLELIX.ZenvoTia.cUnits.eLength.cm OrElse u.Length = ZENLELIX.ZenvoTia.cUnits.eLength.m
        End Function

        ''' <summary>
        ''' Database length units per unit of the presets: presets are written in inches for US
        ''' units and in metres for SI units (in 1, ft 1/12, m 1, cm 100, mm 1000).
        ''' </summary>
        Public Function GetLengthFactor() As Double
            Dim u = DBUnits
            Dim baseUnit = If(IsMetric(u), ZENLELIX.ZenvoTia.cUnits.eLength.m, ZENLELIX.ZenvoTia.cUnits.eLength.inch)
            Return ZENLELIX.ZenvoTia.cUnits.Factor.Length(baseUnit) / ZENLELIX.ZenvoTia.cUnits.Factor.Length(u.Length)
        End Function

        ''' <summary>Database force units per unit of the presets (kip for US units, kN for SI units).</summary>
        Public Function GetForceFactor() As Double
            Dim u = DBUnits
            Dim baseUnit = If(IsMetric(u), ZENLELIX.ZenvoTia.cUnits.eForce.kN, ZENLELIX.ZenvoTia.cUnits.eForce.kip)
            Return ZENLELIX.ZenvoTia.cUnits.Factor.Force(baseUnit) / ZENLELIX.ZenvoTia.cUnits.Factor.Force(u.Force)
        End Function

        ''' <summary>The length part of a stiffness preset (force per length): the length factor.</summary>
        Public Function GetForceLengthFactor() As Double
            Return GetLengthFactor()
        End Function

        Public ReadOnly Property DBLengthUnit As eLengthUnitType
            Get
                Return WorkUnits.DBLengthUnit
            End Get
        End Property

        Public Function UnitLabel(ByVal inItemType As ZENLELIX.ZenvoTia.cDisplayUnit.eType) As String
            Return WorkUnits.UnitLabel(inItemType)
        End Function

        Public Function FormatValue(ByVal inVal As Double, ByVal inItemType As ZENLELIX.ZenvoTia.cDisplayUnit.eType) As String
            Return WorkUnits.ConvertUnitAndFormatNumber(inVal, inItemType)
        End Function
        Public Const PI180 As Double = 180.0 / Math.PI

        Public Function DegToRad(ByVal inVal As Double) As Double
            Return inVal * Math.PI / 180.0
        End Function

        Public Function RadToDeg(ByVal inVal As Double) As Double
            Return inVal * 180.0 / Math.PI
        End Function

        ''' <summary>The angle of (inX, inY) from +X in radians, 0 to 2 pi.</summary>
        Public Function CalculateAngle2D(ByVal inX As Double, ByVal inY As Double) As Double
            Dim a As Double = Math.Atan2(inY, inX)
            If a < 0 Then a += 2 * Math.PI
            Return a
        End Function

        Public Function IsEqual(ByVal inA As Double, ByVal inB As Double) As Boolean
            Return IsEqual(inA, inB, App.Tol.PointMerge)
        End Function

        Public Function IsEqual(ByVal inA As Double, ByVal inB As Double, ByVal inTol As Double) As Boolean
            Return Math.Abs(inA - inB) <= inTol
        End Function

        ''' <summary>A double as text that reads back the same on any culture.</summary>
        Public Function DblToStr(ByVal inVal As Double) As String
            Return inVal.ToString("R", Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function FormatValue(ByVal inVal As Double, ByVal inItemType As eDataTypes) As String
            Return WorkUnits.FormatValue(inVal, inItemType)
        End Function

        ''' <summary>Two points match when both coordinates agree within the merge tolerance (and W too with inCheckW).</summary>
        Public Function CompareObjectsMatch(ByVal inA As Gr2D.sPoint2D, ByVal inB As Gr2D.sPoint2D, ByVal inCheckW As Boolean) As Boolean
            If Not IsEqual(inA.X, inB.X) OrElse Not IsEqual(inA.Y, inB.Y) Then Return False
            Return Not inCheckW OrElse IsEqual(inA.W, inB.W)
        End Function

        ''' <summary>The numbers of a list "1,2 3;4" from index 1.</summary>
        Public Function ParseListToArray(ByVal inText As String) As Integer()
            Dim parts() As String = If(inText, "").Split(New Char() {","c, " "c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim outVals(parts.Length) As Integer
            For i As Integer = 0 To parts.Length - 1
                outVals(i + 1) = CInt(parts(i))
            Next
            Return outVals
        End Function

        Public Sub HandleException(ByVal ex As Exception, ByVal inCode As String, ByVal inMessage As String, ByVal inAction As ExceptionActions)
            Dim aText As String = inCode & ": " & inMessage & " - " & ex.Message
            If inAction = ExceptionActions.Log OrElse inAction = ExceptionActions.ShowMessageAndLog Then Trace.WriteLine(aText)
            If inAction = ExceptionActions.ShowMessage OrElse inAction = ExceptionActions.ShowMessageAndLog Then
                If Environment.UserInteractive AndAlso Not ForTesting Then MsgBox(aText)
            End If
        End Sub
    End Module

    Public Module xMath
    End Module

    Public Module xUnits
    End Module

End Namespace

Namespace Common
    Public Enum eBasicUnitTypes
        None
        Length
        Area
        Volume
        Force
        Moment
        Stress
        Weight
    End Enum
    Public Interface iDetPrefStructure
        Sub UpdateFromDetPrefSets()
    End Interface
    Public Structure sDOUnitConvertors
    End Structure
    Public Structure sDODimDispFormat
    End Structure
    ''' <summary>One group of error messages, read from a "Messages" node (1-based Items).</summary>
    Public Structure sErrorMessages
        Public IDName As String
        Public Items() As sErrorMessage

        Public Function Count() As Integer
            If Items Is Nothing Then Return 0
            Return Items.GetUpperBound(0)
        End Function

        Public Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String)
            ReDim Items(0)
            Do While inFile.EOF = False
                inFile.ReadNextLine()
                Select Case inFile.TagText
                    Case "IDName" : IDName = inFile.ValString
                    Case "Message"
                        ReDim Preserve Items(Items.GetUpperBound(0) + 1)
                        Items(Items.GetUpperBound(0)).ReadFromXML(inFile, inFile.TagTextEnd)
                    Case inEndTag
                        Exit Do
                End Select
            Loop
        End Sub
    End Structure
    Public Enum SizingDirectionTypes
        All
        AlongX
        AlongY
        AlongXY
    End Enum
End Namespace

Namespace Common
    Public Enum ReportPageStyles
        DesignReport
    End Enum

    ''' <summary>One page of an old-style report: its size and margins in inches and its style.</summary>
    Public Class cReportPageOld
        Inherits cBaseObject
        Public PageWidth As Double
        Public PageHeight As Double
        Public MarginTop As Double
        Public MarginLeft As Double
        Public MarginRight As Double
        Public MarginBottom As Double
        Public Style As ReportPageStyles

        Public Sub New()
        End Sub

        Public Sub New(ByVal inWidth As Double, ByVal inHeight As Double, ByVal inTop As Double, ByVal inLeft As Double,
                       ByVal inRight As Double, ByVal inBottom As Double, ByVal inStyle As ReportPageStyles)
            PageWidth = inWidth
            PageHeight = inHeight
            MarginTop = inTop
            MarginLeft = inLeft
            MarginRight = inRight
            MarginBottom = inBottom
            Style = inStyle
        End Sub
    End Class

    ''' <summary>One old-style report held in cReportsOld.</summary>
    Public Class cReportOld
        Inherits cBaseObject
    End Class
End Namespace

Namespace Common
    Public Enum BasicShapeTypes
        None
        Rectangle
        Circle
        Ellipse
        Triangle
        Diamond
        Hexagon
    End Enum
End Namespace

Namespace Common
    Public Enum HorAlignTypes
        None
        Left
        Mid
        Right
        OutLeft
        OutRight
        FullAuto
    End Enum
End Namespace

Namespace Common
    Public Enum VerAlignTypes
        None
        Top
        Mid
        Bot
        OutTop
        OutBot
        FullAuto
    End Enum
End Namespace

Namespace Common
    Public Enum GrEntityTypes
        sPoint
        sLine
        sPolygon2D
        sPolyline
        sRectangle
        sTextBox
        sDimLine
    End Enum
End Namespace
