Imports System.Runtime.InteropServices

''' <summary>
''' Adapter for prestressing tendons within a superstructure. Every member after Count is keyed by
''' the superstructure Name and then a TendonName, passed by position.
''' </summary>
Friend Class wBMPrestressTendonAssign
    Inherits cWrapper(Of cBMPrestressTendonAssign)
    Implements cBMPrestressTendonAssign

    '''  Gets the number of tendons assigned to the superstructure. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the superstructure.
    '''  Returns the number of tendons assigned to the superstructure.
    '''  Returns an array containing the user-supplied tendon names associated with the named superstructure to which tendons are assigned. The order of these user-supplied names is arbitrary.
    '''  <para>  12.2 </para>
    Private Function Count(Name As String, ByRef NumberTendons As Integer, ByRef TendonName() As String) As Integer Implements cBMPrestressTendonAssign.Count
        ' TendonName is ByRef so that an array built by the inner call reaches the caller.
        Return ObjInner.Count(Name, NumberTendons, TendonName)
    End Function

    '''  This function adds a new tendon to the superstructure. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the superstructure.
    '''  <para>  12.2 </para>
    Private Function AddNew(Name As String, ByRef ProgramDefinedNewTendonName As String) As Integer Implements cBMPrestressTendonAssign.AddNew
        ' The caller supplies no tendon name; the new name comes back through
        ' ProgramDefinedNewTendonName and is the key for the later calls.
        Return ObjInner.AddNew(Name, ProgramDefinedNewTendonName)
    End Function

    '''  This function adds a copy of a tendon to the superstructure in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.<para/> 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon to be copied
    '''  <para>  12.2 </para>
    Private Function AddCopy(Name As String, TendonNameToCopy As String, ByRef ProgramDefinedNewTendonName As String) As Integer Implements cBMPrestressTendonAssign.AddCopy
        ' The copy's name is returned ByRef in the same way as for AddNew, and TendonNameToCopy
        ' selects the source.
        Return ObjInner.AddCopy(Name, TendonNameToCopy, ProgramDefinedNewTendonName)
    End Function

    '''  Copies a tendon to all girders in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon to be copied to all girders.
    '''  Boolean variable that indicates if the copied tendon is deleted. 
    '''  Returns a list of the names assigned by the program to the new tendons.
    '''  <para>  12.2 </para>
    Private Function CopyToAllGirders(Name As String, TendonNameToCopy As String, DeleteCopiedTendon As Boolean, ByRef ProgramDefinedNewTendonName() As String) As Integer Implements cBMPrestressTendonAssign.CopyToAllGirders
        ' One new name per created tendon comes back in the ByRef array. DeleteCopiedTendon is
        ' forwarded as given.
        Return ObjInner.CopyToAllGirders(Name, TendonNameToCopy, DeleteCopiedTendon, ProgramDefinedNewTendonName)
    End Function

    Private Function Delete(Name As String, TendonName As String) As Integer Implements cBMPrestressTendonAssign.Delete
        ' After a successful Delete, any TendonName the caller still holds no longer refers to
        ' this tendon in later calls.
        Return ObjInner.Delete(Name, TendonName)
    End Function

    Private Function ChangeName(Name As String, TendonName As String, NewTendonName As String) As Integer Implements cBMPrestressTendonAssign.ChangeName
        ' Later calls take the tendon by name, so a caller that stores TendonName must switch to
        ' NewTendonName once this returns success.
        Return ObjInner.ChangeName(Name, TendonName, NewTendonName)
    End Function

    '''  5  Moves the selected tendon of the selected superstructure in the bridge model in a specified increment. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.   
    '''  The user defined name for the superstructure.
    '''  The name of the tendon to be moved.
    '''  Flag to indicate how the tendon is moved. Options are
    '''  Horizontal change in position of the tendon. This variable is only considered if myOption set to 2
    '''  Vertical change in position of the tendon. This variable is only considered if myOption set to 2
    '''  <para>  12.2 </para>
    Private Function Move(Name As String, TendonName As String, MoveOption As Integer, HorizValue As Double, VertValue As Double) As Integer Implements cBMPrestressTendonAssign.Move
        ' HorizValue and VertValue are always forwarded, whatever MoveOption is; the wrapper does
        ' not zero them for other options.
        Return ObjInner.Move(Name, TendonName, MoveOption, HorizValue, VertValue)
    End Function

    '''  Gets the path of a tendon profile in global coordinate of the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon.
    '''  Number of points on the tendon path along the length of the superstructure.
    '''  Returns the global X-coordinates of points on a tendon path.
    '''  Returns the global Y-coordinates of points on a tendon path.
    '''  Returns the global Z-coordinates of points on a tendon path.
    '''  Returns distance along Superstructure Reference Line at each point of the tendon path.
    '''  <para>  12.2 </para>
    Private Function GetTabulatedTendonProfile(Name As String, TendonName As String, ByRef NumberPoints As Integer, ByRef GlobalX() As Double, ByRef GlobalY() As Double, ByRef GlobalZ() As Double, ByRef TendonDistance() As Double) As Integer Implements cBMPrestressTendonAssign.GetTabulatedTendonProfile
        ' NumberPoints and all four arrays come back ByRef. GlobalX, GlobalY, GlobalZ and
        ' TendonDistance are parallel, with one entry per point.
        Return ObjInner.GetTabulatedTendonProfile(Name, TendonName, NumberPoints, GlobalX, GlobalY, GlobalZ, TendonDistance)
    End Function

    '''  This function quickly lays out different tendon configuration profiles in the vertical direction across span(s) in the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.
    '''  Options:
    '''  Straight
    '''  Simple curved (parabolic)
    '''  Harp
    '''  NOTE 
    '''  The figures and diagrams in the description of the SpanDefinitionOption variable below show each tendon located at a depth below the top of the girder for the purpose of clarifying how various tendon shapes are defined. However, these figures are not intended to show that it is necessary to specify any tendons as being located below the top of the girder.
    '''  <para>  12.2 </para>
    Private Function QuickStartVerticalLayout(Name As String, TendonName As String, ShapeOption As Integer, SpanDefinitionOption As Integer) As Integer Implements cBMPrestressTendonAssign.QuickStartVerticalLayout
        ' ShapeOption and SpanDefinitionOption are Integer codes and are forwarded unchecked.
        Return ObjInner.QuickStartVerticalLayout(Name, TendonName, ShapeOption, SpanDefinitionOption)
    End Function

    Private Function QuickStartHorizontalLayout(Name As String, TendonName As String, ShapeOption As Integer, SpanDefinitionOption As Integer) As Integer Implements cBMPrestressTendonAssign.QuickStartHorizontalLayout
        ' This is the horizontal counterpart with an identical signature, so a call made to the
        ' wrong one of the two still compiles.
        Return ObjInner.QuickStartHorizontalLayout(Name, TendonName, ShapeOption, SpanDefinitionOption)
    End Function

    'tendon location
    Private Function GetTendonEndPoints(Name As String, TendonName As String, ByRef StartReferenceSpan As String, ByRef StartReferenceLocation As Integer, ByRef StartDistanceType As Integer, ByRef StartOffsetFromReferenceLocation As Double, ByRef EndReferenceSpan As String, ByRef EndReferenceLocation As Integer, ByRef EndDistanceType As Integer, ByRef EndOffsetFromReferenceLocation As Double) As Integer Implements cBMPrestressTendonAssign.GetTendonEndPoints
        ' Each end is described by a span name, two Integer codes and a Double offset, with the
        ' start group first and the end group second.
        Return ObjInner.GetTendonEndPoints(Name, TendonName, StartReferenceSpan, StartReferenceLocation, StartDistanceType, StartOffsetFromReferenceLocation, EndReferenceSpan, EndReferenceLocation, EndDistanceType, EndOffsetFromReferenceLocation)
    End Function

    Private Function SetTendonEndPoints(Name As String, TendonName As String, ByRef StartReferenceSpan As String, ByRef StartReferenceLocation As Integer, ByRef StartDistanceType As Integer, ByRef StartOffsetFromReferenceLocation As Double, ByRef EndReferenceSpan As String, ByRef EndReferenceLocation As Integer, ByRef EndDistanceType As Integer, ByRef EndOffsetFromReferenceLocation As Double) As Integer Implements cBMPrestressTendonAssign.SetTendonEndPoints
        ' Although this is a setter, every value argument is ByRef, so any change the inner call
        ' makes to them is written back to the caller's variables.
        Return ObjInner.SetTendonEndPoints(Name, TendonName, StartReferenceSpan, StartReferenceLocation, StartDistanceType, StartOffsetFromReferenceLocation, EndReferenceSpan, EndReferenceLocation, EndDistanceType, EndOffsetFromReferenceLocation)
    End Function

    'tendon definition
    '''  5  This function gets the general data for a selected tendon. The general data includes the reference line for the tendon and the modeling option for the tendon. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user-defined name for the superstructure.
    '''  The name of the tendon for which to retrieve data.
    '''  Flag to indicate that the tendon profile in the 3D model is associated with location along the Superstructure Reference Line or the Spline Tendon Reference Line.
    '''  Flag to indicate the tendon modeling type, which is used to select how the analysis model frame elements are associated with the tendon in the 3D model:
    '''  NOTE: If eTendonModelType_Nonstressing is selected (i.e. myModelType = 2), the reference line for the tendon must be eTendonRefLine_SuperstructureReferenceLine (i.e., myRefLine = 1).
    '''  <para>  12.2 </para>
    Private Function GetGeneralParameters(Name As String, TendonName As String, ByRef ReferenceLine As Integer, ByRef ModelingOption As Integer) As Integer Implements cBMPrestressTendonAssign.GetGeneralParameters
        ' The pairing rule on ReferenceLine and ModelingOption is not enforced here; only the
        ' inner call can reject an invalid combination.
        Return ObjInner.GetGeneralParameters(Name, TendonName, ReferenceLine, ModelingOption)
    End Function

    Private Function SetGeneralParameters(Name As String, TendonName As String, ReferenceLine As Integer, ModelingOption As Integer) As Integer Implements cBMPrestressTendonAssign.SetGeneralParameters
        ' The values are passed ByVal and unchecked, and any rejection shows up only in the
        ' returned status.
        Return ObjInner.SetGeneralParameters(Name, TendonName, ReferenceLine, ModelingOption)
    End Function

    '''  5  This function gets the geometrical data for a selected tendon. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon for which to retrieve data.
    '''  Returns the end of the post tensioning tendon from which the jack is applied to stress the tendon.
    '''  Returns the post tensioning material connected to the tendon.
    '''  Returns the cross sectional area assigned to the tendon.
    '''  <para>  12.2 </para>
    Private Function GetTendonParameters(Name As String, TendonName As String, ByRef JackFrom As Integer, ByRef MaterialName As String, ByRef TendonArea As Double, ByRef MaxDiscretizationLength As Double) As Integer Implements cBMPrestressTendonAssign.GetTendonParameters
        ' MaxDiscretizationLength comes back after TendonArea, and both are Double, so they must
        ' not trade places in the call.
        Return ObjInner.GetTendonParameters(Name, TendonName, JackFrom, MaterialName, TendonArea, MaxDiscretizationLength)
    End Function

    Private Function SetTendonParameters(Name As String, TendonName As String, JackFrom As Integer, MaterialName As String, TendonArea As Double, MaxDiscretizationLength As Double) As Integer Implements cBMPrestressTendonAssign.SetTendonParameters
        ' JackFrom is an Integer code and is forwarded without a range check.
        Return ObjInner.SetTendonParameters(Name, TendonName, JackFrom, MaterialName, TendonArea, MaxDiscretizationLength)
    End Function

    '''  5  This function gets the design parameters for a selected tendon. The design parameters include the tendon bonding information and the duct diameter. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon for which to retrieve data.
    '''  Returns the type of post tensioning bonding for the tendon.
    '''  Returns the duct size for the tendon
    '''  <para>  12.2 </para>
    Private Function GetTendonDesignParameters(Name As String, TendonName As String, ByRef BondingType As Integer, ByRef DuctDiameter As Double) As Integer Implements cBMPrestressTendonAssign.GetTendonDesignParameters
        ' BondingType is an Integer code and DuctDiameter a Double; both come back ByRef.
        Return ObjInner.GetTendonDesignParameters(Name, TendonName, BondingType, DuctDiameter)
    End Function

    Private Function SetTendonDesignParameters(Name As String, TendonName As String, BondingType As Integer, DuctDiameter As Double) As Integer Implements cBMPrestressTendonAssign.SetTendonDesignParameters
        ' The setter passes both values ByVal without validation.
        Return ObjInner.SetTendonDesignParameters(Name, TendonName, BondingType, DuctDiameter)
    End Function

    '''  5  This function gets the loss parameters for a selected tendon. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user-defined name for the superstructure.
    '''  The name of the tendon for which to retrieve data.
    '''  Returns the curvature coefficient for frictional losses due to the intentional curvature of the tendon.
    '''  Returns the wobble coefficient for losses due to a slight angular misposition of the tendon and the duct.
    '''  Returns the anchorage seating loss length for the tendons
    '''  Returns the amount of stress loss due to elastic shortening of the superstructure
    '''  Returns the amount of stress loss due to creep of the superstructure
    '''  Returns the amount of stress loss due to shrinkage of the superstructure
    '''  Returns the amount of stress loss due to steel relaxation.
    '''  <para>  12.2 </para>
    Private Function GetTendonLossParameters(Name As String, TendonName As String, ByRef CurvatureCoefficient As Double, ByRef WobbleCoefficient As Double, ByRef AnchorageSetSlip As Double, ByRef ElasticShorteningStress As Double, ByRef CreepStress As Double, ByRef ShrinkageStress As Double, ByRef SteelRelaxationStress As Double) As Integer Implements cBMPrestressTendonAssign.GetTendonLossParameters
        ' The seven loss values are all Double and adjacent, so a swapped argument compiles and
        ' silently stores one loss under another.
        Return ObjInner.GetTendonLossParameters(Name, TendonName, CurvatureCoefficient, WobbleCoefficient, AnchorageSetSlip, ElasticShorteningStress, CreepStress, ShrinkageStress, SteelRelaxationStress)
    End Function

    Private Function SetTendonLossParameters(Name As String, TendonName As String, CurvatureCoefficient As Double, WobbleCoefficient As Double, AnchorageSetSlip As Double, ElasticShorteningStress As Double, CreepStress As Double, ShrinkageStress As Double, SteelRelaxationStress As Double) As Integer Implements cBMPrestressTendonAssign.SetTendonLossParameters
        ' These are the same seven Doubles in the same order as the getter; keep the two orders
        ' identical.
        Return ObjInner.SetTendonLossParameters(Name, TendonName, CurvatureCoefficient, WobbleCoefficient, AnchorageSetSlip, ElasticShorteningStress, CreepStress, ShrinkageStress, SteelRelaxationStress)
    End Function

    '''  5  Gets the post tensioning load assigned to the tendon. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon.
    '''  Returns the pattern name of the tendon load.
    '''  Returns what the value of the post tensioning load represents
    '''  Returns the post tensioning load value
    '''  <para>  12.2 </para>
    Private Function GetTendonLoad(Name As String, TendonName As String, ByRef TendonLoadPattern As String, ByRef LoadType As Integer, ByRef LoadValue As Double) As Integer Implements cBMPrestressTendonAssign.GetTendonLoad
        ' TendonLoadPattern, LoadType and LoadValue come back ByRef, and LoadType is an Integer
        ' code.
        Return ObjInner.GetTendonLoad(Name, TendonName, TendonLoadPattern, LoadType, LoadValue)
    End Function


    Private Function SetTendonLoad(Name As String, TendonName As String, ByRef TendonLoadPattern As String, ByRef LoadType As Integer, ByRef LoadValue As Double) As Integer Implements cBMPrestressTendonAssign.SetTendonLoad
        ' Although this is a setter, all three load arguments are ByRef, so any change the inner
        ' call makes to them reaches the caller's variables.
        Return ObjInner.SetTendonLoad(Name, TendonName, TendonLoadPattern, LoadType, LoadValue)
    End Function

    '''  5  
    '''  This function gets the vertical layout of a tendon profile of the indicated superstructure from the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed. <para/> 
    '''  The user defined name for the superstructure.
    '''  The name of the tendon
    '''  Number of points defining the tendon layout
    '''  Returns the segment type at each point of the tendon path
    '''  Returns the segment length type at each point of the tendon path
    '''  Returns distance along Superstructure Reference Line at each point of the tendon path
    '''  Returns the vertical offset at each point of the tendon path
    '''  Returns the slope at each point of the tendon path
    '''  <para>  12.2 </para>
    Private Function GetVerticalLayout(Name As String, TendonName As String, ByRef NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef VerticalOffset() As Double, ByRef Slope() As Double) As Integer Implements cBMPrestressTendonAssign.GetVerticalLayout
        ' The five arrays are parallel, with NumberPoints entries each. TendonDistance,
        ' VerticalOffset and Slope are all Double arrays placed side by side.
        Return ObjInner.GetVerticalLayout(Name, TendonName, NumberPoints, SegmentType, SegmentLengthType, TendonDistance, VerticalOffset, Slope)
    End Function

    Private Function SetVerticalLayout(Name As String, TendonName As String, NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef VerticalOffset() As Double, ByRef Slope() As Double) As Integer Implements cBMPrestressTendonAssign.SetVerticalLayout
        ' NumberPoints is ByVal, and the wrapper does not compare it with the array lengths.
        Return ObjInner.SetVerticalLayout(Name, TendonName, NumberPoints, SegmentType, SegmentLengthType, TendonDistance, VerticalOffset, Slope)
    End Function

    '''  5  
    '''  This function returns the horizontal layout of a tendon profile of the indicated superstructure from the bridge model. 
    '''  
    '''  Returns 0 if the function was successful and returns nonzero if it failed.<para/> 
    '''  The user-defined name for the superstructure.
    '''  The name of the tendon
    '''  Number of points defining the tendon layout
    '''  Returns the segment type at each point of the tendon path
    '''  Returns the segment length type at each point of the tendon path
    '''  Returns distance along Superstructure Reference Line at each point of the tendon path
    '''  Returns the horizontal offset at each point of the tendon path
    '''  Returns the slope at each point of the tendon path
    '''  <para>  12.2 </para>
    Private Function GetHorizontalLayout(Name As String, TendonName As String, ByRef NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef HorizontalOffset() As Double, ByRef Slope() As Double) As Integer Implements cBMPrestressTendonAssign.GetHorizontalLayout
        ' This has the same layout as the vertical getter, with HorizontalOffset in place of
        ' VerticalOffset.
        Return ObjInner.GetHorizontalLayout(Name, TendonName, NumberPoints, SegmentType, SegmentLengthType, TendonDistance, HorizontalOffset, Slope)
    End Function


    Private Function SetHorizontalLayout(Name As String, TendonName As String, NumberPoints As Integer, ByRef SegmentType() As Integer, ByRef SegmentLengthType() As Integer, ByRef TendonDistance() As Double, ByRef HorizontalOffset() As Double, ByRef Slope() As Double) As Integer Implements cBMPrestressTendonAssign.SetHorizontalLayout
        ' NumberPoints is ByVal and the arrays are ByRef; no length check is made here.
        Return ObjInner.SetHorizontalLayout(Name, TendonName, NumberPoints, SegmentType, SegmentLengthType, TendonDistance, HorizontalOffset, Slope)
    End Function

    ''' <summary>
    ''' objInner is the object every member forwards to, and version is passed on to cWrapper
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
