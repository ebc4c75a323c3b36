''' <summary>
''' Six wrapper classes each derive from cWrapper(Of T) and implement interface T by forwarding
''' every member to ObjInner with the same arguments in the same order, returning its Integer result
''' unchanged. Each constructor passes the raw inner object and a version number to the base and
''' does nothing else, and no member here reads the version. The implementing members are Private,
''' so callers reach them only through a reference of the interface type. The wrappers hold no state
''' of their own and enforce no call order, so creating, copying, renaming, deleting and the Get/Set
''' pairs all act on whatever the inner object holds. ByRef parameters are forwarded to the inner
''' call, so any value the inner call assigns to them flows back to the caller.
''' </summary>
Friend Class wBMDiaphragm : Inherits cWrapper(Of cBMDiaphragm) : Implements cBMDiaphragm
    ''' <summary>
    ''' Hands objInner and version to cWrapper untouched; objInner is typed Object, so this
    ''' constructor does not check that it offers the members forwarded below.
    ''' </summary>
    Public Sub new(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Although Private, this is callable as cBMDiaphragm.Count through the interface; the count
    ''' comes straight from the inner object and is not cached.
    ''' </summary>
    Private Function Count() As Integer Implements cBMDiaphragm.Count
        Return ObjInner.Count()
    End Function
    ''' <summary>
    ''' NumberNames, MyName and MyType are all outputs; whatever arrays the inner call assigns
    ''' become the caller's, and the wrapper neither allocates them nor checks that both arrays hold
    ''' NumberNames entries.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer Implements cBMDiaphragm.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, MyType)
    End Function
    ''' <summary>
    ''' The name passes through verbatim with no trimming, case folding or existence check, so a
    ''' missing name is handled only by the inner object and surfaces through its returned Integer.
    ''' </summary>
    Private Function Delete(ByVal Name As String) As Integer Implements cBMDiaphragm.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' Both names are Strings matched by position, so swapping Name and Newname in the forwarded
    ''' call would still compile but rename in the opposite direction.
    ''' </summary>
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMDiaphragm.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' Name is ByRef, so a name the inner call writes back reaches the caller; MyType is forwarded
    ''' without any range check.
    ''' </summary>
    Private Function AddNew(ByRef Name As String, ByVal MyType As Integer) As Integer Implements cBMDiaphragm.AddNew
        Return ObjInner.AddNew(Name, MyType)
    End Function
    ''' <summary>
    ''' The source DiaphragmToCopy is ByVal while the new Name is ByRef; both are String, so their
    ''' order in the call is the only thing distinguishing them.
    ''' </summary>
    Private Function AddCopy(ByRef Name As String, ByVal DiaphragmToCopy As String) As Integer Implements cBMDiaphragm.AddCopy
        Return ObjInner.AddCopy(Name, DiaphragmToCopy)
    End Function
    ''' <summary>
    ''' Six arguments in the same order and types as SetSolid, so values read here line up position
    ''' by position with the setter's parameters.
    ''' </summary>
    Private Function GetSolid(ByVal Name As String, ByRef Thickness As Double, ByRef Depth As Double, ByRef UseGirderDepthInstead As Boolean, ByRef Material As String, ByRef UseSlabMaterialInstead As Boolean) As Integer Implements cBMDiaphragm.GetSolid
        Return ObjInner.GetSolid(Name, Thickness, Depth, UseGirderDepthInstead, Material, UseSlabMaterialInstead)
    End Function
    ''' <summary>
    ''' All ByVal and nothing is kept in the wrapper, so the values live only in the inner object
    ''' and a later GetSolid reads them back from there.
    ''' </summary>
    Private Function SetSolid(ByVal Name As String, ByVal Thickness As Double, ByVal Depth As Double, ByVal UseGirderDepthInstead As Boolean, ByVal Material As String, ByVal UseSlabMaterialInstead As Boolean) As Integer Implements cBMDiaphragm.SetSolid
        Return ObjInner.SetSolid(Name, Thickness, Depth, UseGirderDepthInstead, Material, UseSlabMaterialInstead)
    End Function
    ''' <summary>
    ''' Twenty-seven parameters, the twenty-six after Name being ByRef outputs, forwarded purely by
    ''' position; neighbours such as TopChordOrientation and TopChordLocation (both Integer) or
    ''' ConnectionPlateWidth and ConnectionPlateThickness (both Double) share a type, so reordering
    ''' them would compile yet misroute values silently.
    ''' </summary>
    Private Function GetChordAndBrace(ByVal Name As String, ByRef IncludeConnectionPlates As Boolean, ByRef IncludeHorizontalEccentricity As Boolean, ByRef IncludeTopChord As Boolean, ByRef IncludeBrace As Boolean, ByRef IncludeBottomChord As Boolean, ByRef TopChordSection As String, ByRef TopChordOrientation As Integer, ByRef TopChordLocation As Integer, ByRef TopChordIsPinned As Boolean, ByRef BraceType As Integer, ByRef BraceSection As String, ByRef BraceOrientation As Integer, ByRef BraceLocation As Integer, ByRef BraceIsPinned As Boolean, ByRef BottomChordSection As String, ByRef BottomChordOrientation As Integer, ByRef BottomChordLocation As Integer, ByRef BottomChordIsPinned As Boolean, ByRef ConnectionPlateWidth As Double, ByRef ConnectionPlateThickness As Double, ByRef ConnectionPlateMaterial As String, ByRef ConnectionPlateOnBothSidesOfWeb As Boolean, ByRef GussetPlateThickness As Double, ByRef GussetPlateLocation As Integer, ByRef WorkPointElevationChangeTop As Double, ByRef WorkPointElevationChangeBottom As Double) As Integer Implements cBMDiaphragm.GetChordAndBrace
        Return ObjInner.GetChordAndBrace(Name, IncludeConnectionPlates, IncludeHorizontalEccentricity, IncludeTopChord, IncludeBrace, IncludeBottomChord, TopChordSection, TopChordOrientation, TopChordLocation, TopChordIsPinned, BraceType, BraceSection, BraceOrientation, BraceLocation, BraceIsPinned, BottomChordSection, BottomChordOrientation, BottomChordLocation, BottomChordIsPinned, ConnectionPlateWidth, ConnectionPlateThickness, ConnectionPlateMaterial, ConnectionPlateOnBothSidesOfWeb, GussetPlateThickness, GussetPlateLocation, WorkPointElevationChangeTop, WorkPointElevationChangeBottom)
    End Function
    ''' <summary>
    ''' Mirrors GetChordAndBrace argument for argument, all ByVal; adding or removing a field means
    ''' changing both members and the interface together so the two lists stay aligned.
    ''' </summary>
    Private Function SetChordAndBrace(ByVal Name As String, ByVal IncludeConnectionPlates As Boolean, ByVal IncludeHorizontalEccentricity As Boolean, ByVal IncludeTopChord As Boolean, ByVal IncludeBrace As Boolean, ByVal IncludeBottomChord As Boolean, ByVal TopChordSection As String, ByVal TopChordOrientation As Integer, ByVal TopChordLocation As Integer, ByVal TopChordIsPinned As Boolean, ByVal BraceType As Integer, ByVal BraceSection As String, ByVal BraceOrientation As Integer, ByVal BraceLocation As Integer, ByVal BraceIsPinned As Boolean, ByVal BottomChordSection As String, ByVal BottomChordOrientation As Integer, ByVal BottomChordLocation As Integer, ByVal BottomChordIsPinned As Boolean, ByVal ConnectionPlateWidth As Double, ByVal ConnectionPlateThickness As Double, ByVal ConnectionPlateMaterial As String, ByVal ConnectionPlateOnBothSidesOfWeb As Boolean, ByVal GussetPlateThickness As Double, ByVal GussetPlateLocation As Integer, ByVal WorkPointElevationChangeTop As Double, ByVal WorkPointElevationChangeBottom As Double) As Integer Implements cBMDiaphragm.SetChordAndBrace
        Return ObjInner.SetChordAndBrace(Name, IncludeConnectionPlates, IncludeHorizontalEccentricity, IncludeTopChord, IncludeBrace, IncludeBottomChord, TopChordSection, TopChordOrientation, TopChordLocation, TopChordIsPinned, BraceType, BraceSection, BraceOrientation, BraceLocation, BraceIsPinned, BottomChordSection, BottomChordOrientation, BottomChordLocation, BottomChordIsPinned, ConnectionPlateWidth, ConnectionPlateThickness, ConnectionPlateMaterial, ConnectionPlateOnBothSidesOfWeb, GussetPlateThickness, GussetPlateLocation, WorkPointElevationChangeTop, WorkPointElevationChangeBottom)
    End Function
    ''' <summary>
    ''' The connection-plate group (width, thickness, material, both-sides flag) sits at positions
    ''' five to eight here, against twenty to twenty-three in GetChordAndBrace, so argument lists
    ''' cannot be copied between them unchanged.
    ''' </summary>
    Private Function GetSingleBeam(ByVal Name As String, ByRef BeamSection As String, ByRef ElevationChangeTop As Double, ByRef ModelMixed As Boolean, ByRef ConnectionPlateWidth As Double, ByRef ConnectionPlateThickness As Double, ByRef ConnectionPlateMaterial As String, ByRef ConnectionPlateOnBothSidesOfWeb As Boolean) As Integer Implements cBMDiaphragm.GetSingleBeam
        Return ObjInner.GetSingleBeam(Name, BeamSection, ElevationChangeTop, ModelMixed, ConnectionPlateWidth, ConnectionPlateThickness, ConnectionPlateMaterial, ConnectionPlateOnBothSidesOfWeb)
    End Function
    ''' <summary>
    ''' Eight ByVal values in the same order GetSingleBeam returns them, so a read-modify-write
    ''' round trip keeps each value in its slot.
    ''' </summary>
    Private Function SetSingleBeam(ByVal Name As String, ByVal BeamSection As String, ByVal ElevationChangeTop As Double, ByVal ModelMixed As Boolean, ByVal ConnectionPlateWidth As Double, ByVal ConnectionPlateThickness As Double, ByVal ConnectionPlateMaterial As String, ByVal ConnectionPlateOnBothSidesOfWeb As Boolean) As Integer Implements cBMDiaphragm.SetSingleBeam
        Return ObjInner.SetSingleBeam(Name, BeamSection, ElevationChangeTop, ModelMixed, ConnectionPlateWidth, ConnectionPlateThickness, ConnectionPlateMaterial, ConnectionPlateOnBothSidesOfWeb)
    End Function
    ''' <summary>
    ''' Material comes directly after Name here, whereas GetSolid lists it after the dimensions and
    ''' flags; keep this in mind when reusing argument lists across members.
    ''' </summary>
    Private Function GetSteelPlate(ByVal Name As String, ByRef Material As String, ByRef WebThickness As Double, ByRef TopFlangeWidth As Double, ByRef TopFlangeThickness As Double) As Integer Implements cBMDiaphragm.GetSteelPlate
        Return ObjInner.GetSteelPlate(Name, Material, WebThickness, TopFlangeWidth, TopFlangeThickness)
    End Function
    ''' <summary>
    ''' All five values are ByVal and follow the GetSteelPlate order exactly.
    ''' </summary>
    Private Function SetSteelPlate(ByVal Name As String, ByVal Material As String, ByVal WebThickness As Double, ByVal TopFlangeWidth As Double, ByVal TopFlangeThickness As Double) As Integer Implements cBMDiaphragm.SetSteelPlate
        Return ObjInner.SetSteelPlate(Name, Material, WebThickness, TopFlangeWidth, TopFlangeThickness)
    End Function
    ''' <summary>
    ''' Same shape as GetSolid with ConnectionType inserted between Thickness and Depth and
    ''' TransverseExtension appended, so every argument from Depth on sits one position later than
    ''' in GetSolid.
    ''' </summary>
    Private Function GetClosurePour(ByVal Name As String, ByRef Thickness As Double, ByRef ConnectionType As Integer, ByRef Depth As Double, ByRef UseGirderDepthInstead As Boolean, ByRef Material As String, ByRef UseSlabMaterialInstead As Boolean, ByRef TransverseExtension As Double) As Integer Implements cBMDiaphragm.GetClosurePour
        Return ObjInner.GetClosurePour(Name, Thickness, ConnectionType, Depth, UseGirderDepthInstead, Material, UseSlabMaterialInstead, TransverseExtension)
    End Function
    ''' <summary>
    ''' ConnectionType is an Integer forwarded without validation; which values are accepted is
    ''' decided by the inner object.
    ''' </summary>
    Private Function SetClosurePour(ByVal Name As String, ByVal Thickness As Double, ByVal ConnectionType As Integer, ByVal Depth As Double, ByVal UseGirderDepthInstead As Boolean, ByVal Material As String, ByVal UseSlabMaterialInstead As Boolean, ByVal TransverseExtension As Double) As Integer Implements cBMDiaphragm.SetClosurePour
        Return ObjInner.SetClosurePour(Name, Thickness, ConnectionType, Depth, UseGirderDepthInstead, Material, UseSlabMaterialInstead, TransverseExtension)
    End Function
End Class
''' <summary>
''' Same forwarding pattern for foundation springs; AddNew here takes only Name, whereas the
''' diaphragm version also takes a type code.
''' </summary>
Friend Class wBMFoundationSpring : Inherits cWrapper(Of cBMFoundationSpring) : Implements cBMFoundationSpring
    Public Sub new(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function Count() As Integer Implements cBMFoundationSpring.Count
        Return ObjInner.Count()
    End Function
    ''' <summary>
    ''' Like the diaphragm list, this returns a type array alongside the names, so three outputs
    ''' flow back through ByRef.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer Implements cBMFoundationSpring.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, MyType)
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cBMFoundationSpring.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMFoundationSpring.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMFoundationSpring.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' The new Name is ByRef, while the spring being copied is named by FoundationSpringToCopy and
    ''' passed ByVal.
    ''' </summary>
    Private Function AddCopy(ByRef Name As String, ByVal FoundationSpringToCopy As String) As Integer Implements cBMFoundationSpring.AddCopy
        Return ObjInner.AddCopy(Name, FoundationSpringToCopy)
    End Function
    ''' <summary>
    ''' LinkName is an output here; SetFoundationSpringLink takes the same value ByVal, so the pair
    ''' lets a caller read, change and store the linked name.
    ''' </summary>
    Private Function GetFoundationSpringLink(ByVal Name As String, ByRef LinkName As String) As Integer Implements cBMFoundationSpring.GetFoundationSpringLink
        Return ObjInner.GetFoundationSpringLink(Name, LinkName)
    End Function
    Private Function SetFoundationSpringLink(ByVal Name As String, ByVal LinkName As String) As Integer Implements cBMFoundationSpring.SetFoundationSpringLink
        Return ObjInner.SetFoundationSpringLink(Name, LinkName)
    End Function
    ''' <summary>
    ''' ReleaseType and Stiffness are arrays returned ByRef together with two scalar outputs; the
    ''' wrapper does not compare the two array lengths.
    ''' </summary>
    Private Function GetFoundationSpringUser(ByVal Name As String, ByRef ReleaseType() As Integer, ByRef Stiffness() As Double, ByRef LengthForLineSpring As Double, ByRef AreaForAreaSpring As Double) As Integer Implements cBMFoundationSpring.GetFoundationSpringUser
        Return ObjInner.GetFoundationSpringUser(Name, ReleaseType, Stiffness, LengthForLineSpring, AreaForAreaSpring)
    End Function
    ''' <summary>
    ''' Although a setter, it takes ReleaseType and Stiffness ByRef, so if the inner call assigns to
    ''' them the caller's variables change too; the two scalars are ByVal.
    ''' </summary>
    Private Function SetFoundationSpringUser(ByVal Name As String, ByRef ReleaseType() As Integer, ByRef Stiffness() As Double, ByVal LengthForLineSpring As Double, ByVal AreaForAreaSpring As Double) As Integer Implements cBMFoundationSpring.SetFoundationSpringUser
        Return ObjInner.SetFoundationSpringUser(Name, ReleaseType, Stiffness, LengthForLineSpring, AreaForAreaSpring)
    End Function
    ''' <summary>
    ''' Sets one degree of freedom selected by DOF with all values ByVal; DOF is forwarded
    ''' unchecked, so an out-of-range index is left to the inner object.
    ''' </summary>
    Private Function SetFoundationSpringUserOneDOF(ByVal Name As String, ByVal DOF As Integer, ByVal ReleaseType As Integer, ByVal Stiffness As Double) As Integer Implements cBMFoundationSpring.SetFoundationSpringUserOneDOF
        Return ObjInner.SetFoundationSpringUserOneDOF(Name, DOF, ReleaseType, Stiffness)
    End Function
End Class
''' <summary>
''' Restrainer wrapper following the same pattern, with a two-member Link pair and a two-member User
''' pair for its data.
''' </summary>
Friend Class wBMRestrainer : Inherits cWrapper(Of cBMRestrainer) : Implements cBMRestrainer
    Public Sub new(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function Count() As Integer Implements cBMRestrainer.Count
        Return ObjInner.Count()
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer Implements cBMRestrainer.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, MyType)
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cBMRestrainer.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMRestrainer.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMRestrainer.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    Private Function AddCopy(ByRef Name As String, ByVal RestrainerToCopy As String) As Integer Implements cBMRestrainer.AddCopy
        Return ObjInner.AddCopy(Name, RestrainerToCopy)
    End Function
    ''' <summary>
    ''' LinkName is written back through ByRef; the matching setter takes it ByVal.
    ''' </summary>
    Private Function GetRestrainerLink(ByVal Name As String, ByRef LinkName As String) As Integer Implements cBMRestrainer.GetRestrainerLink
        Return ObjInner.GetRestrainerLink(Name, LinkName)
    End Function
    Private Function SetRestrainerLink(ByVal Name As String, ByVal LinkName As String) As Integer Implements cBMRestrainer.SetRestrainerLink
        Return ObjInner.SetRestrainerLink(Name, LinkName)
    End Function
    ''' <summary>
    ''' Length, Area, E and SlackLength are all Double outputs, so their order in the forwarded call
    ''' is the only thing keeping them apart.
    ''' </summary>
    Private Function GetRestrainerUser(ByVal Name As String, ByRef Length As Double, ByRef Area As Double, ByRef E As Double, ByRef SlackLength As Double) As Integer Implements cBMRestrainer.GetRestrainerUser
        Return ObjInner.GetRestrainerUser(Name, Length, Area, E, SlackLength)
    End Function
    ''' <summary>
    ''' Same four Doubles in the same order as GetRestrainerUser, all ByVal.
    ''' </summary>
    Private Function SetRestrainerUser(ByVal Name As String, ByVal Length As Double, ByVal Area As Double, ByVal E As Double, ByVal SlackLength As Double) As Integer Implements cBMRestrainer.SetRestrainerUser
        Return ObjInner.SetRestrainerUser(Name, Length, Area, E, SlackLength)
    End Function
End Class
''' <summary>
''' Soil-profile wrapper; its GetNameList has no type array, and GetGUID appears only in this class.
''' </summary>
Friend Class wBMSoilProfile : Inherits cWrapper(Of cBMSoilProfile) : Implements cBMSoilProfile
    Public Sub new(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function Count() As Integer Implements cBMSoilProfile.Count
        Return ObjInner.Count()
    End Function
    ''' <summary>
    ''' Only names come back here, so code written against the three-argument lists of diaphragms or
    ''' springs will not fit this signature.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMSoilProfile.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cBMSoilProfile.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMSoilProfile.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMSoilProfile.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    Private Function AddCopy(ByRef Name As String, ByVal SoilProfileToCopy As String) As Integer Implements cBMSoilProfile.AddCopy
        Return ObjInner.AddCopy(Name, SoilProfileToCopy)
    End Function
    ''' <summary>
    ''' NumberLayers is returned with four per-layer arrays plus half-space fields and notes; the
    ''' wrapper never compares NumberLayers with the array lengths, so if it came back as 3 while an
    ''' array held 2 entries the mismatch would pass through unchanged.
    ''' </summary>
    Private Function GetSoilProfile(ByVal Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef LayerMaterial() As String, ByRef LayerThickness() As Double, ByRef LayerColor() As Integer, ByRef IncludeHalfSpace As Boolean, ByRef HalfSpaceMaterial As String, ByRef Notes As String) As Integer Implements cBMSoilProfile.GetSoilProfile
        Return ObjInner.GetSoilProfile(Name, NumberLayers, LayerName, LayerMaterial, LayerThickness, LayerColor, IncludeHalfSpace, HalfSpaceMaterial, Notes)
    End Function
    ''' <summary>
    ''' NumberLayers and the scalars are ByVal while the four arrays stay ByRef; nothing here
    ''' derives the count from the arrays, so the caller supplies it and must keep it consistent
    ''' with them.
    ''' </summary>
    Private Function SetSoilProfile(ByVal Name As String, ByVal NumberLayers As Integer, ByRef LayerName() As String, ByRef LayerMaterial() As String, ByRef LayerThickness() As Double, ByRef LayerColor() As Integer, ByVal IncludeHalfSpace As Boolean, ByVal HalfSpaceMaterial As String, ByVal Notes As String) As Integer Implements cBMSoilProfile.SetSoilProfile
        Return ObjInner.SetSoilProfile(Name, NumberLayers, LayerName, LayerMaterial, LayerThickness, LayerColor, IncludeHalfSpace, HalfSpaceMaterial, Notes)
    End Function
    ''' <summary>
    ''' Read-only through this wrapper: the class has no matching setter, so the GUID can be
    ''' obtained but not assigned here.
    ''' </summary>
    Private Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements cBMSoilProfile.GetGUID
        Return ObjInner.GetGUID(Name, GUID)
    End Function
End Class
''' <summary>
''' Splice wrapper; its name list, like the soil-profile one, carries names only.
''' </summary>
Friend Class wBMSplice : Inherits cWrapper(Of cBMSplice) : Implements cBMSplice
    Public Sub new(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function Count() As Integer Implements cBMSplice.Count
        Return ObjInner.Count()
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMSplice.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cBMSplice.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMSplice.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMSplice.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    Private Function AddCopy(ByRef Name As String, ByVal SpliceToCopy As String) As Integer Implements cBMSplice.AddCopy
        Return ObjInner.AddCopy(Name, SpliceToCopy)
    End Function
    ''' <summary>
    ''' Top and bottom each receive an area ratio and a splice length, all Double; the top pair
    ''' precedes the bottom pair in both this getter and SetSplice.
    ''' </summary>
    Private Function GetSplice(ByVal Name As String, ByRef TopAreaRatio As Double, ByRef TopSpliceLength As Double, ByRef BottomAreaRatio As Double, ByRef BottomSpliceLength As Double) As Integer Implements cBMSplice.GetSplice
        Return ObjInner.GetSplice(Name, TopAreaRatio, TopSpliceLength, BottomAreaRatio, BottomSpliceLength)
    End Function
    ''' <summary>
    ''' Four ByVal Doubles in the GetSplice order, forwarded without range checks on ratio or
    ''' length.
    ''' </summary>
    Private Function SetSplice(ByVal Name As String, ByVal TopAreaRatio As Double, ByVal TopSpliceLength As Double, ByVal BottomAreaRatio As Double, ByVal BottomSpliceLength As Double) As Integer Implements cBMSplice.SetSplice
        Return ObjInner.SetSplice(Name, TopAreaRatio, TopSpliceLength, BottomAreaRatio, BottomSpliceLength)
    End Function
End Class
''' <summary>
''' Variation wrapper; its data travels as arrays in both directions.
''' </summary>
Friend Class wBMVariation : Inherits cWrapper(Of cBMVariation) : Implements cBMVariation
    Public Sub new(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function Count() As Integer Implements cBMVariation.Count
        Return ObjInner.Count()
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMVariation.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cBMVariation.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMVariation.ChangeName
        Return ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function AddNew(ByRef Name As String) As Integer Implements cBMVariation.AddNew
        Return ObjInner.AddNew(Name)
    End Function
    Private Function AddCopy(ByRef Name As String, ByVal VariationToCopy As String) As Integer Implements cBMVariation.AddCopy
        Return ObjInner.AddCopy(Name, VariationToCopy)
    End Function
    ''' <summary>
    ''' Four arrays with no accompanying count argument, unlike GetSoilProfile, so the array lengths
    ''' are the only size information crossing this wrapper.
    ''' </summary>
    Private Function GetVariation(ByVal Name As String, ByRef SegmentType() As Integer, ByRef Distance() As Double, ByRef DimensionChange() As Double, ByRef Slope() As Double) As Integer Implements cBMVariation.GetVariation
        Return ObjInner.GetVariation(Name, SegmentType, Distance, DimensionChange, Slope)
    End Function
    ''' <summary>
    ''' Arrays go ByRef even for the setter, as in SetFoundationSpringUser and SetSoilProfile, so
    ''' any reassignment made by the inner call is visible to the caller.
    ''' </summary>
    Private Function SetVariation(ByVal Name As String, ByRef SegmentType() As Integer, ByRef Distance() As Double, ByRef DimensionChange() As Double, ByRef Slope() As Double) As Integer Implements cBMVariation.SetVariation
        Return ObjInner.SetVariation(Name, SegmentType, Distance, DimensionChange, Slope)
    End Function
End Class
