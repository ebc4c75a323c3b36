Imports System.Runtime.InteropServices

''' <summary>
''' Slab service rating values come in Double and String forms through separate pairs. A String
''' value has to go through GetCapacityParamString and SetCapacityParamString.
''' </summary>
<Guid("55D5D20C-B8FE-4E81-8A30-187F537D6B52")>
Public Interface cBDRS_AA_L_07_CSlabServiceRt


    '<Summary> Return a capacity parameter used in a concrete slab service rating object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    ' <Summary> Return a capacity parameter of type String used in a concrete slab service rating object</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<summary> Modify a capacity parameter used in a concrete slab service rating object</summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    ' <Summary> Modify a capacity parameter of type String used in a concrete slab service rating object</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
