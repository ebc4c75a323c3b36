Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("DC9AAB58-06A6-46FD-A429-2D3C8A644EA0")> _
Public Interface cBMDeckSectionLoadData

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign concrete pour haunch loads
    '  Name of Load Pattern to assign concrete pour haunch loads
    '  Concrete Pour Haunch Load Program determined
    '  Concrete Pour Haunch Load Program Determined - accordion variable
    '   Only returned when Concrete Pour Haunch Load Program determined = FALSE
    '  User Specified Concrete Pour Haunch Height
    '  User Specified Concrete Pour Haunch Height

    <DispId(1)> _
    Function GetConcretePourHaunchLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef ProgramDetermined As Boolean, ByRef UserValue As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign concrete pour haunch loads
    '  Name of Load Pattern to assign concrete pour haunch loads
    '  Concrete Pour Haunch Load Program determined
    '  Concrete Pour Haunch Load Program Determined - accordion variable
    '   Only returned when Concrete Pour Haunch Load Program determined = FALSE
    '  User Specified Concrete Pour Haunch Height
    '  User Specified Concrete Pour Haunch Height

    <DispId(2)> _
    Function SetConcretePourHaunchLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal ProgramDetermined As Boolean, ByVal UserValue As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign concrete pour form loads
    '  Name of Load Pattern to assign concrete pour form loads
    '  Concrete Pour Form Unit Weight
    '  Concrete Pour Form Unit Weight

    <DispId(3)> _
    Function GetConcretePourFormLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef UnitWeight As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign concrete pour form loads
    '  Name of Load Pattern to assign concrete pour form loads
    '  Concrete Pour Form Unit Weight
    '  Concrete Pour Form Unit Weight

    <DispId(4)> _
    Function SetConcretePourFormLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal UnitWeight As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign permanent loads for concrete pour stage
    '  Name of Load Pattern to assign permanent loads for concrete pour stage
    '  Trapezoidal Wearing Surface load weight per volume or area
    '  Trapezoidal Wearing Surface load weight per volume or area
    '  Utility load weight per length or area
    '  Utility load weight per length or area
    '  Miscellaneous load weight per length or area
    '  Miscellaneous load weight per length or area

    <DispId(5)> _
    Function GetConcretePourPermanentLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef WearingSurface As System.Double, ByRef Utilities As System.Double, ByRef Miscellaneous As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign permanent loads for concrete pour stage
    '  Name of Load Pattern to assign permanent loads for concrete pour stage
    '  Trapezoidal Wearing Surface load weight per volume or area
    '  Trapezoidal Wearing Surface load weight per volume or area
    '  Utility load weight per length or area
    '  Utility load weight per length or area
    '  Miscellaneous load weight per length or area
    '  Miscellaneous load weight per length or area

    <DispId(6)> _
    Function SetConcretePourPermanentLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal WearingSurface As System.Double, ByVal Utilities As System.Double, ByVal Miscellaneous As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign temporary loads for concrete pour stage
    '  Name of Load Pattern to assign temporary loads for concrete pour stage
    '  Temporary Additional Overhang Load weight per length or area
    '  Temporary Additional Overhang Load weight per length or area
    '  Temporary Utility load weight per length or area
    '  Temporary Utility load weight per length or area
    '  Temporary Miscellaneous load weight per length or area
    '  Temporary Miscellaneous load weight per length or area

    <DispId(7)> _
    Function GetConcretePourTemporaryLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef AdditionalOverhang As System.Double, ByRef Utilities As System.Double, ByRef Miscellaneous As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign temporary loads for concrete pour stage
    '  Name of Load Pattern to assign temporary loads for concrete pour stage
    '  Temporary Additional Overhang Load weight per length or area
    '  Temporary Additional Overhang Load weight per length or area
    '  Temporary Utility load weight per length or area
    '  Temporary Utility load weight per length or area
    '  Temporary Miscellaneous load weight per length or area
    '  Temporary Miscellaneous load weight per length or area

    <DispId(8)> _
    Function SetConcretePourTemporaryLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal AdditionalOverhang As System.Double, ByVal Utilities As System.Double, ByVal Miscellaneous As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign Barrier loads
    '  Name of Load Pattern to assign Barrier loads
    '  Number of Barriers
    '  Number of Barriers
    '   Returned and input as array with index values from 1 to "NumberBarriers"
    '  Barrier Measured From
    '   ( = 1 if measured From Right edge of deck
    '   or = 2 if measured From Left edge of deck )
    '  Barrier Measured From
    '   ( = 1 if measured From Right edge of deck
    '   Units for "DistanceToOuterEdge", "Width", "Height", "WeightEccentricity", and particularly "WeightPerLength" are
    '    defined by the item LengthUnit.
    '   or = 2 if measured From Left edge of deck )
    '  Barrier Distance to outer edge of deck
    '  Barrier Distance to outer edge of deck
    '  Barrier width
    '  Barrier width
    '  Barrier strip load height
    '  Barrier strip load height
    '  Barrier load eccentricity from outer edge of deck
    '  Barrier load eccentricity from outer edge of deck
    '  Barrier load weight per length
    '  Barrier load weight per length

    <DispId(9)> _
    Function GetBarrierLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef NumberBarriers As System.Int32, ByRef MeasureFrom() As System.Int32, ByRef DistanceToOuterEdge() As System.Double, ByRef Width() As System.Double, ByRef Height() As System.Double, ByRef WeightEccentricity() As System.Double, ByRef WeightPerLength() As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign Barrier loads
    '  Name of Load Pattern to assign Barrier loads
    '  Number of Barriers
    '  Number of Barriers
    '  Returned and input as array with index values from 1 to "NumberBarriers"
    '  Barrier Measured From
    '   ( = 1 if measured From Right edge of deck
    '   or = 2 if measured From Left edge of deck )
    '  Barrier Measured From
    '   ( = 1 if measured From Right edge of deck
    '  Units for "DistanceToOuterEdge", "Width", "Height", "WeightEccentricity", and particularly "WeightPerLength" are
    '    defined by the item LengthUnit.
    '   or = 2 if measured From Left edge of deck )
    '  Barrier Distance to outer edge of deck
    '  Barrier Distance to outer edge of deck
    '  Barrier width
    '  Barrier width
    '  Barrier strip load height
    '  Barrier strip load height
    '  Barrier load eccentricity from outer edge of deck
    '  Barrier load eccentricity from outer edge of deck
    '  Barrier load weight per length
    '  Barrier load weight per length

    <DispId(10)> _
    Function SetBarrierLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal NumberBarriers As System.Int32, ByRef MeasureFrom() As System.Int32, ByRef DistanceToOuterEdge() As System.Double, ByRef Width() As System.Double, ByRef Height() As System.Double, ByRef WeightEccentricity() As System.Double, ByRef WeightPerLength() As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign sidewalk loads
    '  Name of Load Pattern to assign sidewalk loads
    '  Number of Sidewalks
    '  Number of Sidewalks
    '   Returned and input as array with index values from 1 to "NumberSidewalks"
    '  Sidewalk Measured From
    '   ( = 1 if measured From Right edge of deck
    '   or = 2 if measured From Left edge of deck )
    '  Sidewalk Measured From
    '  ( = 1 if measured From Right edge of deck
    '   Units for "DistanceToOuterEdge", "Width", and particularly "WeightPerArea" are
    '    defined by the item LengthUnit.

    '  or = 2 if measured From Left edge of deck )
    '  Sidewalk Distance to outer edge of deck
    '  Sidewalk Distance to outer edge of deck
    '  Sidewalk width
    '  Sidewalk width
    '  Sidewalk load weight per area
    '  Sidewalk load weight per area

    <DispId(11)> _
    Function GetSidewalkLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef NumberSidewalks As System.Int32, ByRef MeasureFrom() As System.Int32, ByRef DistanceToOuterEdge() As System.Double, ByRef Width() As System.Double, ByRef WeightPerArea() As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Name of Load Pattern to assign sidewalk loads
    '  Name of Load Pattern to assign sidewalk loads
    '  Number of Sidewalks
    '  Number of Sidewalks
    '   Returned and input as array with index values from 1 to "NumberSidewalks"
    '  Sidewalk Measured From
    '   ( = 1 if measured From Right edge of deck
    '   or = 2 if measured From Left edge of deck )
    '  Sidewalk Measured From
    '  ( = 1 if measured From Right edge of deck
    '   or = 2 if measured From Left edge of deck )
    '  Units for "DistanceToOuterEdge", "Width", and particularly "WeightPerArea" are
    '    defined by the item LengthUnit.
    '  Sidewalk Distance to outer edge of deck
    '  Sidewalk Distance to outer edge of deck
    '  Sidewalk width
    '  Sidewalk width
    '  Sidewalk load weight per area
    '  Sidewalk load weight per area

    <DispId(12)> _
    Function SetSidewalkLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal NumberSidewalks As System.Int32, ByRef MeasureFrom() As System.Int32, ByRef DistanceToOuterEdge() As System.Double, ByRef Width() As System.Double, ByRef WeightPerArea() As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Live load Curb locations Program Determined - accordion variable
    '  Live load Curb locations Program Determined
    '  Left curb distance from outside edge of deck
    '  Left curb distance from outside edge of deck
    '  Right curb distance from outside edge of deck
    '  Right curb distance from outside edge of deck
    '  Live load Median curb distance from outside edge of deck
    '  Live load Median curb distance from outside edge of deck
    '  Live load Median curb width
    '  Live load Median curb width

    <DispId(13)> _
    Function GetLiveLoadCurbLocations(ByVal Name As String, ByRef ProgramDetermined As Boolean, ByRef DistToInsideEdgeOfLeftCurb As System.Double, ByRef DistToInsideEdgeOfRightCurb As System.Double, ByRef DistanceToCenterlineOfMedianCurb As System.Double, ByRef WidthOfMedianCurb As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Live load Curb locations Program Determined
    '  Live load Curb locations Program Determined
    '  Left curb distance from outside edge of deck
    '  Left curb distance from outside edge of deck
    '  Right curb distance from outside edge of deck
    '  Right curb distance from outside edge of deck
    '  Live load Median curb distance from outside edge of deck
    '  Live load Median curb distance from outside edge of deck
    '  Live load Median curb width
    '  Live load Median curb width

    <DispId(14)> _
    Function SetLiveLoadCurbLocations(ByVal Name As String, ByVal ProgramDetermined As Boolean, ByVal DistToInsideEdgeOfLeftCurb As System.Double, ByVal DistToInsideEdgeOfRightCurb As System.Double, ByVal DistanceToCenterlineOfMedianCurb As System.Double, ByVal WidthOfMedianCurb As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Wearing Surface Load Pattern Name
    '  Wearing Surface Load Pattern Name
    '  Wearing Surface load weight per area
    '  Wearing Surface load weight per area

    <DispId(15)> _
    Function GetWearingSurfaceLoads(ByVal Name As String, ByRef LoadPatternName As String, ByRef WeightPerArea As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Wearing Surface Load Pattern Name
    '  Wearing Surface Load Pattern Name
    '  Wearing Surface load weight per area
    '  Wearing Surface load weight per area

    <DispId(16)> _
    Function SetWearingSurfaceLoads(ByVal Name As String, ByVal LoadPatternName As String, ByVal WeightPerArea As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Temperature load pattern with Positive change in temperature
    '  Temperature load pattern with Positive change in temperature
    '  Positive temperature change
    '  Positive temperature change
    '  Temperature load pattern with Negative change in temperature
    '  Temperature load pattern with Negative change in temperature
    '  Negative temperature change
    '  Negative temperature change

    <DispId(17)> _
    Function GetTemperatureLoads(ByVal Name As String, ByRef LoadPatternPositiveName As String, ByRef TemperatureChangePositive As System.Double, ByRef LoadPatternNegativeName As String, ByRef TemperatureChangeNegative As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Temperature load pattern with Positive change in temperature
    '  Temperature load pattern with Positive change in temperature
    '  Positive temperature change
    '  Positive temperature change
    '  Temperature load pattern with Negative change in temperature
    '  Temperature load pattern with Negative change in temperature
    '  Negative temperature change
    '  Negative temperature change

    <DispId(18)> _
    Function SetTemperatureLoads(ByVal Name As String, ByVal LoadPatternPositiveName As String, ByVal TemperatureChangePositive As System.Double, ByVal LoadPatternNegativeName As String, ByVal TemperatureChangeNegative As System.Double) As Integer
End Interface
