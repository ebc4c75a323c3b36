' Stands in for the main program's data types (CSIMDIForm.SAP2000Form): the structures that its
' dialogs (017_SAP2000UI) exchange with the program through SAPData and the callbacks, with the
' members the dialogs use. Initialize makes a structure's arrays; Clone copies it with its own arrays.
Public Class SAP2000Form

    Public Enum Axis
        X = 1
        Y = 2
        Z = 3
    End Enum

    Public Structure ANALYSISCASEARRAY
        Public Name As String
        Public alive As Boolean
        Public caseType As Integer
        Public resultsavailable As Boolean
        Public j1Step As Integer
        Public j2Step As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As ANALYSISCASEARRAY
            Return Me
        End Function
    End Structure

    Public Structure CABLEPROPERTYARRAY
        Public name As String
        Public alive As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As CABLEPROPERTYARRAY
            Return Me
        End Function
    End Structure

    Public Structure COMBOARRAY
        Public Name As String
        Public alive As Boolean
        Public doublevalue As Boolean
        Public multiStep As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As COMBOARRAY
            Return Me
        End Function
    End Structure

    Public Structure CONSTRAINTARRAY
        Public name As String
        Public alive As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As CONSTRAINTARRAY
            Return Me
        End Function
    End Structure

    Public Structure COORDSYSTEMARRAY
        Public csname As String
        Public alive As Boolean
        Public CoordType As Integer
        Public T As Double(,)
        Public Ux As Double
        Public Uy As Double
        Public UZ As Double

        Public Sub Initialize()
            ReDim T(3, 3)
        End Sub

        Public Function Clone() As COORDSYSTEMARRAY
            Dim copy As COORDSYSTEMARRAY = Me
            If T IsNot Nothing Then copy.T = CType(T.Clone(), Double(,))
            Return copy
        End Function
    End Structure

    Public Structure DesignRequestTYP
        Public Name As String
        Public alive As Boolean
        Public ResultsReady As Integer
        Public type As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As DesignRequestTYP
            Return Me
        End Function
    End Structure

    Public Structure GROUPARRAY
        Public gname As String
        Public alive As Boolean
        Public SpecifiedForSelection As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As GROUPARRAY
            Return Me
        End Function
    End Structure

    Public Structure LOADPATTERNARRAY
        Public Name As String
        Public alive As Boolean
        Public type As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As LOADPATTERNARRAY
            Return Me
        End Function
    End Structure

    Public Structure NLLINKFDPROPARRAY
        Public name As String
        Public alive As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As NLLINKFDPROPARRAY
            Return Me
        End Function
    End Structure

    Public Structure NLLINKPROPARRAY
        Public name As String
        Public alive As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As NLLINKPROPARRAY
            Return Me
        End Function
    End Structure

    Public Structure PATTERNARRAY
        Public Name As String
        Public alive As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As PATTERNARRAY
            Return Me
        End Function
    End Structure

    Public Structure SECTIONARRAY
        Public sname As String
        Public alive As Boolean
        Public param As Double()
        Public sh As Integer
        Public NumberTendonLayoutData As Integer
        Public TendonLayoutData As S_TendonLayoutData()
        Public m_TendonLayoutData As S_TendonLayoutData()

        Public Sub Initialize()
            ReDim param(10)
            ReDim TendonLayoutData(1)
            For i As Integer = 0 To UBound(TendonLayoutData)
                TendonLayoutData(i).Initialize()
            Next
            ReDim m_TendonLayoutData(1)
            For i As Integer = 0 To UBound(m_TendonLayoutData)
                m_TendonLayoutData(i).Initialize()
            Next
        End Sub

        Public Function Clone() As SECTIONARRAY
            Dim copy As SECTIONARRAY = Me
            If param IsNot Nothing Then copy.param = CType(param.Clone(), Double())
            If TendonLayoutData IsNot Nothing Then
                copy.TendonLayoutData = CType(TendonLayoutData.Clone(), S_TendonLayoutData())
                For i As Integer = 0 To UBound(TendonLayoutData)
                    copy.TendonLayoutData(i) = TendonLayoutData(i).Clone()
                Next
            End If
            If m_TendonLayoutData IsNot Nothing Then
                copy.m_TendonLayoutData = CType(m_TendonLayoutData.Clone(), S_TendonLayoutData())
                For i As Integer = 0 To UBound(m_TendonLayoutData)
                    copy.m_TendonLayoutData(i) = m_TendonLayoutData(i).Clone()
                Next
            End If
            Return copy
        End Function
    End Structure

    Public Structure SHELLSECTIONARRAY
        Public name As String
        Public alive As Boolean
        Public ElementType As Integer
        Public Layer As S_ShellLayer()
        Public Mindex As Integer
        Public NumberLayers As Integer
        Public SType As Integer
        Public type As Integer

        Public Sub Initialize()
            ReDim Layer(0)
            For i As Integer = 0 To UBound(Layer)
                Layer(i).Initialize()
            Next
        End Sub

        Public Function Clone() As SHELLSECTIONARRAY
            Dim copy As SHELLSECTIONARRAY = Me
            If Layer IsNot Nothing Then
                copy.Layer = CType(Layer.Clone(), S_ShellLayer())
                For i As Integer = 0 To UBound(Layer)
                    copy.Layer(i) = Layer(i).Clone()
                Next
            End If
            Return copy
        End Function
    End Structure

    Public Structure SOLIDPROPERTYARRAY
        Public name As String
        Public alive As Boolean
        Public color As Integer
        Public Incompatible As Integer
        Public Matang As Double()
        Public Mindex As Integer
        Public notes As String

        Public Sub Initialize()
            ReDim Matang(3)
        End Sub

        Public Function Clone() As SOLIDPROPERTYARRAY
            Dim copy As SOLIDPROPERTYARRAY = Me
            If Matang IsNot Nothing Then copy.Matang = CType(Matang.Clone(), Double())
            Return copy
        End Function
    End Structure

    Public Structure S_AREAOBJECTS
        Public name As String
        Public alive As Boolean
        Public Ang As Double
        Public numpnts As Integer
        Public Offset As Double()
        Public point As Integer()
        Public prop As Integer
        Public Selected As Boolean

        Public Sub Initialize()
            ReDim Offset(100)
            ReDim point(100)
        End Sub

        Public Function Clone() As S_AREAOBJECTS
            Dim copy As S_AREAOBJECTS = Me
            If Offset IsNot Nothing Then copy.Offset = CType(Offset.Clone(), Double())
            If point IsNot Nothing Then copy.point = CType(point.Clone(), Integer())
            Return copy
        End Function
    End Structure

    Public Structure S_BridgeHorizLayout
        Public EndStation As Double
        Public EndBearing As String

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_BridgeHorizLayout
            Return Me
        End Function
    End Structure

    Public Structure S_BridgeLayout
        Public name As String
        Public alive As Boolean
        Public BridgeLayoutPoint As S_BridgeLayoutPoint()
        Public csys As Integer
        Public gx As Double
        Public gy As Double
        Public gz As Double
        Public HorizLayout As S_BridgeHorizLayout()
        Public NumberBridgeLayoutPoints As Integer
        Public VertLayout As S_BridgeVertLayout()

        Public Sub Initialize()
            ReDim BridgeLayoutPoint(0)
            For i As Integer = 0 To UBound(BridgeLayoutPoint)
                BridgeLayoutPoint(i).Initialize()
            Next
            ReDim HorizLayout(1)
            For i As Integer = 0 To UBound(HorizLayout)
                HorizLayout(i).Initialize()
            Next
            ReDim VertLayout(1)
            For i As Integer = 0 To UBound(VertLayout)
                VertLayout(i).Initialize()
            Next
        End Sub

        Public Function Clone() As S_BridgeLayout
            Dim copy As S_BridgeLayout = Me
            If BridgeLayoutPoint IsNot Nothing Then
                copy.BridgeLayoutPoint = CType(BridgeLayoutPoint.Clone(), S_BridgeLayoutPoint())
                For i As Integer = 0 To UBound(BridgeLayoutPoint)
                    copy.BridgeLayoutPoint(i) = BridgeLayoutPoint(i).Clone()
                Next
            End If
            If HorizLayout IsNot Nothing Then
                copy.HorizLayout = CType(HorizLayout.Clone(), S_BridgeHorizLayout())
                For i As Integer = 0 To UBound(HorizLayout)
                    copy.HorizLayout(i) = HorizLayout(i).Clone()
                Next
            End If
            If VertLayout IsNot Nothing Then
                copy.VertLayout = CType(VertLayout.Clone(), S_BridgeVertLayout())
                For i As Integer = 0 To UBound(VertLayout)
                    copy.VertLayout(i) = VertLayout(i).Clone()
                Next
            End If
            Return copy
        End Function
    End Structure

    Public Structure S_BridgeLayoutPoint
        Public x As Double
        Public y As Double
        Public z As Double
        Public station As Double
        Public ShowThisPoint As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_BridgeLayoutPoint
            Return Me
        End Function
    End Structure

    Public Structure S_BridgeMiscParameters
        Public BridgeCurveMaxSubtendedAngle As Double
        Public NorthDirAngle As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_BridgeMiscParameters
            Return Me
        End Function
    End Structure

    Public Structure S_BridgeVertLayout
        Public EndGrade As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_BridgeVertLayout
            Return Me
        End Function
    End Structure

    Public Structure S_FrameHingeAssign
        Public ExpectedHingeLength As Double
        Public ExpectedHingeLengthRelative As Double
        Public HingeDistributionType As Integer
        Public IntegrationType As Integer
        Public IsHingesAtTwoEnds As Boolean
        Public IsRelativeExpectedHingeLength As Boolean
        Public MaxSpacing As Double
        Public NumberOfHinges As Integer
        Public OneHinge As S_Hinge
        Public SpacingType As Integer

        Public Sub Initialize()
            OneHinge.Initialize()
        End Sub

        Public Function Clone() As S_FrameHingeAssign
            Dim copy As S_FrameHingeAssign = Me
            copy.OneHinge = OneHinge.Clone()
            Return copy
        End Function
    End Structure

    Public Structure S_Hinge
        Public AutoHingeType As Integer
        Public ipropass As Integer
        Public bSaveFiberResults As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_Hinge
            Return Me
        End Function
    End Structure

    Public Structure S_HingeOverwrites
        Public AutoSubdivideRelLength As Double
        Public LimitingNegativeStiffnessRatio As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_HingeOverwrites
            Return Me
        End Function
    End Structure

    Public Structure S_HingeProp
        Public name As String
        Public alive As Boolean
        Public type As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_HingeProp
            Return Me
        End Function
    End Structure

    Public Structure S_LINEOBJECTS
        Public name As String
        Public alive As Boolean
        Public AutoMeshMaxLength As Double
        Public automeshn As Integer
        Public LineType As Integer
        Public MaxSegSize As Double
        Public MinSections As Integer
        Public RZ As Double
        Public ServCompResist As Double
        Public ServTensResist As Double
        Public SkewI As Double
        Public SkewJ As Double
        Public UltiCompResist As Double
        Public UltiTensResist As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_LINEOBJECTS
            Return Me
        End Function
    End Structure

    Public Structure S_LoadPatternObjectAssignData
        Public areaPorePressureDisplayType As Integer
        Public areaStrainComponent As Integer
        Public areaSurfacePressureDisplayType As Integer
        Public areaSurfacePressureFace As Integer
        Public areaTemperatureDisplayType As Integer
        Public areaTemperatureGradient33DisplayType As Integer
        Public areaUniformLoadContourDirection As Integer
        Public areaUniformLoadDisplayType As Integer
        Public areaUniformToFrameContourDirection As Integer
        Public areaUniformToFrameDisplayType As Integer
        Public areaUniformToFrameDistribution As Integer
        Public areaWindPressureCoefficientDisplayType As Integer
        Public areaWindPressureCoefficientSurface As Integer
        Public cableShowSpanLoadingValues As Boolean
        Public cableTemperatureDisplayType As Integer
        Public coordSystem As Integer
        Public displayGroup As Integer
        Public displayLoadsOnTheseObjects As Integer
        Public frameShowSpanLoadingValues As Boolean
        Public frameSpanWaveLoadStep As Integer
        Public frameStrainComponent As Integer
        Public frameTemperatureDisplayType As Integer
        Public frameTemperatureGradient22DisplayType As Integer
        Public frameTemperatureGradient33DisplayType As Integer
        Public isAreaGravityMultiplier As Boolean
        Public isAreaPorePressure As Boolean
        Public isAreaRotateLoad As Boolean
        Public isAreaStrainLoad As Boolean
        Public isAreaSurfacePressure As Boolean
        Public isAreaTemperature As Boolean
        Public isAreaTemperatureGradient33 As Boolean
        Public isAreaUniformLoad As Boolean
        Public isAreaUniformToFrameLoad As Boolean
        Public isAreaWindPressureCoefficient As Boolean
        Public isCableDeformationLoad As Boolean
        Public isCableGravityMultiplier As Boolean
        Public isCableSpanLoadingForce As Boolean
        Public isCableSpanLoadingMoment As Boolean
        Public isCableStrainLoad As Boolean
        Public isCableTargetForce As Boolean
        Public isCableTemperature As Boolean
        Public isFrameDeformationLoad As Boolean
        Public isFrameGravityMultiplier As Boolean
        Public isFrameOpenStructureWindLoad As Boolean
        Public isFrameSpanLoadingForce As Boolean
        Public isFrameSpanLoadingMoment As Boolean
        Public isFrameSpanWaveLoad As Boolean
        Public isFrameStrainLoad As Boolean
        Public isFrameTargetForce As Boolean
        Public isFrameTemperature As Boolean
        Public isFrameTemperatureGradient22 As Boolean
        Public isFrameTemperatureGradient33 As Boolean
        Public isJointDisplacements As Boolean
        Public isJointForces As Boolean
        Public isLinkGravityMultiplier As Boolean
        Public isSolidGravityMultiplier As Boolean
        Public isSolidPorePressure As Boolean
        Public isSolidStrainLoad As Boolean
        Public isSolidSurfacePressure As Boolean
        Public isSolidTemperature As Boolean
        Public isTendonAppliedLoadData As Boolean
        Public isTendonCalculatedLoadData As Boolean
        Public isTendonDeformationLoad As Boolean
        Public isTendonGravityMultiplier As Boolean
        Public isTendonStrainLoad As Boolean
        Public isTendonTargetForce As Boolean
        Public isTendonTemperature As Boolean
        Public jointShowLoadingValues As Boolean
        Public loadPattern As Integer
        Public solidPorePressureDisplayType As Integer
        Public solidStrainComponent As Integer
        Public solidSurfacePressureDisplayType As Integer
        Public solidSurfacePressureFace As Integer
        Public solidTemperatureDisplayType As Integer
        Public tendonShowCalculatedLoadingValues As Boolean
        Public tendonTemperatureDisplayType As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_LoadPatternObjectAssignData
            Return Me
        End Function
    End Structure

    Public Structure S_Material
        Public Name As String
        Public alive As Boolean
        Public mtype As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_Material
            Return Me
        End Function
    End Structure

    Public Structure S_NLLINKOBJECTS
        Public name As String
        Public alive As Boolean
        Public Ang As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_NLLINKOBJECTS
            Return Me
        End Function
    End Structure

    Public Structure S_POINTOBJECTS
        Public Name As String
        Public alive As Boolean
        Public a As Double
        Public B As Double
        Public c As Double
        Public x As Double
        Public y As Double
        Public z As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_POINTOBJECTS
            Return Me
        End Function
    End Structure

    Public Structure S_SOLIDOBJECTS
        Public name As String
        Public alive As Boolean
        Public a As Double
        Public B As Double
        Public c As Double
        Public automeshmaxsize1 As Double
        Public automeshmaxsize2 As Double
        Public automeshmaxsize3 As Double
        Public automeshn1 As Integer
        Public automeshn2 As Integer
        Public automeshn3 As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_SOLIDOBJECTS
            Return Me
        End Function
    End Structure

    Public Structure S_ShellEdgeRelease
        Public Alive As Boolean
        Public IsReleased As Boolean()
        Public SpringStiffness As Double()

        Public Sub Initialize()
            ReDim IsReleased(6)
            ReDim SpringStiffness(6)
        End Sub

        Public Function Clone() As S_ShellEdgeRelease
            Dim copy As S_ShellEdgeRelease = Me
            If IsReleased IsNot Nothing Then copy.IsReleased = CType(IsReleased.Clone(), Boolean())
            If SpringStiffness IsNot Nothing Then copy.SpringStiffness = CType(SpringStiffness.Clone(), Double())
            Return copy
        End Function
    End Structure

    Public Structure S_ShellLayer
        Public name As String
        Public NumIntegrationPts As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_ShellLayer
            Return Me
        End Function
    End Structure

    Public Structure S_TendonLayoutData
        Public m_BottomCoverThickness As Double
        Public m_DebondingDataSymmetrical As Boolean
        Public m_DebondingDistanceLeftEnd As Double
        Public m_DebondingDistanceRightEnd As Double
        Public m_HarpingDataSymmetrical As Boolean
        Public m_HarpingDistanceLeftEnd As Double
        Public m_HarpingDistanceRightEnd As Double
        Public m_IsDebondingDistanceRelative As Boolean
        Public m_IsHarpingDistanceRelative As Boolean
        Public m_SavedTendonLayoutExist As Boolean
        Public m_TendonSectionName As String
        Public m_TendonSpacing As Double
        Public m_TendonType As Integer
        Public m_PickData As S_TendonPickData
        Public BotHorizFromCenter As Double
        Public BotVertSpacing As Double
        Public SideCover As Double
        Public TopCoverThickness As Double
        Public TopHorizFromCenter As Double
        Public TopHorizSpacing As Double
        Public NumberTendonLoads As Integer
        Public TendonLoads As S_TendonLoad()

        Public Property BottomCoverThickness As Double
            Get
                Return m_BottomCoverThickness
            End Get
            Set(value As Double)
                m_BottomCoverThickness = value
            End Set
        End Property

        Public Property DebondingDataSymmetrical As Boolean
            Get
                Return m_DebondingDataSymmetrical
            End Get
            Set(value As Boolean)
                m_DebondingDataSymmetrical = value
            End Set
        End Property

        Public Property DebondingDistanceLeftEnd As Double
            Get
                Return m_DebondingDistanceLeftEnd
            End Get
            Set(value As Double)
                m_DebondingDistanceLeftEnd = value
            End Set
        End Property

        Public Property DebondingDistanceRightEnd As Double
            Get
                Return m_DebondingDistanceRightEnd
            End Get
            Set(value As Double)
                m_DebondingDistanceRightEnd = value
            End Set
        End Property

        Public Property HarpingDataSymmetrical As Boolean
            Get
                Return m_HarpingDataSymmetrical
            End Get
            Set(value As Boolean)
                m_HarpingDataSymmetrical = value
            End Set
        End Property

        Public Property HarpingDistanceLeftEnd As Double
            Get
                Return m_HarpingDistanceLeftEnd
            End Get
            Set(value As Double)
                m_HarpingDistanceLeftEnd = value
            End Set
        End Property

        Public Property HarpingDistanceRightEnd As Double
            Get
                Return m_HarpingDistanceRightEnd
            End Get
            Set(value As Double)
                m_HarpingDistanceRightEnd = value
            End Set
        End Property

        Public Property IsDebondingDistanceRelative As Boolean
            Get
                Return m_IsDebondingDistanceRelative
            End Get
            Set(value As Boolean)
                m_IsDebondingDistanceRelative = value
            End Set
        End Property

        Public Property IsHarpingDistanceRelative As Boolean
            Get
                Return m_IsHarpingDistanceRelative
            End Get
            Set(value As Boolean)
                m_IsHarpingDistanceRelative = value
            End Set
        End Property

        Public Property SavedTendonLayoutExist As Boolean
            Get
                Return m_SavedTendonLayoutExist
            End Get
            Set(value As Boolean)
                m_SavedTendonLayoutExist = value
            End Set
        End Property

        Public Property TendonSectionName As String
            Get
                Return m_TendonSectionName
            End Get
            Set(value As String)
                m_TendonSectionName = value
            End Set
        End Property

        Public Property TendonSpacing As Double
            Get
                Return m_TendonSpacing
            End Get
            Set(value As Double)
                m_TendonSpacing = value
            End Set
        End Property

        Public Property TendonType As Integer
            Get
                Return m_TendonType
            End Get
            Set(value As Integer)
                m_TendonType = value
            End Set
        End Property

        Public Property PickData As S_TendonPickData
            Get
                Return m_PickData
            End Get
            Set(value As S_TendonPickData)
                m_PickData = value
            End Set
        End Property

        Public Sub Initialize()
            m_PickData.Initialize()
            ReDim TendonLoads(1)
            For i As Integer = 0 To UBound(TendonLoads)
                TendonLoads(i).Initialize()
            Next
        End Sub

        Public Function Clone() As S_TendonLayoutData
            Dim copy As S_TendonLayoutData = Me
            copy.m_PickData = m_PickData.Clone()
            If TendonLoads IsNot Nothing Then
                copy.TendonLoads = CType(TendonLoads.Clone(), S_TendonLoad())
                For i As Integer = 0 To UBound(TendonLoads)
                    copy.TendonLoads(i) = TendonLoads(i).Clone()
                Next
            End If
            Return copy
        End Function

        ''' <summary>
        ''' Starts the tendon layout of a frame section: empty data that names the section.
        ''' </summary>
        Public Sub InitializeForSection(ByVal section As SECTIONARRAY)
            Initialize()
            m_TendonSectionName = section.sname
        End Sub
    End Structure

    Public Structure S_TendonLoad
        Public Alive As Boolean
        Public LoadPattern As Integer
        Public LoadPatternName As String

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_TendonLoad
            Return Me
        End Function
    End Structure

    Public Structure S_TendonPickData
        Public m_SavedTendonsExist As Boolean
        Public StraightTendonRow As Integer()
        Public StraightTendonColumn As Integer()
        Public StraightTendonLeftX As Double()
        Public StraightTendonLeftY As Double()
        Public HarpedTendonLeftX As Double()
        Public HarpedTendonLeftY As Double()
        Public HarpedCorrespondingStraightTendonLeftX As Double()
        Public HarpedCorrespondingStraightTendonLeftY As Double()
        Public DebondedTendonLeftX As Double()
        Public DebondedTendonLeftY As Double()
        Public StraightTendonMiddleX As Double()
        Public StraightTendonMiddleY As Double()
        Public HarpedTendonMiddleX As Double()
        Public HarpedTendonMiddleY As Double()
        Public HarpedCorrespondingStraightTendonMiddleX As Double()
        Public HarpedCorrespondingStraightTendonMiddleY As Double()
        Public DebondedTendonMiddleX As Double()
        Public DebondedTendonMiddleY As Double()
        Public StraightTendonRightX As Double()
        Public StraightTendonRightY As Double()
        Public HarpedTendonRightX As Double()
        Public HarpedTendonRightY As Double()
        Public HarpedCorrespondingStraightTendonRightX As Double()
        Public HarpedCorrespondingStraightTendonRightY As Double()
        Public DebondedTendonRightX As Double()
        Public DebondedTendonRightY As Double()
        Public DebondedTendonLeftLength As Double()
        Public DebondedTendonRightLength As Double()

        Public Property SavedTendonsExist As Boolean
            Get
                Return m_SavedTendonsExist
            End Get
            Set(value As Boolean)
                m_SavedTendonsExist = value
            End Set
        End Property

        Public Sub Initialize()
            ReDim StraightTendonRow(0)
            ReDim StraightTendonColumn(0)
            ReDim StraightTendonLeftX(0)
            ReDim StraightTendonLeftY(0)
            ReDim HarpedTendonLeftX(0)
            ReDim HarpedTendonLeftY(0)
            ReDim HarpedCorrespondingStraightTendonLeftX(0)
            ReDim HarpedCorrespondingStraightTendonLeftY(0)
            ReDim DebondedTendonLeftX(0)
            ReDim DebondedTendonLeftY(0)
            ReDim StraightTendonMiddleX(0)
            ReDim StraightTendonMiddleY(0)
            ReDim HarpedTendonMiddleX(0)
            ReDim HarpedTendonMiddleY(0)
            ReDim HarpedCorrespondingStraightTendonMiddleX(0)
            ReDim HarpedCorrespondingStraightTendonMiddleY(0)
            ReDim DebondedTendonMiddleX(0)
            ReDim DebondedTendonMiddleY(0)
            ReDim StraightTendonRightX(0)
            ReDim StraightTendonRightY(0)
            ReDim HarpedTendonRightX(0)
            ReDim HarpedTendonRightY(0)
            ReDim HarpedCorrespondingStraightTendonRightX(0)
            ReDim HarpedCorrespondingStraightTendonRightY(0)
            ReDim DebondedTendonRightX(0)
            ReDim DebondedTendonRightY(0)
            ReDim DebondedTendonLeftLength(0)
            ReDim DebondedTendonRightLength(0)
        End Sub

        Public Function Clone() As S_TendonPickData
            Dim copy As S_TendonPickData = Me
            If StraightTendonRow IsNot Nothing Then copy.StraightTendonRow = CType(StraightTendonRow.Clone(), Integer())
            If StraightTendonColumn IsNot Nothing Then copy.StraightTendonColumn = CType(StraightTendonColumn.Clone(), Integer())
            If StraightTendonLeftX IsNot Nothing Then copy.StraightTendonLeftX = CType(StraightTendonLeftX.Clone(), Double())
            If StraightTendonLeftY IsNot Nothing Then copy.StraightTendonLeftY = CType(StraightTendonLeftY.Clone(), Double())
            If HarpedTendonLeftX IsNot Nothing Then copy.HarpedTendonLeftX = CType(HarpedTendonLeftX.Clone(), Double())
            If HarpedTendonLeftY IsNot Nothing Then copy.HarpedTendonLeftY = CType(HarpedTendonLeftY.Clone(), Double())
            If HarpedCorrespondingStraightTendonLeftX IsNot Nothing Then copy.HarpedCorrespondingStraightTendonLeftX = CType(HarpedCorrespondingStraightTendonLeftX.Clone(), Double())
            If HarpedCorrespondingStraightTendonLeftY IsNot Nothing Then copy.HarpedCorrespondingStraightTendonLeftY = CType(HarpedCorrespondingStraightTendonLeftY.Clone(), Double())
            If DebondedTendonLeftX IsNot Nothing Then copy.DebondedTendonLeftX = CType(DebondedTendonLeftX.Clone(), Double())
            If DebondedTendonLeftY IsNot Nothing Then copy.DebondedTendonLeftY = CType(DebondedTendonLeftY.Clone(), Double())
            If StraightTendonMiddleX IsNot Nothing Then copy.StraightTendonMiddleX = CType(StraightTendonMiddleX.Clone(), Double())
            If StraightTendonMiddleY IsNot Nothing Then copy.StraightTendonMiddleY = CType(StraightTendonMiddleY.Clone(), Double())
            If HarpedTendonMiddleX IsNot Nothing Then copy.HarpedTendonMiddleX = CType(HarpedTendonMiddleX.Clone(), Double())
            If HarpedTendonMiddleY IsNot Nothing Then copy.HarpedTendonMiddleY = CType(HarpedTendonMiddleY.Clone(), Double())
            If HarpedCorrespondingStraightTendonMiddleX IsNot Nothing Then copy.HarpedCorrespondingStraightTendonMiddleX = CType(HarpedCorrespondingStraightTendonMiddleX.Clone(), Double())
            If HarpedCorrespondingStraightTendonMiddleY IsNot Nothing Then copy.HarpedCorrespondingStraightTendonMiddleY = CType(HarpedCorrespondingStraightTendonMiddleY.Clone(), Double())
            If DebondedTendonMiddleX IsNot Nothing Then copy.DebondedTendonMiddleX = CType(DebondedTendonMiddleX.Clone(), Double())
            If DebondedTendonMiddleY IsNot Nothing Then copy.DebondedTendonMiddleY = CType(DebondedTendonMiddleY.Clone(), Double())
            If StraightTendonRightX IsNot Nothing Then copy.StraightTendonRightX = CType(StraightTendonRightX.Clone(), Double())
            If StraightTendonRightY IsNot Nothing Then copy.StraightTendonRightY = CType(StraightTendonRightY.Clone(), Double())
            If HarpedTendonRightX IsNot Nothing Then copy.HarpedTendonRightX = CType(HarpedTendonRightX.Clone(), Double())
            If HarpedTendonRightY IsNot Nothing Then copy.HarpedTendonRightY = CType(HarpedTendonRightY.Clone(), Double())
            If HarpedCorrespondingStraightTendonRightX IsNot Nothing Then copy.HarpedCorrespondingStraightTendonRightX = CType(HarpedCorrespondingStraightTendonRightX.Clone(), Double())
            If HarpedCorrespondingStraightTendonRightY IsNot Nothing Then copy.HarpedCorrespondingStraightTendonRightY = CType(HarpedCorrespondingStraightTendonRightY.Clone(), Double())
            If DebondedTendonRightX IsNot Nothing Then copy.DebondedTendonRightX = CType(DebondedTendonRightX.Clone(), Double())
            If DebondedTendonRightY IsNot Nothing Then copy.DebondedTendonRightY = CType(DebondedTendonRightY.Clone(), Double())
            If DebondedTendonLeftLength IsNot Nothing Then copy.DebondedTendonLeftLength = CType(DebondedTendonLeftLength.Clone(), Double())
            If DebondedTendonRightLength IsNot Nothing Then copy.DebondedTendonRightLength = CType(DebondedTendonRightLength.Clone(), Double())
            Return copy
        End Function
    End Structure

    Public Structure S_WaveOverwrite
        Public DimForLocal2Force As Double
        Public DimForLocal3Force As Double
        Public DragCoeff As Double
        Public ElemIsFlooded As Boolean
        Public ElemLoadedByWave As Boolean
        Public ElemLoadedByWind As Boolean
        Public IceThickness As Double
        Public InertiaCoeff As Double
        Public LoadDiscretization As Double
        Public MarineGrowth As Double
        Public ShapeCoeff As Double
        Public ShieldingFactor As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As S_WaveOverwrite
            Return Me
        End Function
    End Structure

    Public Structure TENDONPROPERTYARRAY
        Public name As String
        Public alive As Boolean

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TENDONPROPERTYARRAY
            Return Me
        End Function
    End Structure

    Public Structure TYDefLoad
        Public d As Double()
        Public dof As Boolean()
        Public lc As Integer

        Public Sub Initialize()
            ReDim d(6)
            ReDim dof(6)
        End Sub

        Public Function Clone() As TYDefLoad
            Dim copy As TYDefLoad = Me
            If d IsNot Nothing Then copy.d = CType(d.Clone(), Double())
            If dof IsNot Nothing Then copy.dof = CType(dof.Clone(), Boolean())
            Return copy
        End Function
    End Structure

    Public Structure TYELEMTEMP
        Public V As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYELEMTEMP
            Return Me
        End Function
    End Structure

    Public Structure TYFFireProofing
        Public type As Integer
        Public Thickness As Double
        Public Perimeter As Double
        Public density As Double
        Public TF As Boolean
        Public IncludeInSelfWeight As Boolean
        Public IncludeInGravityLoads As Boolean
        Public IncludeInThisLoadPattern As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYFFireProofing
            Return Me
        End Function
    End Structure

    Public Structure TYFMass
        Public mpl As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYFMass
            Return Me
        End Function
    End Structure

    Public Structure TYFModifier
        Public sf As Double()

        Public Sub Initialize()
            ReDim sf(8)
        End Sub

        Public Function Clone() As TYFModifier
            Dim copy As TYFModifier = Me
            If sf IsNot Nothing Then copy.sf = CType(sf.Clone(), Double())
            Return copy
        End Function
    End Structure

    Public Structure TYFOffset
        Public P As Double(,)

        Public Sub Initialize()
            ReDim P(2, 2)
        End Sub

        Public Function Clone() As TYFOffset
            Dim copy As TYFOffset = Me
            If P IsNot Nothing Then copy.P = CType(P.Clone(), Double(,))
            Return copy
        End Function
    End Structure

    Public Structure TYPDFORCE
        Public P As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYPDFORCE
            Return Me
        End Function
    End Structure

    Public Structure TYPanelZone
        Public Connectivity As Integer
        Public doubler As Double
        Public LinkProp As Integer
        Public LocalAxisAngle As Double
        Public LocalAxisFrom As Integer
        Public MajorConstant As Double
        Public MinorConstant As Double
        Public type As Integer

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYPanelZone
            Return Me
        End Function
    End Structure

    Public Structure TYSMass
        Public mpa As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYSMass
            Return Me
        End Function
    End Structure

    Public Structure TYSSpring
        Public Ang As Double
        Public csys As Integer
        Public dir As Integer
        Public Face As Integer
        Public LinkProp As Integer
        Public OutWard As Boolean
        Public s As Double
        Public SimpleSpringType As Integer
        Public SpringLocalOneType As Integer
        Public type As Integer
        Public vecx As Double
        Public vecy As Double
        Public vecz As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYSSpring
            Return Me
        End Function
    End Structure

    Public Structure TYShModifier
        Public sf As Double()

        Public Sub Initialize()
            ReDim sf(10)
        End Sub

        Public Function Clone() As TYShModifier
            Dim copy As TYShModifier = Me
            If sf IsNot Nothing Then copy.sf = CType(sf.Clone(), Double())
            Return copy
        End Function
    End Structure

    Public Structure TYSpring
        Public name As String
        Public alive As Boolean
        Public jn As Integer
        Public U1 As Double
        Public U2 As Double
        Public U3 As Double
        Public R1 As Double
        Public R2 As Double
        Public R3 As Double
        Public U1U2 As Double
        Public U1U3 As Double
        Public U1R1 As Double
        Public U1R2 As Double
        Public U1R3 As Double
        Public U2U3 As Double
        Public U2R1 As Double
        Public U2R2 As Double
        Public U2R3 As Double
        Public U3R1 As Double
        Public U3R2 As Double
        Public U3R3 As Double
        Public R1R2 As Double
        Public R1R3 As Double
        Public R2R3 As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYSpring
            Return Me
        End Function
    End Structure

    Public Structure TYTFLoad
        Public dof As Boolean()
        Public F As Double()
        Public lc As Integer
        Public RD As Double()

        Public Sub Initialize()
            ReDim dof(6)
            ReDim F(6)
            ReDim RD(6)
        End Sub

        Public Function Clone() As TYTFLoad
            Dim copy As TYTFLoad = Me
            If dof IsNot Nothing Then copy.dof = CType(dof.Clone(), Boolean())
            If F IsNot Nothing Then copy.F = CType(F.Clone(), Double())
            If RD IsNot Nothing Then copy.RD = CType(RD.Clone(), Double())
            Return copy
        End Function
    End Structure

    Public Structure TYVectorSpecification
        Public csys As Integer
        Public dir1 As Integer
        Public dir2 As Integer
        Public Point1 As Integer
        Public Point2 As Integer
        Public vectoption As Integer
        Public vecx As Double
        Public vecy As Double
        Public vecz As Double

        Public Sub Initialize()
        End Sub

        Public Function Clone() As TYVectorSpecification
            Return Me
        End Function
    End Structure

    ' Passed between the program and the dialogs as a whole; the dialogs use none of its members.
    Public Class S_WindOverwrite
    End Class

    ' Passed between the program and the dialogs as a whole; the dialogs use none of its members.
    Public Class TYPOINTELEMENT
    End Class

    ' Passed between the program and the dialogs as a whole; the dialogs use none of its members.
    Public Class TYPTLoad
    End Class

    ' Passed between the program and the dialogs as a whole; the dialogs use none of its members.
    Public Class TYFFixity
    End Class

    ' Passed between the program and the dialogs as a whole; the dialogs use none of its members.
    Public Class TYFSpring
    End Class

End Class
