''' <summary>
''' Seven classes adapt an inner object to bridge-section interfaces: each inherits cWrapper of an
''' interface, implements that same interface, and answers each member by calling the member of the
''' same name on ObjInner with the same arguments in the same order. Set calls hand their string
''' values inward. Get calls hand ByRef strings or string arrays inward for the inner call to fill.
''' The Integer each inner call returns comes back unchanged. The classes share no state with one
''' another, and their members are Private, so callers reach them only through an interface
''' reference.
''' </summary>
Friend Class wBMVariationAssignConcreteBoxGirderSloped
    Inherits cWrapper(Of cBMVariationAssignConcreteBoxGirderSloped)
    Implements cBMVariationAssignConcreteBoxGirderSloped

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Takes the inner object typed as Object together with a version number. This class reads
    ''' neither one itself and hands both to the cWrapper constructor unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        ' Runs the base constructor first. Every forwarding member below depends on ObjInner,
        ' which comes from cWrapper, not from this class.
        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String, _
ByRef TotalDepth As String, _
ByRef LeftExteriorGirderBottomOffset As String, _
ByRef RightExteriorGirderBottomOffset As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.GetGeneralData

        ' Name and SpanName are passed inward by value. The four ByRef strings are handed on in
        ' the order width, depth, left offset, right offset, so any value the inner call puts in
        ' them is what the caller sees. The Integer is returned by assigning to the function name,
        ' with no check or translation in between.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth, LeftExteriorGirderBottomOffset, RightExteriorGirderBottomOffset)

    End Function
    ''' <summary>
    ''' Setter counterpart of the general data getter, with the same four values in the same
    ''' positions. No parsing happens here: dimensions stay strings throughout, so a value like
    ''' "2.5" reaches the inner object exactly as the caller wrote it.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String, _
TotalDepth As String, _
LeftExteriorGirderBottomOffset As String, _
RightExteriorGirderBottomOffset As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth, LeftExteriorGirderBottomOffset, RightExteriorGirderBottomOffset)

    End Function
    ''' <summary>
    ''' Four ByRef thickness strings are handed over in the order top slab, bottom slab, exterior
    ''' girder, interior girder. The call is positional and every argument is a String, so a swapped
    ''' pair would still compile and would return values in the wrong variables.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData( _
Name As String, _
SpanName As String, _
ByRef TopSlabThickness As String, _
ByRef BottomSlabThickness As String, _
ByRef ExteriorGirderThickness As String, _
ByRef InteriorGirderThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.GetSlabAndGirderThicknessData

        GetSlabAndGirderThicknessData = ObjInner.GetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)

    End Function
    ''' <summary>
    ''' Uses the same argument order as the thickness getter above. A caller that reads with the
    ''' getter and writes back with this setter keeps each value in its slot only if both lists stay
    ''' aligned.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData( _
Name As String, _
SpanName As String, _
TopSlabThickness As String, _
BottomSlabThickness As String, _
ExteriorGirderThickness As String, _
InteriorGirderThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.SetSlabAndGirderThicknessData

        SetSlabAndGirderThicknessData = ObjInner.SetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)

    End Function
    ''' <summary>
    ''' Passes eight ByRef strings positionally. This interface carries eight here, the sloped Max
    ''' class seven, the tee beam four, and the flat slab and precast classes two, so the count
    ''' belongs to each interface and cannot be shared between classes.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String, _
ByRef F5 As String, _
ByRef F6 As String, _
ByRef F7 As String, _
ByRef F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.GetFilletHorizontalDimensions

        GetFilletHorizontalDimensions = ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Hands the eight horizontal values inward in the order received. Reordering them here would
    ''' silently move each value to a neighbouring slot, because all eight share one type and the
    ''' compiler cannot catch a swap.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String, _
F5 As String, _
F6 As String, _
F7 As String, _
F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.SetFilletHorizontalDimensions

        SetFilletHorizontalDimensions = ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Follows the same eight-output pattern as the horizontal getter but calls the vertical member
    ''' of the inner object. The two signatures are identical, so calling the wrong one would still
    ''' compile.
    ''' </summary>
    Private Function GetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String, _
ByRef F5 As String, _
ByRef F6 As String, _
ByRef F7 As String, _
ByRef F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.GetFilletVerticalDimensions

        GetFilletVerticalDimensions = ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Sends the eight vertical strings inward. Like every setter in these classes, it adds no
    ''' validation, so any range or consistency rule lives on the inner side.
    ''' </summary>
    Private Function SetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String, _
F5 As String, _
F6 As String, _
F7 As String, _
F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.SetFilletVerticalDimensions

        SetFilletVerticalDimensions = ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Left overhang getter with two ByRef outputs, overhang length first and outer thickness
    ''' second.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Stores the left overhang pair through the inner object, in the same order the getter returns
    ''' it.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right-hand counterpart of the left overhang getter, with the same two outputs in the same
    ''' order, routed to the right member.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Writes the right overhang pair. Calling the left setter instead would still compile, because
    ''' the signatures match.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSloped.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
End Class
''' <summary>
''' Follows the same forwarding pattern over a narrower interface. General data carries one exterior
''' bay width instead of two bottom offsets, and each fillet list holds seven strings instead of
''' eight.
''' </summary>
Friend Class wBMVariationAssignConcreteBoxGirderSlopedMax
    Inherits cWrapper(Of cBMVariationAssignConcreteBoxGirderSlopedMax)
    Implements cBMVariationAssignConcreteBoxGirderSlopedMax

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Built the same way as the sibling classes: the inner object and the version go straight to
    ''' cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        ' Must stay the first statement, since the base constructor is what makes ObjInner
        ' available to the members below.
        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String, _
ByRef TotalDepth As String, _
ByRef ExteriorBayWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.GetGeneralData

        ' Returns three outputs, total width, total depth and exterior bay width, where the sloped
        ' class returns four. Each call's shape follows this class's own interface, not its
        ' neighbours'.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth, ExteriorBayWidth)

    End Function
    ''' <summary>
    ''' Writes the three general values by value, in the same order the getter returns them.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String, _
TotalDepth As String, _
ExteriorBayWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth, ExteriorBayWidth)

    End Function
    ''' <summary>
    ''' Thickness getter with the same four outputs and order as the sloped class, so code reading
    ''' thicknesses can move between the two interfaces unchanged.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData( _
Name As String, _
SpanName As String, _
ByRef TopSlabThickness As String, _
ByRef BottomSlabThickness As String, _
ByRef ExteriorGirderThickness As String, _
ByRef InteriorGirderThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.GetSlabAndGirderThicknessData

        GetSlabAndGirderThicknessData = ObjInner.GetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)

    End Function
    ''' <summary>
    ''' Setter for the four thicknesses, forwarded positionally with no conversion.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData( _
Name As String, _
SpanName As String, _
TopSlabThickness As String, _
BottomSlabThickness As String, _
ExteriorGirderThickness As String, _
InteriorGirderThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.SetSlabAndGirderThicknessData

        SetSlabAndGirderThicknessData = ObjInner.SetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)

    End Function
    ''' <summary>
    ''' Passes seven ByRef outputs, one fewer than the sloped and vertical box girder classes. Code
    ''' moved between these interfaces must change its argument count for this call.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String, _
ByRef F5 As String, _
ByRef F6 As String, _
ByRef F7 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.GetFilletHorizontalDimensions

        GetFilletHorizontalDimensions = ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7)

    End Function
    ''' <summary>
    ''' Writes seven horizontal values. Passing eight, as the neighbouring classes accept, would not
    ''' match this interface member.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String, _
F5 As String, _
F6 As String, _
F7 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.SetFilletHorizontalDimensions

        SetFilletHorizontalDimensions = ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7)

    End Function
    ''' <summary>
    ''' Vertical getter with seven ByRef outputs, matching the horizontal list in length.
    ''' </summary>
    Private Function GetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String, _
ByRef F5 As String, _
ByRef F6 As String, _
ByRef F7 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.GetFilletVerticalDimensions

        GetFilletVerticalDimensions = ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7)

    End Function
    ''' <summary>
    ''' Sends the seven vertical values inward unchanged and returns the inner Integer as is.
    ''' </summary>
    Private Function SetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String, _
F5 As String, _
F6 As String, _
F7 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.SetFilletVerticalDimensions

        SetFilletVerticalDimensions = ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7)

    End Function
    ''' <summary>
    ''' Overhang members here keep the two-value shape, length then outer thickness, that most
    ''' classes in this file share.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Writes the left overhang pair by value.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Reads the right overhang pair through ByRef outputs.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Writes the right overhang pair. No other state in this instance changes.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderSlopedMax.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
End Class
''' <summary>
''' Offers the box girder member set with a reduced general call that holds only width and depth,
''' while keeping eight values in each fillet list.
''' </summary>
Friend Class wBMVariationAssignConcreteBoxGirderVertical
    Inherits cWrapper(Of cBMVariationAssignConcreteBoxGirderVertical)
    Implements cBMVariationAssignConcreteBoxGirderVertical

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Same construction as the other classes: both arguments are passed to cWrapper unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String, _
ByRef TotalDepth As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.GetGeneralData

        ' Returns only two general outputs, total width and total depth. The sloped classes add
        ' offsets or a bay width to this same call.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth)

    End Function
    ''' <summary>
    ''' Writes width and depth by value.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String, _
TotalDepth As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth)

    End Function
    ''' <summary>
    ''' Same four thickness outputs and order as both sloped classes.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData( _
Name As String, _
SpanName As String, _
ByRef TopSlabThickness As String, _
ByRef BottomSlabThickness As String, _
ByRef ExteriorGirderThickness As String, _
ByRef InteriorGirderThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.GetSlabAndGirderThicknessData

        GetSlabAndGirderThicknessData = ObjInner.GetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)

    End Function
    ''' <summary>
    ''' Forwards the four thickness strings in the order the getter returns them.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData( _
Name As String, _
SpanName As String, _
TopSlabThickness As String, _
BottomSlabThickness As String, _
ExteriorGirderThickness As String, _
InteriorGirderThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.SetSlabAndGirderThicknessData

        SetSlabAndGirderThicknessData = ObjInner.SetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)

    End Function
    ''' <summary>
    ''' Uses eight ByRef horizontal outputs, the same count as the first sloped class, so argument
    ''' lists written for that interface fit this call as well.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String, _
ByRef F5 As String, _
ByRef F6 As String, _
ByRef F7 As String, _
ByRef F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.GetFilletHorizontalDimensions

        GetFilletHorizontalDimensions = ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Writes eight horizontal values positionally.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String, _
F5 As String, _
F6 As String, _
F7 As String, _
F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.SetFilletHorizontalDimensions

        SetFilletHorizontalDimensions = ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Vertical getter with eight ByRef outputs. Its signature matches the horizontal one, so only
    ''' the member name keeps the two apart.
    ''' </summary>
    Private Function GetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String, _
ByRef F5 As String, _
ByRef F6 As String, _
ByRef F7 As String, _
ByRef F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.GetFilletVerticalDimensions

        GetFilletVerticalDimensions = ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Writes eight vertical values and returns the inner Integer.
    ''' </summary>
    Private Function SetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String, _
F5 As String, _
F6 As String, _
F7 As String, _
F8 As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.SetFilletVerticalDimensions

        SetFilletVerticalDimensions = ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8)

    End Function
    ''' <summary>
    ''' Left overhang getter, two outputs.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Left overhang setter, two inputs, same order as the getter.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang getter, two outputs.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang setter. It is the last member of this class.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteBoxGirderVertical.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
End Class
''' <summary>
''' Has the smallest member set of the box and slab classes: general data, two horizontal fillet
''' values, and the two overhangs. It has no thickness or vertical fillet members at all.
''' </summary>
Friend Class wBMVariationAssignConcreteFlatSlab
    Inherits cWrapper(Of cBMVariationAssignConcreteFlatSlab)
    Implements cBMVariationAssignConcreteFlatSlab

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Passes the inner object and version to cWrapper with no other setup.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String, _
ByRef TotalDepth As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.GetGeneralData

        ' Returns two general outputs, width and depth, in that order.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth)

    End Function
    ''' <summary>
    ''' Writes width and depth by value.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String, _
TotalDepth As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth)

    End Function
    ''' <summary>
    ''' Passes only two ByRef outputs. Code written for the eight-value box girder calls cannot be
    ''' reused here without trimming its argument list.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.GetFilletHorizontalDimensions

        GetFilletHorizontalDimensions = ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2)

    End Function
    ''' <summary>
    ''' Writes the two horizontal values. No vertical counterpart exists in this interface.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.SetFilletHorizontalDimensions

        SetFilletHorizontalDimensions = ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2)

    End Function
    ''' <summary>
    ''' Left overhang getter, two outputs, length then thickness.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Left overhang setter, two inputs.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang getter, two outputs.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang setter, forwarded unchanged.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteFlatSlab.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
End Class
''' <summary>
''' Describes the section through spacing arrays and separate exterior and interior girder data
''' instead of fillet lists. This class has no fillet members.
''' </summary>
Friend Class wBMVariationAssignConcreteSolidGirder
    Inherits cWrapper(Of cBMVariationAssignConcreteSolidGirder)
    Implements cBMVariationAssignConcreteSolidGirder

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Same construction as its siblings; nothing beyond the base call runs.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetGeneralData

        ' Returns a single general output, total width. Depth is not part of this call and instead
        ' appears per girder in the girder data members.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth)

    End Function
    ''' <summary>
    ''' Writes the one width value by value.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth)

    End Function
    ''' <summary>
    ''' The spacing list travels as a whole String array. Its length is not fixed by this signature,
    ''' so a caller should read the array's bounds rather than assume a count.
    ''' </summary>
    Private Function GetGirderSpacingData( _
Name As String, _
SpanName As String, _
ByRef Spacing() As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetGirderSpacingData

        ' Because the parameter is ByRef, an array the inner call assigns to it replaces the
        ' caller's reference. A new array, not only changed elements, can reach the caller.
        GetGirderSpacingData = ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)

    End Function
    ''' <summary>
    ''' The setter also takes the array ByRef. Implements requires ByRef and ByVal to match the
    ''' interface, so changing this modifier means changing the interface too.
    ''' </summary>
    Private Function SetGirderSpacingData( _
Name As String, _
SpanName As String, _
ByRef Spacing() As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetGirderSpacingData

        ' The array reference is passed inward as received. No copy is made in this method, so the
        ' inner object sees the caller's own array.
        SetGirderSpacingData = ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)

    End Function
    ''' <summary>
    ''' Returns one ByRef slab thickness string. Unlike the precast class, this call has no haunch
    ''' array.
    ''' </summary>
    Private Function GetSlabThicknessData( _
Name As String, _
SpanName As String, _
ByRef SlabThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetSlabThicknessData

        GetSlabThicknessData = ObjInner.GetSlabThicknessData(Name, SpanName, SlabThickness)

    End Function
    ''' <summary>
    ''' Writes the single slab thickness by value.
    ''' </summary>
    Private Function SetSlabThicknessData( _
Name As String, _
SpanName As String, _
SlabThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetSlabThicknessData

        SetSlabThicknessData = ObjInner.SetSlabThicknessData(Name, SpanName, SlabThickness)

    End Function
    ''' <summary>
    ''' Returns three exterior girder outputs in the order depth, top width, bottom width.
    ''' </summary>
    Private Function GetExteriorGirderData( _
Name As String, _
SpanName As String, _
ByRef GirderDepth As String, _
ByRef TopWidth As String, _
ByRef BottomWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetExteriorGirderData

        GetExteriorGirderData = ObjInner.GetExteriorGirderData(Name, SpanName, GirderDepth, TopWidth, BottomWidth)

    End Function
    ''' <summary>
    ''' Writes the exterior girder trio in the same order as the getter.
    ''' </summary>
    Private Function SetExteriorGirderData( _
Name As String, _
SpanName As String, _
GirderDepth As String, _
TopWidth As String, _
BottomWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetExteriorGirderData

        SetExteriorGirderData = ObjInner.SetExteriorGirderData(Name, SpanName, GirderDepth, TopWidth, BottomWidth)

    End Function
    ''' <summary>
    ''' Returns interior girder data with the same three-value layout as the exterior member but
    ''' through a separate inner member, so the two sets of girders stay independent.
    ''' </summary>
    Private Function GetInteriorGirderData( _
Name As String, _
SpanName As String, _
ByRef GirderDepth As String, _
ByRef TopWidth As String, _
ByRef BottomWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetInteriorGirderData

        GetInteriorGirderData = ObjInner.GetInteriorGirderData(Name, SpanName, GirderDepth, TopWidth, BottomWidth)

    End Function
    ''' <summary>
    ''' Writes the interior trio. The exterior values are not touched by this call.
    ''' </summary>
    Private Function SetInteriorGirderData( _
Name As String, _
SpanName As String, _
GirderDepth As String, _
TopWidth As String, _
BottomWidth As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetInteriorGirderData

        SetInteriorGirderData = ObjInner.SetInteriorGirderData(Name, SpanName, GirderDepth, TopWidth, BottomWidth)

    End Function
    ''' <summary>
    ''' Left overhang getter, two outputs.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Left overhang setter, two inputs.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang getter, two outputs.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang setter, forwarded unchanged.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteSolidGirder.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
End Class
''' <summary>
''' Pairs a four-value fillet list with girder data that describes a flare through four strings:
''' depth above flare, flare depth, thickness above and thickness below.
''' </summary>
Friend Class wBMVariationAssignConcreteTeeBeam
    Inherits cWrapper(Of cBMVariationAssignConcreteTeeBeam)
    Implements cBMVariationAssignConcreteTeeBeam

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Hands the inner object and version to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String, _
ByRef TotalDepth As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetGeneralData

        ' Returns two general outputs, width and depth.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth)

    End Function
    ''' <summary>
    ''' Writes width and depth by value.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String, _
TotalDepth As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth)

    End Function
    ''' <summary>
    ''' Returns one slab thickness string through a ByRef output.
    ''' </summary>
    Private Function GetSlabThicknessData( _
Name As String, _
SpanName As String, _
ByRef SlabThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetSlabThicknessData

        GetSlabThicknessData = ObjInner.GetSlabThicknessData(Name, SpanName, SlabThickness)

    End Function
    ''' <summary>
    ''' Writes the slab thickness by value.
    ''' </summary>
    Private Function SetSlabThicknessData( _
Name As String, _
SpanName As String, _
SlabThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetSlabThicknessData

        SetSlabThicknessData = ObjInner.SetSlabThicknessData(Name, SpanName, SlabThickness)

    End Function
    ''' <summary>
    ''' Passes four ByRef horizontal outputs, half the box girder count.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetFilletHorizontalDimensions

        GetFilletHorizontalDimensions = ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4)

    End Function
    ''' <summary>
    ''' Writes four horizontal values positionally.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetFilletHorizontalDimensions

        SetFilletHorizontalDimensions = ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4)

    End Function
    ''' <summary>
    ''' Vertical getter with four outputs, matching the horizontal list in length and in signature.
    ''' </summary>
    Private Function GetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String, _
ByRef F3 As String, _
ByRef F4 As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetFilletVerticalDimensions

        GetFilletVerticalDimensions = ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4)

    End Function
    ''' <summary>
    ''' Writes four vertical values.
    ''' </summary>
    Private Function SetFilletVerticalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String, _
F3 As String, _
F4 As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetFilletVerticalDimensions

        SetFilletVerticalDimensions = ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4)

    End Function
    ''' <summary>
    ''' Returns four exterior girder outputs in flare order: depth above, flare depth, thickness
    ''' above, thickness below. Both depths come before both thicknesses.
    ''' </summary>
    Private Function GetExteriorGirderData( _
Name As String, _
SpanName As String, _
ByRef DepthAboveFlare As String, _
ByRef FlareDepth As String, _
ByRef ThicknessAboveFlare As String, _
ByRef ThicknessBelowFlare As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetExteriorGirderData

        GetExteriorGirderData = ObjInner.GetExteriorGirderData(Name, SpanName, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)

    End Function
    ''' <summary>
    ''' Writes the exterior flare values in the getter's order. Mixing up a depth with a thickness
    ''' would compile, because all four are strings.
    ''' </summary>
    Private Function SetExteriorGirderData( _
Name As String, _
SpanName As String, _
DepthAboveFlare As String, _
FlareDepth As String, _
ThicknessAboveFlare As String, _
ThicknessBelowFlare As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetExteriorGirderData

        SetExteriorGirderData = ObjInner.SetExteriorGirderData(Name, SpanName, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)

    End Function
    ''' <summary>
    ''' Interior girder getter with the same four-value layout, routed to the interior member.
    ''' </summary>
    Private Function GetInteriorGirderData( _
Name As String, _
SpanName As String, _
ByRef DepthAboveFlare As String, _
ByRef FlareDepth As String, _
ByRef ThicknessAboveFlare As String, _
ByRef ThicknessBelowFlare As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetInteriorGirderData

        GetInteriorGirderData = ObjInner.GetInteriorGirderData(Name, SpanName, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)

    End Function
    ''' <summary>
    ''' Writes the interior flare values. Exterior data is left as it was.
    ''' </summary>
    Private Function SetInteriorGirderData( _
Name As String, _
SpanName As String, _
DepthAboveFlare As String, _
FlareDepth As String, _
ThicknessAboveFlare As String, _
ThicknessBelowFlare As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetInteriorGirderData

        SetInteriorGirderData = ObjInner.SetInteriorGirderData(Name, SpanName, DepthAboveFlare, FlareDepth, ThicknessAboveFlare, ThicknessBelowFlare)

    End Function
    ''' <summary>
    ''' Left overhang getter, two outputs.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Left overhang setter, two inputs.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang getter, two outputs.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang setter, forwarded unchanged.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignConcreteTeeBeam.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)

    End Function
End Class
''' <summary>
''' Combines spacing and haunch arrays with two horizontal fillet values. It also gives each
''' overhang a third value, the distance to the fillet.
''' </summary>
Friend Class wBMVariationAssignPrecastConcreteIGirder
    Inherits cWrapper(Of cBMVariationAssignPrecastConcreteIGirder)
    Implements cBMVariationAssignPrecastConcreteIGirder

#Region " Wrapper Generated Code "
    ''' <summary>
    ''' Passes both constructor arguments straight to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)

        MyBase.New(objInner, version)

    End Sub 'New
#End Region

    'interface members
    Private Function GetGeneralData( _
Name As String, _
SpanName As String, _
ByRef TotalWidth As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.GetGeneralData

        ' Returns a single general output, total width, the same shape as the solid girder class.
        GetGeneralData = ObjInner.GetGeneralData(Name, SpanName, TotalWidth)

    End Function
    ''' <summary>
    ''' Writes the width by value.
    ''' </summary>
    Private Function SetGeneralData( _
Name As String, _
SpanName As String, _
TotalWidth As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.SetGeneralData

        SetGeneralData = ObjInner.SetGeneralData(Name, SpanName, TotalWidth)

    End Function
    ''' <summary>
    ''' Returns girder spacing as a ByRef String array whose length this signature does not fix.
    ''' </summary>
    Private Function GetGirderSpacingData( _
Name As String, _
SpanName As String, _
ByRef Spacing() As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.GetGirderSpacingData

        GetGirderSpacingData = ObjInner.GetGirderSpacingData(Name, SpanName, Spacing)

    End Function
    ''' <summary>
    ''' Takes the spacing array ByRef to match the interface and hands the same reference inward.
    ''' </summary>
    Private Function SetGirderSpacingData( _
Name As String, _
SpanName As String, _
ByRef Spacing() As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.SetGirderSpacingData

        SetGirderSpacingData = ObjInner.SetGirderSpacingData(Name, SpanName, Spacing)

    End Function
    ''' <summary>
    ''' Combines a scalar ByRef thickness with a ByRef haunch array in one call. The thickness comes
    ''' back as one string, while the haunch heights come back as an array sized by whatever fills
    ''' it.
    ''' </summary>
    Private Function GetSlabThicknessData( _
Name As String, _
SpanName As String, _
ByRef SlabThickness As String, _
ByRef HaunchHeight() As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.GetSlabThicknessData

        GetSlabThicknessData = ObjInner.GetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)

    End Function
    ''' <summary>
    ''' Thickness goes in by value and the haunch array by reference. Implements needs this split to
    ''' match the interface exactly, so it must stay as written.
    ''' </summary>
    Private Function SetSlabThicknessData( _
Name As String, _
SpanName As String, _
SlabThickness As String, _
ByRef HaunchHeight() As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.SetSlabThicknessData

        SetSlabThicknessData = ObjInner.SetSlabThicknessData(Name, SpanName, SlabThickness, HaunchHeight)

    End Function
    ''' <summary>
    ''' Returns two horizontal outputs. This interface has no vertical counterpart.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
ByRef F1 As String, _
ByRef F2 As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.GetFilletHorizontalDimensions

        GetFilletHorizontalDimensions = ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2)

    End Function
    ''' <summary>
    ''' Writes the two horizontal values.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions( _
Name As String, _
SpanName As String, _
F1 As String, _
F2 As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.SetFilletHorizontalDimensions

        SetFilletHorizontalDimensions = ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2)

    End Function
    ''' <summary>
    ''' Returns three ByRef outputs, with the distance to the fillet between length and thickness.
    ''' Every other overhang member in these classes carries only two.
    ''' </summary>
    Private Function GetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef DistanceToFillet As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.GetLeftOverhangDimensions

        GetLeftOverhangDimensions = ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)

    End Function
    ''' <summary>
    ''' Writes the left trio in the getter's order. Argument lists copied from the two-value classes
    ''' will not fit this call.
    ''' </summary>
    Private Function SetLeftOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
DistanceToFillet As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.SetLeftOverhangDimensions

        SetLeftOverhangDimensions = ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)

    End Function
    ''' <summary>
    ''' Right overhang getter with the same three-value order as the left.
    ''' </summary>
    Private Function GetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
ByRef OverhangLength As String, _
ByRef DistanceToFillet As String, _
ByRef OuterThickness As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.GetRightOverhangDimensions

        GetRightOverhangDimensions = ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)

    End Function
    ''' <summary>
    ''' Writes the right trio. It is the last forwarding member in this set of classes.
    ''' </summary>
    Private Function SetRightOverhangDimensions( _
Name As String, _
SpanName As String, _
OverhangLength As String, _
DistanceToFillet As String, _
OuterThickness As String _
  ) As Integer Implements cBMVariationAssignPrecastConcreteIGirder.SetRightOverhangDimensions

        SetRightOverhangDimensions = ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, DistanceToFillet, OuterThickness)

    End Function
End Class
