' Serves as a base for model objects: each member is an overridable hook with a neutral default
' result. The template, highlight and SAP methods do nothing beyond returning True or a new empty
' collection, ComputeBounds returns a fallback 100-unit box for out-of-range default bounds, and
' SubPropertyObjects returns Nothing. Subclasses override only the hooks they need.
Imports System.ComponentModel
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports ZenleLixExternalEntity

Public Class cObjectsModel
    Inherits ZENLELIX.NAUtil.Common.cBaseObject

#Region " CONSTRUCTOR "

    Public Sub New()
        ' Calls the parameterless base constructor, unlike the Boolean overload, which passes
        ' False and decides about Initialize itself.
        MyBase.new()
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        ' Initialize runs only when DoInitialize is True.
        If DoInitialize Then MyBase.Initialize()
    End Sub

#End Region

#Region " DESIGNER TEMPLATE "
    Protected myMouseClickCount As Integer = 0
    ''' <summary>
    ''' Declared with upper bound 0, so it starts with one element instead of being empty.
    ''' </summary>
    Protected myDrawnPoints(0) As sDrawingPoint
    Protected myCurrentMouseX As Double = 0
    Protected myCurrentMouseY As Double = 0

    ''' <summary>
    ''' This routine initializes the model with commonly used default values that are useful for this type of object.  Normally, called on a newly created object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function InitializeDefaultTemplate(ByVal inType As BridgeTemplateTypes, ByVal inCablePattern As StayCablePatternTypes, ByVal inEndPlanes As StayCablePlanes, ByVal inMidPlanes As StayCablePlanes) As Boolean
        ' Does nothing and reports success; subclasses supply the actual template.
        Return True
    End Function

    Public Overridable Function SetHighlighted(ByVal inVal As Boolean) As Boolean
        Return True
    End Function

#End Region

#Region " COMPUTE BOUNDS "

    ''' <summary>
    ''' Starts from a default sBounds3D and replaces it with a box from 0 to 100 on each axis when
    ''' its diagonal is implausibly large or under 200. That box's diagonal is 100 times the square
    ''' root of 3, about 173.2.
    ''' </summary>
    Public Overridable Function ComputeBounds() As sBounds3D
        Dim retval As New sBounds3D

        If retval.DiagonalLength > 1.7014117331926443E+38 Then
            retval = New sBounds3D(0, 0, 0,
                   100, 100, 100)
        ElseIf retval.DiagonalLength < 200 Then
            retval = New sBounds3D(0, 0, 0,
                    100, 100, 100)
        End If

        Return retval
    End Function

#End Region

#Region " SAP INTERFACE "

    ''' <summary>
    ''' Adds this object's children under its node in the model tree; none by default.
    ''' </summary>
    Public Overridable Sub UpdateTreeView(ByVal inNode As System.Windows.Forms.TreeNode, Optional ByVal inAddChildren As Boolean = True)
    End Sub

    ''' <summary>
    ''' Each SAP method returns a new empty collection, never Nothing, so an object that adds
    ''' nothing of that kind needs no override.
    ''' </summary>
    Public Overridable Function GetPointObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPPoints
        Return New cSAPPoints
    End Function

    Public Overridable Function GetFrameObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
        Return New cSAPFrames
    End Function

    Public Overridable Function GetCableObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPCables
        Return New cSAPCables
    End Function

    Public Overridable Function GetShellObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
        Return New cSapAreas
    End Function

    Public Overridable Function GetSolidObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As List(Of cSAPSolid)
        Return New List(Of cSAPSolid)
    End Function

    Public Overridable Function GetRestraintsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
        Return New cSAPRestraints
    End Function

    Public Overridable Function GetGridsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPGrids
        Return New cSAPGrids
    End Function

    Public Overridable Function GetGroupsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPGroups
        Return New cSAPGroups
    End Function

#End Region


    <Browsable(False)>
    Public Overridable Property SubPropertyObjects() As List(Of cSubProperyObject)
        Get
            ' Unlike the other hooks, this one returns Nothing, so callers must check for Nothing
            ' before iterating; the setter discards its value.
            Return Nothing
        End Get
        Set(ByVal value As List(Of cSubProperyObject))

        End Set
    End Property

End Class
