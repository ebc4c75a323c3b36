Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for where girder forces are reported in a deck section. Each girder is named by a
''' String. GetAllGirders and SetGirders exchange five arrays passed ByRef, where the same index in
''' every array describes one girder. The arrays must therefore stay the same length and in the same
''' order, or locations attach to the wrong girder. The single-girder members carry the same four
''' values as scalars. Vertical and horizontal location types are Int32 codes whose meanings are not
''' listed in this interface. MakeAllGirdersTheSame and ResetOneGirderToDefaultLocation each take
''' one girder name, while ResetAllGirdersToDefaultLocation takes only the section Name. The Guid,
''' the DispIds 1 to 8 and the member order are fixed for COM callers.
''' </summary>
<Guid("7075CB01-907F-48D6-A4DF-5C7460D3D601")> _
Public Interface cBMDeckSectionGirderOutputForceLocations

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Number of Interior Girders
    '  Number of Interior Girders

    <DispId(1)> _
    Function GetNumberofInteriorGirders(ByVal Name As String, ByRef NumberInteriorGirders As System.Int32) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder
    '  Girder
    '  Vertical Location Type
    '  Vertical Location Type
    '  Vertical Distance
    '  Vertical Distance
    '  Horizontal Location Type
    '  Horizontal Location Type
    '  Horizontal Distance
    '  Horizontal Distance

    <DispId(2)> _
    Function GetAllGirders(ByVal Name As String, ByRef Girder() As System.String, ByRef VerticalLocationType() As System.Int32, ByRef VerticalDistance() As System.Double, ByRef HorizontalLocationType() As System.Int32, ByRef HorizontalDistance() As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder
    '  Girder
    '  Vertical Location Type
    '  Vertical Location Type
    '  Vertical Distance
    '  Vertical Distance
    '  Horizontal Location Type
    '  Horizontal Location Type
    '  Horizontal Distance
    '  Horizontal Distance

    <DispId(3)> _
    Function SetGirders(ByVal Name As String, ByRef Girder() As System.String, ByRef VerticalLocationType() As System.Int32, ByRef VerticalDistance() As System.Double, ByRef HorizontalLocationType() As System.Int32, ByRef HorizontalDistance() As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder
    '  Girder
    '  Vertical Location Type
    '  Vertical Location Type
    '  Vertical Distance
    '  Vertical Distance
    '  Horizontal Location Type
    '  Horizontal Location Type
    '  Horizontal Distance
    '  Horizontal Distance

    <DispId(4)> _
    Function GetOneGirder(ByVal Name As String, ByVal Girder As String, ByRef VerticalLocationType As System.Int32, ByRef VerticalDistance As System.Double, ByRef HorizontalLocationType As System.Int32, ByRef HorizontalDistance As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder
    '  Girder
    '  Vertical Location Type
    '  Vertical Location Type
    '  Vertical Distance
    '  Vertical Distance
    '  Horizontal Location Type
    '  Horizontal Location Type
    '  Horizontal Distance
    '  Horizontal Distance

    <DispId(5)> _
    Function SetOneGirder(ByVal Name As String, ByVal Girder As String, ByVal VerticalLocationType As System.Int32, ByVal VerticalDistance As System.Double, ByVal HorizontalLocationType As System.Int32, ByVal HorizontalDistance As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder
    '  Girder

    <DispId(6)> _
    Function MakeAllGirdersTheSame(ByVal Name As String, ByVal Girder As String) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder
    '  Girder

    <DispId(7)> _
    Function ResetOneGirderToDefaultLocation(ByVal Name As String, ByVal Girder As String) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name

    <DispId(8)> _
    Function ResetAllGirdersToDefaultLocation(ByVal Name As String) As Integer
End Interface
