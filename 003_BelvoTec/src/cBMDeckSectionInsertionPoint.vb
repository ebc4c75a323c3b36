Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a deck section's insertion point. X and Y are always read and written together
''' as one pair for the named section.
''' </summary>
<Guid("27127D9C-BFFD-49FF-8B03-C56689731783")> _
Public Interface cBMDeckSectionInsertionPoint

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name

    <DispId(1)> _
    Function GetPoint(ByVal Name As String, ByRef X As System.Double, ByRef Y As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name

    <DispId(2)> _
    Function SetPoint(ByVal Name As String, ByVal X As System.Double, ByVal Y As System.Double) As Integer
End Interface
