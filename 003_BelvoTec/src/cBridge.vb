' Declares COM-visible interfaces for reading and writing parts of a bridge model by name: wind,
' wet-concrete and temperature load assignments; load distributions; prestress tendons;
' restrainers; soil profiles; splices; staged construction groups; superelevation; and variations.
' Each interface carries a fixed Guid, and each member has a DispId that is unique within its
' interface, so both early-bound and late-bound callers can resolve members. Most methods return
' an Integer and pass their real data through ByRef parameters, with lists returned as a count
' plus parallel arrays indexed alike. Getters and setters mostly come in pairs with matching
' arguments, so a caller can read a record, edit it and write it back. cBMLoadDistribution is the
' only interface that hands out other interfaces, through read-only properties for its four
' distribution kinds.
Option Strict On
Option Explicit On

''' <summary>
''' Wind assignment for the object given by Name. The getter and setter exchange two independent
''' pattern lists, each with its own count, plus one chord-direction definition made of a from
''' object and location, a to object and location, and a Bearing string. Changing this Guid or any
''' DispId below would stop existing COM clients from binding to the interface.
''' </summary>
<System.Runtime.InteropServices.Guid("d88f5755-5ccf-4070-8f9d-914a44d92859")> _
Public Interface cBMLoadAssignWind

    ''' <summary>
    ''' Every output is ByRef, including the two counts, so the caller gets each count together with
    ''' its own array. The WindPattern and WindLLPattern lists are separate, so their counts need
    ''' not match.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetAssigns(ByVal Name As String, ByRef NumberWindPatterns As Integer, ByRef WindPattern() As String, ByRef NumberWindLLPatterns As Integer, ByRef WindLLPattern() As String, ByRef ChordDirectionType As Integer, ByRef FromBridgeObject As String, ByRef FromLocation As Integer, ByRef ToBridgeObject As String, ByRef ToLocation As Integer, ByRef Bearing As String) As Integer

    ''' <summary>
    ''' The counts and scalar chord values are passed ByVal, while the two arrays stay ByRef. A
    ''' caller can feed back exactly what GetAssigns returned to write the same assignment
    ''' unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function SetAssigns(ByVal Name As String, ByVal NumberWindPatterns As Integer, ByRef WindPattern() As String, ByVal NumberWindLLPatterns As Integer, ByRef WindLLPattern() As String, ByVal ChordDirectionType As Integer, ByVal FromBridgeObject As String, ByVal FromLocation As Integer, ByVal ToBridgeObject As String, ByVal ToLocation As Integer, ByVal Bearing As String) As Integer

End Interface

''' <summary>
''' Wet-concrete slab loads for one Name, stored as a list with one entry per concrete pour. Each
''' entry pairs a pour and a top-slab group with several load factors and two additional loads, one
''' permanent and one temporary. Single entries can be added or removed without rewriting the whole
''' list.
''' </summary>
<System.Runtime.InteropServices.Guid("62ad41f5-f802-437b-a494-326d4b37eb32")> _
Public Interface cBMLoadAssignSlabWetConcrete

    ''' <summary>
    ''' Returns NumberLoads entries as eleven parallel arrays, so index i in every array describes
    ''' the same pour. ProgramGeneratedLoad is the only array here of type Boolean.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetAssigns(ByVal Name As String, ByRef NumberLoads As Integer, ByRef ConcretePourName() As String, ByRef TopSlabGroup() As String, ByRef SlabWeightFactor() As Double, ByRef HaunchLoadFactor() As Double, ByRef SIPFormLoadFactor() As Double, ByRef BridgeSectPermanentLoadFactor() As Double, ByRef BridgeSectTemporaryLoadFactor() As Double, ByRef AdditionalLoadPermanent() As Double, ByRef AdditionalLoadTemporary() As Double, ByRef ProgramGeneratedLoad() As Boolean) As Integer

    ''' <summary>
    ''' Takes the same arrays as GetAssigns except ProgramGeneratedLoad. A read-modify-write round
    ''' trip therefore cannot set that flag; it only passes back the ten arrays this setter accepts.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function SetAssigns(ByVal Name As String, ByVal NumberLoads As Integer, ByRef ConcretePourName() As String, ByRef TopSlabGroup() As String, ByRef SlabWeightFactor() As Double, ByRef HaunchLoadFactor() As Double, ByRef SIPFormLoadFactor() As Double, ByRef BridgeSectPermanentLoadFactor() As Double, ByRef BridgeSectTemporaryLoadFactor() As Double, ByRef AdditionalLoadPermanent() As Double, ByRef AdditionalLoadTemporary() As Double) As Integer

    ''' <summary>
    ''' Scalar form of one row of the SetAssigns arrays. It appends a single entry for the pour
    ''' named in ConcretePourName under Name.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    Function AddNew(ByVal Name As String, ByVal ConcretePourName As String, ByVal TopSlabGroup As String, ByVal SlabWeightFactor As Double, ByVal HaunchLoadFactor As Double, ByVal SIPFormLoadFactor As Double, ByVal BridgeSectPermanentLoadFactor As Double, ByVal BridgeSectTemporaryLoadFactor As Double, ByVal AdditionalLoadPermanent As Double, ByVal AdditionalLoadTemporary As Double) As Integer

    ''' <summary>
    ''' Removes one entry, found by the pair of Name and ConcretePourName. The pour name alone is
    ''' the key within a Name's list, so it picks a single row.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> _
    Function Delete(ByVal Name As String, ByVal ConcretePourName As String) As Integer

End Interface

''' <summary>
''' Temperature loads for one Name, keyed by the pair of span name and load pattern. Whole lists go
''' through GetAssigns and SetAssigns as parallel arrays. Single entries are read or written with
''' GetOneLoad and SetOneLoad, which take the same span and pattern key.
''' </summary>
<System.Runtime.InteropServices.Guid("5200ee59-df92-4bd6-a742-b1fd2ec79050")> _
Public Interface cBMLoadAssignTemperature

    ''' <summary>
    ''' Lighter form of GetAssigns that returns only the key pairs, NumberLoads span names with the
    ''' matching load pattern at the same index.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetLoadList(ByVal Name As String, ByRef NumberLoads As Integer, ByRef SpanName() As String, ByRef LoadPat() As String) As Integer

    ''' <summary>
    ''' Returns six parallel arrays of NumberLoads entries. TemperatureOption, UniformTempChange,
    ''' TempGradientName and GradientType at index i all belong to the span and pattern at that same
    ''' index.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function GetAssigns(ByVal Name As String, ByRef NumberLoads As Integer, ByRef SpanName() As String, ByRef LoadPat() As String, ByRef TemperatureOption() As Integer, ByRef UniformTempChange() As Double, ByRef TempGradientName() As String, ByRef GradientType() As Integer) As Integer

    ''' <summary>
    ''' Writes the full list from the same arrays that GetAssigns fills, with NumberLoads passed
    ''' ByVal as the entry count.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    Function SetAssigns(ByVal Name As String, ByVal NumberLoads As Integer, ByRef SpanName() As String, ByRef LoadPat() As String, ByRef TemperatureOption() As Integer, ByRef UniformTempChange() As Double, ByRef TempGradientName() As String, ByRef GradientType() As Integer) As Integer

    ''' <summary>
    ''' Deletes the single entry whose span and load pattern both match. SpanName and LoadPat are
    ''' declared ByRef even though they act as the lookup key.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> _
    Function DeleteLoad(ByVal Name As String, ByRef SpanName As String, ByRef LoadPat As String) As Integer

    ''' <summary>
    ''' Deletes every entry for one span under Name, whatever its load pattern.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function DeleteAllLoads(ByVal Name As String, ByRef SpanName As String) As Integer

    ''' <summary>
    ''' Reads one row of the GetAssigns arrays, found by its span and pattern key, and returns its
    ''' four values as ByRef scalars.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetOneLoad(ByVal Name As String, ByVal SpanName As String, ByVal LoadPat As String, ByRef TemperatureOption As Integer, ByRef UniformTempChange As Double, ByRef TempGradientName As String, ByRef GradientType As Integer) As Integer

    ''' <summary>
    ''' Writes one row addressed by the same span and pattern key, with all values passed ByVal.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function SetOneLoad(ByVal Name As String, ByVal SpanName As String, ByVal LoadPat As String, ByVal TemperatureOption As Integer, ByVal UniformTempChange As Double, ByVal TempGradientName As String, ByVal GradientType As Integer) As Integer

End Interface

''' <summary>
''' Prestress tendons on the object given by Name, each tendon identified by its own TendonName.
''' Creating or copying a tendon returns the new name through a ByRef argument, and every later call
''' must use that name. The members come in Get/Set pairs for end points, general, tendon, design
''' and loss parameters, load, and the vertical and horizontal layouts.
''' </summary>
<System.Runtime.InteropServices.Guid("e94c7900-a95f-4ef5-99f4-8e3b7696ddaf")> _
Public Interface cBMPrestressTendonAssign
    ''' <summary>
    ''' Unlike the plain Count() of the other interfaces, this returns its results through ByRef
    ''' arguments: NumberTendons and the TendonName array. The function value is the usual Integer.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function Count(ByVal Name As String, ByRef NumberTendons As Integer, ByRef TendonName() As String) As Integer

    ''' <summary>
    ''' The caller supplies no tendon name. The name of the created tendon comes back in
    ''' ProgramDefinedNewTendonName and is needed for every later call on that tendon.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function AddNew(ByVal Name As String, ByRef ProgramDefinedNewTendonName As String) As Integer

    ''' <summary>
    ''' Copies the tendon named TendonNameToCopy and returns the new tendon's name the same way
    ''' AddNew does.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    Function AddCopy(ByVal Name As String, ByVal TendonNameToCopy As String, ByRef ProgramDefinedNewTendonName As String) As Integer

    ''' <summary>
    ''' Returns an array of new names, one for each tendon created, rather than a single name.
    ''' DeleteCopiedTendon is a flag about the source tendon.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> _
    Function CopyToAllGirders(ByVal Name As String, ByVal TendonNameToCopy As String, ByVal DeleteCopiedTendon As Boolean, ByRef ProgramDefinedNewTendonName() As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function Delete(ByVal Name As String, ByVal TendonName As String) As Integer

    ''' <summary>
    ''' Renames a tendon under Name. Callers that keep names from AddNew or AddCopy must switch to
    ''' NewTendonName afterwards.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> _
    Function ChangeName(ByVal Name As String, ByVal TendonName As String, ByVal NewTendonName As String) As Integer

    ''' <summary>
    ''' MoveOption selects how the move is applied, and HorizValue and VertValue give the two offset
    ''' components.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function Move(ByVal Name As String, ByVal TendonName As String, ByVal MoveOption As Integer, ByVal HorizValue As Double, ByVal VertValue As Double) As Integer

    ''' <summary>
    ''' Returns NumberPoints points as four parallel arrays: global X, Y and Z, plus the distance
    ''' along the tendon at each point.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function GetTabulatedTendonProfile(ByVal Name As String, ByVal TendonName As String, ByRef NumberPoints As Integer, ByRef GlobalX() As Double, ByRef GlobalY() As Double, ByRef GlobalZ() As Double, ByRef TendonDistance() As Double) As Integer

    ''' <summary>
    ''' Applies a preset vertical profile chosen by two integer options, one for shape and one for
    ''' how spans are defined. The horizontal counterpart below takes the same arguments.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> _
    Function QuickStartVerticalLayout(ByVal Name As String, ByVal TendonName As String, ByVal ShapeOption As Integer, ByVal SpanDefinitionOption As Integer) As Integer

    <System.Runtime.InteropServices.DispId(10)> _
    Function QuickStartHorizontalLayout(ByVal Name As String, ByVal TendonName As String, ByVal ShapeOption As Integer, ByVal SpanDefinitionOption As Integer) As Integer

    ''' <summary>
    ''' Each end is described by four values: a reference span, a reference location code, a
    ''' distance-type code and an offset from that location. The start and end groups have the same
    ''' form.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> _
    Function GetTendonEndPoints(ByVal Name As String, ByVal TendonName As String, ByRef StartReferenceSpan As String, ByRef StartReferenceLocation As Integer, ByRef StartDistanceType As Integer, ByRef StartOffsetFromReferenceLocation As Double, ByRef EndReferenceSpan As String, ByRef EndReferenceLocation As Integer, ByRef EndDistanceType As Integer, ByRef EndOffsetFromReferenceLocation As Double) As Integer

    ''' <summary>
    ''' Takes the same ten values as GetTendonEndPoints. Every argument after TendonName is declared
    ''' ByRef even though the setter receives them as inputs.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> _
    Function SetTendonEndPoints(ByVal Name As String, ByVal TendonName As String, ByRef StartReferenceSpan As String, ByRef StartReferenceLocation As Integer, ByRef StartDistanceType As Integer, ByRef StartOffsetFromReferenceLocation As Double, ByRef EndReferenceSpan As String, ByRef EndReferenceLocation As Integer, ByRef EndDistanceType As Integer, ByRef EndOffsetFromReferenceLocation As Double) As Integer

    ''' <summary>
    ''' Returns two integer codes: the reference line used for the tendon and its modeling option.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> _
    Function GetGeneralParameters(ByVal Name As String, ByVal TendonName As String, ByRef ReferenceLine As Integer, ByRef ModelingOption As Integer) As Integer

    <System.Runtime.InteropServices.DispId(14)> _
    Function SetGeneralParameters(ByVal Name As String, ByVal TendonName As String, ByVal ReferenceLine As Integer, ByVal ModelingOption As Integer) As Integer

    ''' <summary>
    ''' Returns the jacking end code, the material name, the tendon area and the maximum
    ''' discretization length.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> _
    Function GetTendonParameters(ByVal Name As String, ByVal TendonName As String, ByRef JackFrom As Integer, ByRef MaterialName As String, ByRef TendonArea As Double, ByRef MaxDiscretizationLength As Double) As Integer

    <System.Runtime.InteropServices.DispId(16)> _
    Function SetTendonParameters(ByVal Name As String, ByVal TendonName As String, ByVal JackFrom As Integer, ByVal MaterialName As String, ByVal TendonArea As Double, ByVal MaxDiscretizationLength As Double) As Integer

    ''' <summary>
    ''' Returns the bonding type code and the duct diameter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(17)> _
    Function GetTendonDesignParameters(ByVal Name As String, ByVal TendonName As String, ByRef BondingType As Integer, ByRef DuctDiameter As Double) As Integer

    <System.Runtime.InteropServices.DispId(18)> _
    Function SetTendonDesignParameters(ByVal Name As String, ByVal TendonName As String, ByVal BondingType As Integer, ByVal DuctDiameter As Double) As Integer

    ''' <summary>
    ''' Returns seven loss values: two friction coefficients, the anchorage set slip and four stress
    ''' losses. SetTendonLossParameters writes them back in the same order.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(19)> _
    Function GetTendonLossParameters(ByVal Name As String, ByVal TendonName As String, ByRef CurvatureCoefficient As Double, ByRef WobbleCoefficient As Double, ByRef AnchorageSetSlip As Double, ByRef ElasticShorteningStress As Double, ByRef CreepStress As Double, ByRef ShrinkageStress As Double, ByRef SteelRelaxationStress As Double) As Integer

    <System.Runtime.InteropServices.DispId(20)> _
    Function SetTendonLossParameters(ByVal Name As String, ByVal TendonName As String, ByVal CurvatureCoefficient As Double, ByVal WobbleCoefficient As Double, ByVal AnchorageSetSlip As Double, ByVal ElasticShorteningStress As Double, ByVal CreepStress As Double, ByVal ShrinkageStress As Double, ByVal SteelRelaxationStress As Double) As Integer
    ''' <summary>
    ''' Returns the tendon's load pattern name, a load type code and the load value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(21)> _
    Function GetTendonLoad(ByVal Name As String, ByVal TendonName As String, ByRef TendonLoadPattern As String, ByRef LoadType As Integer, ByRef LoadValue As Double) As Integer

    ''' <summary>
    ''' Setter counterpart of GetTendonLoad. Its three data arguments are ByRef, matching the
    ''' getter's signature.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> _
    Function SetTendonLoad(ByVal Name As String, ByVal TendonName As String, ByRef TendonLoadPattern As String, ByRef LoadType As Integer, ByRef LoadValue As Double) As Integer

    ''' <summary>
    ''' Describes the vertical profile as NumberPoints entries spread over five parallel arrays.
    ''' Each entry has a segment type, a segment-length type, a distance along the tendon, a
    ''' vertical offset and a slope.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(23)> _
    Function GetVerticalLayout(ByVal Name As String, ByVal TendonName As String, ByRef NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef VerticalOffset() As Double, ByRef Slope() As Double) As Integer

    ''' <summary>
    ''' Writes the five vertical-layout arrays, with NumberPoints passed ByVal as the number of
    ''' entries to take from them.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(24)> _
    Function SetVerticalLayout(ByVal Name As String, ByVal TendonName As String, ByVal NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef VerticalOffset() As Double, ByRef Slope() As Double) As Integer

    ''' <summary>
    ''' Same layout as GetVerticalLayout, except that HorizontalOffset replaces VerticalOffset. Code
    ''' that handles one layout can handle the other by swapping that array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(25)> _
    Function GetHorizontalLayout(ByVal Name As String, ByVal TendonName As String, ByRef NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef HorizontalOffset() As Double, ByRef Slope() As Double) As Integer

    <System.Runtime.InteropServices.DispId(26)> _
    Function SetHorizontalLayout(ByVal Name As String, ByVal TendonName As String, ByVal NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef HorizontalOffset() As Double, ByRef Slope() As Double) As Integer
End Interface

''' <summary>
''' Acts as an access point only, with no methods of its own. It exposes one read-only property for
''' each kind of load distribution, and each property returns the interface that manages definitions
''' of that kind.
''' </summary>
<System.Runtime.InteropServices.Guid("5650ed7b-ff90-4b7d-98b2-bd477f23c438")> _
Public Interface cBMLoadDistribution

    ''' <summary>
    ''' Returns the interface for point load distributions. Its members 1 to 6 have the same shape
    ''' as those of the line, area and temperature-gradient interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    ReadOnly Property Point() As cBMLoadDistributionPoint

    <System.Runtime.InteropServices.DispId(2)> _
    ReadOnly Property Line() As cBMLoadDistributionLine

    ''' <summary>
    ''' Returns the area interface, whose distribution data has two edges instead of the single
    ''' value and location that point and line use.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    ReadOnly Property Area() As cBMLoadDistributionArea

    <System.Runtime.InteropServices.DispId(4)> _
    ReadOnly Property TemperatureGradient() As cBMLoadDistributionTemperatureGradient

End Interface

''' <summary>
''' Named point load distributions. Members 1 to 6 are the shared name-management set: count, list,
''' delete, rename, add and copy. Members 7 and 8 read and write one distribution's load type,
''' coordinate system, direction, value and reference location with distance.
''' </summary>
<System.Runtime.InteropServices.Guid("ac1eae4a-ee34-4a46-95e1-7ce874d80d64")> _
Public Interface cBMLoadDistributionPoint

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    ''' <summary>
    ''' Returns the names through a ByRef count and array, while the function value is the usual
    ''' Integer.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    ''' <summary>
    ''' Name is ByRef, so the string the caller holds can change during the call. The caller should
    ''' read it back afterwards rather than assume it kept the value it passed.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    ''' <summary>
    ''' Like AddNew, Name is ByRef and can come back changed. LoadDistributionToCopy names the
    ''' existing definition to copy from.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer

    <System.Runtime.InteropServices.DispId(7)> _
    Function GetLoadDistribution(ByVal Name As String, ByRef LoadType As Integer, ByRef CoordSystem As String, ByRef Direction As Integer, ByRef LoadValue As Double, ByRef ReferenceLocation As Integer, ByRef LoadDistance As Double) As Integer

    <System.Runtime.InteropServices.DispId(8)> _
    Function SetLoadDistribution(ByVal Name As String, ByVal LoadType As Integer, ByVal CoordSystem As String, ByVal Direction As Integer, ByVal LoadValue As Double, ByVal ReferenceLocation As Integer, ByVal LoadDistance As Double) As Integer

End Interface

''' <summary>
''' Named line load distributions. The members and signatures are the same as in
''' cBMLoadDistributionPoint, so code written for one kind can drive the other through the matching
''' DispIds.
''' </summary>
<System.Runtime.InteropServices.Guid("b890f383-3754-4d4f-a2e3-3a14aa1cf4f1")> _
Public Interface cBMLoadDistributionLine

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer

    <System.Runtime.InteropServices.DispId(7)> _
    Function GetLoadDistribution(ByVal Name As String, ByRef LoadType As Integer, ByRef CoordSystem As String, ByRef Direction As Integer, ByRef LoadValue As Double, ByRef ReferenceLocation As Integer, ByRef LoadDistance As Double) As Integer

    <System.Runtime.InteropServices.DispId(8)> _
    Function SetLoadDistribution(ByVal Name As String, ByVal LoadType As Integer, ByVal CoordSystem As String, ByVal Direction As Integer, ByVal LoadValue As Double, ByVal ReferenceLocation As Integer, ByVal LoadDistance As Double) As Integer

End Interface

''' <summary>
''' Named area load distributions. Members 1 to 6 match the point and line interfaces. Members 7 and
''' 8 instead carry a value, a reference location and a distance for the left edge and again for the
''' right edge.
''' </summary>
<System.Runtime.InteropServices.Guid("9711fcfd-bc0d-4de2-bf06-79d7784b1e8b")> _
Public Interface cBMLoadDistributionArea

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer

    ''' <summary>
    ''' The single LoadValue and location of the point and line forms become a left/right pair:
    ''' LeftEdgeValue and RightEdgeValue, each with its own reference location and load distance.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetLoadDistribution(ByVal Name As String, ByRef LoadType As Integer, ByRef CoordSystem As String, ByRef Direction As Integer, ByRef LeftEdgeValue As Double, ByRef RightEdgeValue As Double, ByRef LeftReferenceLocation As Integer, ByRef LeftLoadDistance As Double, ByRef RightReferenceLocation As Integer, ByRef RightLoadDistance As Double) As Integer

    <System.Runtime.InteropServices.DispId(8)> _
    Function SetLoadDistribution(ByVal Name As String, ByVal LoadType As Integer, ByVal CoordSystem As String, ByVal Direction As Integer, ByVal LeftEdgeValue As Double, ByVal RightEdgeValue As Double, ByVal LeftReferenceLocation As Integer, ByVal LeftLoadDistance As Double, ByVal RightReferenceLocation As Integer, ByVal RightLoadDistance As Double) As Integer

End Interface

''' <summary>
''' Named temperature gradient definitions. The same six name-management members are followed by
''' code-specific data accessors. GetLoadingCode reports which code and user type a definition uses,
''' and separate Get/Set pairs then cover each code's data and three user-defined forms.
''' </summary>
<System.Runtime.InteropServices.Guid("ee7adf16-622e-467a-a88f-8e69157b1040")> _
Public Interface cBMLoadDistributionTemperatureGradient

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer

    ''' <summary>
    ''' Returns two integer codes. Which of the data accessors below apply to a definition depends
    ''' on these codes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetLoadingCode(ByVal Name As String, ByRef Code As Integer, ByRef UserType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(8)> _
    Function GetAASHTOData(ByVal Name As String, ByRef Zone As Integer, ByRef NegTempMultiplier As Double) As Integer

    <System.Runtime.InteropServices.DispId(9)> _
    Function SetAASHTOData(ByVal Name As String, ByVal Zone As Integer, ByVal NegTempMultiplier As Double) As Integer

    ''' <summary>
    ''' Takes no data apart from Name, and has no matching getter in this interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> _
    Function SetIRC62017Data(ByVal Name As String) As Integer

    ''' <summary>
    ''' Returns an overlay type code, an asphalt thickness, a negative-temperature multiplier and a
    ''' Boolean arch-factor flag. SetJTGD60Data takes the same four values ByVal.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> _
    Function GetJTGD60Data(ByVal Name As String, ByRef OverlayType As Integer, ByRef AsphaltThickness As Double, ByRef NegTempMultiplier As Double, ByRef UseArchFactor As Boolean) As Integer

    <System.Runtime.InteropServices.DispId(12)> _
    Function SetJTGD60Data(ByVal Name As String, ByVal OverlayType As Integer, ByVal AsphaltThickness As Double, ByVal NegTempMultiplier As Double, ByVal UseArchFactor As Boolean) As Integer

    ''' <summary>
    ''' User-defined data with two depths and three positive plus three negative temperature values.
    ''' SetUserAASHTOData writes the same eight values in the same order.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> _
    Function GetUserAASHTOData(ByVal Name As String, ByRef d1 As Double, ByRef d4 As Double, ByRef T1Pos As Double, ByRef T2Pos As Double, ByRef T3Pos As Double, ByRef T1Neg As Double, ByRef T2Neg As Double, ByRef T3Neg As Double) As Integer

    <System.Runtime.InteropServices.DispId(14)> _
    Function SetUserAASHTOData(ByVal Name As String, ByVal d1 As Double, ByVal d4 As Double, ByVal T1Pos As Double, ByVal T2Pos As Double, ByVal T3Pos As Double, ByVal T1Neg As Double, ByVal T2Neg As Double, ByVal T3Neg As Double) As Integer

    ''' <summary>
    ''' A smaller user form with one depth and two positive plus two negative values. Its setter
    ''' follows the same order.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> _
    Function GetUserJTGD60Data(ByVal Name As String, ByRef d1 As Double, ByRef T1Pos As Double, ByRef T2Pos As Double, ByRef T1Neg As Double, ByRef T2Neg As Double) As Integer

    <System.Runtime.InteropServices.DispId(16)> _
    Function SetUserJTGD60Data(ByVal Name As String, ByVal d1 As Double, ByVal T1Pos As Double, ByVal T2Pos As Double, ByVal T1Neg As Double, ByVal T2Neg As Double) As Integer

    ''' <summary>
    ''' General user form. It returns NumberDistances entries in three parallel arrays, d, TPos and
    ''' TNeg, together with two integer options for the distance that may vary and the temperature
    ''' differences to consider.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(17)> _
    Function GetUserGeneralData(ByVal Name As String, ByRef NumberDistances As Integer, ByRef DistanceThatMayVary As Integer, ByRef TempDifferencesToConsider As Integer, ByRef d() As Double, ByRef TPos() As Double, ByRef TNeg() As Double) As Integer

    ''' <summary>
    ''' Writes the three arrays, with NumberDistances passed ByVal as their entry count. The two
    ''' integer options travel alongside them.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(18)> _
    Function SetUserGeneralData(ByVal Name As String, ByVal NumberDistances As Integer, ByVal DistanceThatMayVary As Integer, ByVal TempDifferencesToConsider As Integer, ByRef d() As Double, ByRef TPos() As Double, ByRef TNeg() As Double) As Integer

End Interface

''' <summary>
''' Named restrainers. GetNameList returns a type code for each name, and each restrainer is
''' described either by a link name or by user-defined properties, through two separate Get/Set
''' pairs.
''' </summary>
<System.Runtime.InteropServices.Guid("7de68474-d9c8-4022-8d5e-e100649d7dca")> _
Public Interface cBMRestrainer

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    ''' <summary>
    ''' Returns MyType parallel to MyName, so index i gives the type of the restrainer named at
    ''' index i. This is the only GetNameList in the file with a second array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal RestrainerToCopy As String) As Integer

    ''' <summary>
    ''' Returns the name of the link used by this restrainer.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetRestrainerLink(ByVal Name As String, ByRef LinkName As String) As Integer

    <System.Runtime.InteropServices.DispId(8)> _
    Function SetRestrainerLink(ByVal Name As String, ByVal LinkName As String) As Integer

    ''' <summary>
    ''' Returns user-defined properties: length, area, E and slack length.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> _
    Function GetRestrainerUser(ByVal Name As String, ByRef Length As Double, ByRef Area As Double, ByRef E As Double, ByRef SlackLength As Double) As Integer

    <System.Runtime.InteropServices.DispId(10)> _
    Function SetRestrainerUser(ByVal Name As String, ByVal Length As Double, ByVal Area As Double, ByVal E As Double, ByVal SlackLength As Double) As Integer

End Interface

''' <summary>
''' Named soil profiles, each made of layers plus an optional half-space. GetGUID exposes an
''' identifier string for a profile, with no setter for it.
''' </summary>
<System.Runtime.InteropServices.Guid("727ed0a3-1ef1-43a2-8c7b-ee2047faa963")> _
Public Interface cBMSoilProfile

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal SoilProfileToCopy As String) As Integer

    ''' <summary>
    ''' Returns NumberLayers layers as four parallel arrays for name, material, thickness and color.
    ''' The half-space flag, half-space material and notes come back as separate scalars.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetSoilProfile(ByVal Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef LayerMaterial() As String, ByRef LayerThickness() As Double, ByRef LayerColor() As Integer, ByRef IncludeHalfSpace As Boolean, ByRef HalfSpaceMaterial As String, ByRef Notes As String) As Integer

    ''' <summary>
    ''' Writes the layer arrays, with NumberLayers passed ByVal as the count. The half-space values
    ''' and notes are passed ByVal as scalars.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function SetSoilProfile(ByVal Name As String, ByVal NumberLayers As Integer, ByRef LayerName() As String, ByRef LayerMaterial() As String, ByRef LayerThickness() As Double, ByRef LayerColor() As Integer, ByVal IncludeHalfSpace As Boolean, ByVal HalfSpaceMaterial As String, ByVal Notes As String) As Integer

    <System.Runtime.InteropServices.DispId(9)> _
    Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer

End Interface

''' <summary>
''' Named splice property definitions, each holding an area ratio and a splice length for the top
''' and for the bottom. cBMSpliceAssign refers to these definitions by name through its
''' SpliceProperty argument.
''' </summary>
<System.Runtime.InteropServices.Guid("cb1201e5-ab21-441d-9d81-c1a894585690")> _
Public Interface cBMSplice

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal SpliceToCopy As String) As Integer

    <System.Runtime.InteropServices.DispId(7)> _
    Function GetSplice(ByVal Name As String, ByRef TopAreaRatio As Double, ByRef TopSpliceLength As Double, ByRef BottomAreaRatio As Double, ByRef BottomSpliceLength As Double) As Integer

    <System.Runtime.InteropServices.DispId(8)> _
    Function SetSplice(ByVal Name As String, ByVal TopAreaRatio As Double, ByVal TopSpliceLength As Double, ByVal BottomAreaRatio As Double, ByVal BottomSpliceLength As Double) As Integer

End Interface

''' <summary>
''' Splice placements on the object given by Name. A splice is found by its span, its distance and a
''' Location code; deleting, moving or editing one needs all three to match. AddNew and Move report
''' problems through a ByRef ErrorMessage string as well as the Integer return.
''' </summary>
<System.Runtime.InteropServices.Guid("73682617-798d-45a0-a34e-f1b80886f036")> _
Public Interface cBMSpliceAssign

    ''' <summary>
    ''' Returns only the span names and distances, in two parallel arrays of NumberSplices entries.
    ''' GetAllSplices adds the location, property and bearing arrays.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function Count(ByVal Name As String, ByRef NumberSplices As Integer, ByRef SpanName() As String, ByRef SpliceDistance() As Double) As Integer

    ''' <summary>
    ''' Places a splice using a property name from cBMSplice and a Bearing string. Any message about
    ''' a failed placement comes back in ErrorMessage.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function AddNew(ByVal Name As String, ByVal SpanName As String, ByVal SpliceDistance As Double, ByVal SpliceProperty As String, ByVal Location As Integer, ByVal Bearing As String, ByRef ErrorMessage As String) As Integer

    ''' <summary>
    ''' Needs the span, the distance and the Location code together. Two splices at the same
    ''' distance can therefore still be told apart by Location.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String, ByVal SpanName As String, ByVal SpliceDistance As Double, ByVal Location As Integer) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function DeleteAll(ByVal Name As String, ByVal SpanName As String) As Integer

    ''' <summary>
    ''' Finds the splice by its span, distance and location, then moves it to NewSpliceDistance
    ''' within the same span. After the call, that new distance is the key for any further access.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function Move(ByVal Name As String, ByVal SpanName As String, ByVal SpliceDistance As Double, ByVal Location As Integer, ByVal NewSpliceDistance As Double, ByRef ErrorMessage As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function GetOneSplice(ByVal Name As String, ByVal SpanName As String, ByVal SpliceDistance As Double, ByVal Location As Integer, ByRef SpliceProperty As String, ByRef Bearing As String) As Integer

    <System.Runtime.InteropServices.DispId(7)> _
    Function SetOneSplice(ByVal Name As String, ByVal SpanName As String, ByVal SpliceDistance As Double, ByVal Location As Integer, ByVal SpliceProperty As String, ByVal Bearing As String) As Integer

    ''' <summary>
    ''' Returns five parallel arrays of NumberSplices entries. Each index gives one splice's full
    ''' key and data, which can be passed back to GetOneSplice or SetOneSplice.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function GetAllSplices(ByVal Name As String, ByRef NumberSplices As Integer, ByRef SpanName() As String, ByRef SpliceDistance() As Double, ByRef Location() As Integer, ByRef SpliceProperty() As String, ByRef Bearing() As String) As Integer

End Interface

''' <summary>
''' Staged construction groups scoped under the object given by Name. Every member takes Name first,
''' followed by the group name. Groups come in three kinds, each with its own AddNew, GetAssigns and
''' SetAssigns: top slab, section and mixed. GetNameList reports each group's type and whether it
''' was program generated.
''' </summary>
<System.Runtime.InteropServices.Guid("be19bdd8-a8fd-4ada-9950-42f597430710")> _
Public Interface cBMStagedConstructionGroup

    ''' <summary>
    ''' Unlike Count() elsewhere in the file, this one takes Name, so the number it returns is
    ''' scoped to that object's groups.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function Count(ByVal Name As String) As Integer

    ''' <summary>
    ''' Returns three arrays parallel to GroupName: an integer GroupType and a Boolean
    ''' ProgramGenerated flag for each group.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByVal Name As String, ByRef NumberGroupNames As Integer, ByRef GroupName() As String, ByRef GroupType() As Integer, ByRef ProgramGenerated() As Boolean) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String, ByVal GroupName As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal GroupName As String, ByVal NewGroupName As String) As Integer

    ''' <summary>
    ''' GroupName is ByRef and can come back changed, as with the AddCopy methods of the other
    ''' interfaces. GroupToCopy names the source group.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function AddCopy(ByVal Name As String, ByRef GroupName As String, ByVal GroupToCopy As String) As Integer

    ''' <summary>
    ''' Returns NumberRanges ranges, each given by a Position code, a start span and distance, and
    ''' an end span and distance, all in parallel arrays. ProgramGenerated is a single flag for the
    ''' whole group, not one per range.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetAssignsTopSlab(ByVal Name As String, ByVal GroupName As String, ByRef NumberRanges As Integer, ByRef Position() As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, ByRef ProgramGenerated As Boolean) As Integer

    <System.Runtime.InteropServices.DispId(7)> _
    Function SetAssignsTopSlab(ByVal Name As String, ByVal GroupName As String, ByVal NumberRanges As Integer, ByRef Position() As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer

    ''' <summary>
    ''' Creates a top-slab group from the same five range arrays that SetAssignsTopSlab takes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function AddNewTopSlab(ByVal Name As String, ByVal GroupName As String, ByVal NumberRanges As Integer, ByRef Position() As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer

    ''' <summary>
    ''' Section ranges have the same start and end arrays as top-slab ranges but no Position array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> _
    Function AddNewSection(ByVal Name As String, ByVal GroupName As String, ByVal NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer

    <System.Runtime.InteropServices.DispId(10)> _
    Function GetAssignsSection(ByVal Name As String, ByVal GroupName As String, ByRef NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, ByRef ProgramGenerated As Boolean) As Integer

    <System.Runtime.InteropServices.DispId(11)> _
    Function SetAssignsSection(ByVal Name As String, ByVal GroupName As String, ByVal NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer

    ''' <summary>
    ''' Uses the section form of the ranges, plus fourteen ByVal Boolean flags that select which
    ''' component kinds belong to the group. GetAssignsMixed and SetAssignsMixed list these flags in
    ''' the same order.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> _
    Function AddNewMixed(ByVal Name As String, ByVal GroupName As String, ByVal NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double,
                         ByVal TopSlab As Boolean, ByVal Girders As Boolean, ByVal BottomSlab As Boolean, ByVal Diaphragms As Boolean, ByVal Hinges As Boolean, ByVal AbutmentBearings As Boolean, ByVal BentColumns As Boolean,
                         ByVal BentCapBeams As Boolean, ByVal BentBearings As Boolean, ByVal Tendons As Boolean, ByVal FoundationFootingAndPileCap As Boolean, ByVal FoundationPiles As Boolean, ByVal ClosurePour As Boolean, ByVal ClosurePourGuide As Boolean) As Integer

    ''' <summary>
    ''' Returns the ranges and the whole-group ProgramGenerated flag like GetAssignsSection,
    ''' followed by the fourteen component flags as ByRef Booleans.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> _
    Function GetAssignsMixed(ByVal Name As String, ByVal GroupName As String, ByRef NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, ByRef ProgramGenerated As Boolean,
                             ByRef TopSlab As Boolean, ByRef Girders As Boolean, ByRef BottomSlab As Boolean, ByRef Diaphragms As Boolean, ByRef Hinges As Boolean, ByRef AbutmentBearings As Boolean, ByRef BentColumns As Boolean,
                             ByRef BentCapBeams As Boolean, ByRef BentBearings As Boolean, ByRef Tendons As Boolean, ByRef FoundationFootingAndPileCap As Boolean, ByRef FoundationPiles As Boolean, ByRef ClosurePour As Boolean, ByRef ClosurePourGuide As Boolean) As Integer

    <System.Runtime.InteropServices.DispId(14)> _
    Function SetAssignsMixed(ByVal Name As String, ByVal GroupName As String, ByVal NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double,
                             ByVal TopSlab As Boolean, ByVal Girders As Boolean, ByVal BottomSlab As Boolean, ByVal Diaphragms As Boolean, ByVal Hinges As Boolean, ByVal AbutmentBearings As Boolean, ByVal BentColumns As Boolean,
                             ByVal BentCapBeams As Boolean, ByVal BentBearings As Boolean, ByVal Tendons As Boolean, ByVal FoundationFootingAndPileCap As Boolean, ByVal FoundationPiles As Boolean, ByVal ClosurePour As Boolean, ByVal ClosurePourGuide As Boolean) As Integer


End Interface

''' <summary>
''' Superelevation for the object given by Name. GetOption reports which form applies, either a
''' constant value or a user table of station and value pairs. Each form has its own Get/Set pair.
''' </summary>
<System.Runtime.InteropServices.Guid("5715b1e7-62be-4838-aa08-0f985191f64d")> _
Public Interface cBMSuperelevationAssign

    ''' <summary>
    ''' Read only: this interface has no method that sets the option.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetOption(ByVal Name As String, ByRef SuperelevationOption As Integer) As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetConstant(ByVal Name As String, ByRef Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function SetConstant(ByVal Name As String, ByVal Value As Double) As Integer

    ''' <summary>
    ''' Returns NumberValues pairs as two parallel arrays, where Value(i) applies at Station(i).
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> _
    Function GetUser(ByVal Name As String, ByRef NumberValues As Integer, ByRef Station() As Double, ByRef Value() As Double) As Integer

    ''' <summary>
    ''' Writes the station table, with NumberValues passed ByVal as the count of pairs.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function SetUser(ByVal Name As String, ByVal NumberValues As Integer, ByRef Station() As Double, ByRef Value() As Double) As Integer

End Interface

''' <summary>
''' Named variation definitions. The usual six name-management members are followed by a Get/Set
''' pair for one variation's segment table.
''' </summary>
<System.Runtime.InteropServices.Guid("12a73656-08c9-4ab9-882f-807b8fba459a")> _
Public Interface cBMVariation

    <System.Runtime.InteropServices.DispId(1)> _
    Function Count() As Integer

    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <System.Runtime.InteropServices.DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    <System.Runtime.InteropServices.DispId(5)> _
    Function AddNew(ByRef Name As String) As Integer

    <System.Runtime.InteropServices.DispId(6)> _
    Function AddCopy(ByRef Name As String, ByVal VariationToCopy As String) As Integer

    ''' <summary>
    ''' Unlike the other table getters in this file, this one has no count argument. The size of the
    ''' table comes only from the four parallel arrays: segment type, distance, dimension change and
    ''' slope.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetVariation(ByVal Name As String,
                        ByRef SegmentType() As Integer,
                        ByRef Distance() As Double,
                        ByRef DimensionChange() As Double,
                        ByRef Slope() As Double) As Integer

    ''' <summary>
    ''' Takes the same four arrays as GetVariation, again with no count argument, so the array
    ''' lengths are the only size information it receives.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function SetVariation(ByVal Name As String,
                        ByRef SegmentType() As Integer,
                        ByRef Distance() As Double,
                        ByRef DimensionChange() As Double,
                        ByRef Slope() As Double) As Integer

End Interface
