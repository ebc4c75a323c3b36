' Declares the COM contract for named foundation spring definitions, with members to list, rename,
' delete, add and copy them. A spring's data is read or written in one of two forms. One is a link
' property referenced by name. The other is user arrays of release types and stiffnesses, plus a
' length for line springs and an area for area springs. Every member returns an Integer.
Imports System.Runtime.InteropServices

<Guid("9bdaa15b-57b1-4537-baa0-64fa419a8fde")> _
Public Interface cBMFoundationSpring

    <DispId(1)> _
    Function Count() As Integer

    <DispId(2)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName() As String, _
        ByRef MyType() As Integer) _
        As Integer

    <DispId(3)> _
    Function Delete( _
        ByVal Name As String) _
        As Integer
    
    <DispId(4)> _
    Function ChangeName( _
        ByVal Name As String, _
        ByVal Newname As String) _
        As Integer
    
    <DispId(5)> _
    Function AddNew( _
        ByRef Name As String) _
        As Integer

    <DispId(6)> _
    Function AddCopy( _
        ByRef Name As String, _
        ByVal FoundationSpringToCopy As String) _
        As Integer

    <DispId(7)> _
    Function GetFoundationSpringLink( _
        ByVal Name As String, _
        ByRef LinkName As String) _
        As Integer
    
    <DispId(8)> _
    Function SetFoundationSpringLink( _
        ByVal Name As String, _
        ByVal LinkName As String) _
        As Integer
    
    ''' <summary>
    ''' ReleaseType and Stiffness are parallel arrays. They stay ByRef in the setter as well,
    ''' matching the getter.
    ''' </summary>
    <DispId(9)> _
    Function GetFoundationSpringUser( _
        ByVal Name As String, _
        ByRef ReleaseType As Integer(), _
        ByRef Stiffness As Double(), _
        ByRef LengthForLineSpring As Double, _
        ByRef AreaForAreaSpring As Double) _
        As Integer
    
    <DispId(10)> _
    Function SetFoundationSpringUser( _
        ByVal Name As String, _
        ByRef ReleaseType As Integer(), _
        ByRef Stiffness As Double(), _
        ByVal LengthForLineSpring As Double, _
        ByVal AreaForAreaSpring As Double) _
        As Integer
    
    ''' <summary>
    ''' Changes one degree of freedom, selected by DOF, without passing the full arrays to
    ''' SetFoundationSpringUser.
    ''' </summary>
    <DispId(11)> _
    Function SetFoundationSpringUserOneDOF( _
        ByVal Name As String, _
        ByVal DOF As Integer, _
        ByVal ReleaseType As Integer, _
        ByVal Stiffness As Double) _
        As Integer
    
End Interface
