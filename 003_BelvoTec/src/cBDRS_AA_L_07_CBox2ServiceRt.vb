Imports System.Runtime.InteropServices

''' <summary>
''' Numeric and String parameters go through separate member pairs, at DispIds 1 and 3 and at 2 and
''' 4. A value must be read and written through the pair that matches its type.
''' </summary>
<Guid("5C7A19C8-594A-4455-B5D7-7B483FDA787F")>
Public Interface cBDRS_AA_L_07_CBox2ServiceRt

    '<Summary>Return a capacity parameter used in a box stress service rating object </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Return a capacity parameter of type String used in a box stress service rating object </Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary>Modify a capacity parameter used in a box stress service rating object </Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a box stress service rating object </Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
