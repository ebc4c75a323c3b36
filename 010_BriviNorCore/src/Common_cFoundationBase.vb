' Holds one foundation's type, footing size, meshing and soil-spring inputs, and supports
' grouping, tree display, bounds, drawing and property-grid editing of foundations. FoundationBase
' copies go through InitializeMeFrom, which copies the scalar fields before cloning SoilData or
' rebuilding it from them, and clones Spring. FoundationGroup is a list that forwards tree, bounds
' and triangle requests to each non-null member and clones only the Alive ones.
' cSoilDataForKEditor loads a cSoilDataForK's layers into a table, shows them in a modal dialog,
' and writes accepted edits back into the same object.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Global.Common
Imports ZENLELIX.NAUtil.Gr3D

Public Class FoundationBase
    Inherits cBridgeComponent

    Public Enum FoundationTypes As Integer
        <ZENLELIX.ZenvoTia.cModelNamed.cDescription("Fixed")> Fixed = 0
        <ZENLELIX.ZenvoTia.cModelNamed.cDescription("Footing")> Footing = 1
        <ZENLELIX.ZenvoTia.cModelNamed.cDescription("Pile Group")> PileGroup = 2
    End Enum

    Public FoundationType As FoundationTypes

    Public FootingMaterialGUID As String
    Public LengthLx As Double
    Public LengthLy As Double
    Public Thickness As Double

    '--output 

    Public MaximumMeshSize As Double
    Protected XMeshes As New List(Of Double)
    Protected YMeshes As New List(Of Double)
    Public SoilCover As Double      '-Soil Cover 
    Public AverageKs As Double     '-Average Ks
    Public NKZones As Integer        '-Number of Ks Zones
    Public ShearFactor As Double
    Public SoilData As cSoilDataForK
    Public Spring As FoundationSpring
    Public ShearKFactor As Double

#Region "Constructors/Destructors/Clone"


    ''' <summary>
    ''' The parameterless form delegates with True, so a new foundation always runs the base
    ''' Initialize.
    ''' </summary>
    Public Sub New()
        Me.New(True)
    End Sub


    ''' <summary>
    ''' The base constructor gets False; the base Initialize runs only when DoInitialize is True.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then MyBase.Initialize()
    End Sub

    '' Purpose  : Allocates memory for and assigns initial values 
    ''            to a FoundationBase object.
    ''
    ''---------------------------------------------------------------------

    Public Sub New(ByVal value As FoundationBase)
        ' Passes False so the base constructor does not initialize; all state comes from the
        ' copied value.
        MyBase.New(False)
        Me.InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' A non-FoundationBase or Nothing source leaves vSetDefaults True, so only ShearFactor is
    ''' reset to 0.1. XMeshes and YMeshes are never copied, so a copy starts with empty mesh lists.
    ''' </summary>
    Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
        MyBase.InitializeMeFrom(inValue)
        Dim vSetDefaults As Boolean = True
        If inValue Is Nothing Then
        Else
            Dim FObj As FoundationBase = TryCast(inValue, FoundationBase)
            If FObj Is Nothing Then

            Else
                vSetDefaults = False
                Me.FoundationType = FObj.FoundationType

                Me.FootingMaterialGUID = FObj.FootingMaterialGUID
                Me.LengthLx = FObj.LengthLx
                Me.LengthLy = FObj.LengthLy
                Me.Thickness = FObj.Thickness

                Me.MaximumMeshSize = FObj.MaximumMeshSize

                Me.SoilCover = FObj.SoilCover
                Me.AverageKs = FObj.AverageKs
                Me.NKZones = FObj.NKZones
                Me.ShearKFactor = FObj.ShearKFactor
                Me.ShearFactor = FObj.ShearFactor

                ' NKZones, Thickness, AverageKs and ShearFactor are copied before this point, so a
                ' rebuilt SoilData uses the source's values rather than this object's zeros.
                If FObj.SoilData IsNot Nothing Then
                    Me.SoilData = FObj.SoilData.Clone
                Else
                    Call Me.UpdateSoilData()
                End If

                If FObj.Spring IsNot Nothing Then
                    Me.Spring = FObj.Spring.Clone
                End If

            End If

        End If
        If vSetDefaults Then
            Call Me.InitializeDefaultValues()
            Me.ShearFactor = 0.1
        End If
    End Sub

    Private Sub InitializeDefaultValues()

    End Sub

#End Region 'Constructors/Destructors/Clone

    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
        Return New FoundationBase(Me)
    End Function

    ''' <summary>
    ''' The layer thickness is Thickness split evenly over NKZones, e.g. Thickness 2.0 with NKZones
    ''' 4 gives 0.5. Because / is floating division, NKZones 0 yields Infinity or NaN instead of
    ''' throwing.
    ''' </summary>
    Protected Overridable Sub UpdateSoilData()
        Me.SoilData = New cSoilDataForK(2.0, Me.NKZones, Me.Thickness / Me.NKZones, Me.AverageKs, Me.ShearFactor)
    End Sub

#Region "Sub Properties"
    ''' <summary>
    ''' Hidden from the property grid. The getter returns a one-element list holding whatever
    ''' SubPropertyObject returns, and the setter discards its value.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            Dim vRet As New List(Of cSubProperyObject)
            vRet.Add(Me.SubPropertyObject)
            Return vRet
        End Get
        Set(value As List(Of cSubProperyObject))

        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing here, so SubPropertyObjects yields a list containing a single Nothing entry.
    ''' </summary>
    Public Overrides Function SubPropertyObject() As cSubProperyObject
        Return Nothing
    End Function

#End Region 'Sub Properties

End Class

Public Class FoundationGroup
    Inherits List(Of FoundationBase)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Nothing and non-Alive entries are dropped, so the clone can be shorter and member indices
    ''' can shift.
    ''' </summary>
    Public Function Clone() As FoundationGroup
        Dim vRet As New FoundationGroup
        For i As Integer = 0 To Me.Count - 1
            If Me(i) IsNot Nothing AndAlso Me(i).Alive Then
                vRet.Add(DirectCast(Me(i).Clone, FoundationBase))
            End If
        Next
        Return vRet
    End Function

    ''' <summary>
    ''' Each node's key and text are the foundation's Name, and its Tag holds the foundation itself,
    ''' so a selected node maps back to its object.
    ''' </summary>
    Public Sub UpdateTreeView(ByVal inNode As TreeNode, Optional ByVal inAddChildren As Boolean = True)
        For i As Integer = 0 To Me.Count - 1
            If Me(i) IsNot Nothing Then
                Dim vNode As TreeNode = AddToTreeNode(inNode, Me(i).Name, Me(i).Name, Me(i))
                If inAddChildren Then
                    Me(i).UpdateTreeView(vNode, inAddChildren)
                End If
            End If
        Next
    End Sub

    Private Function AddToTreeNode(ByVal inNode As TreeNode, ByVal inName As String, ByVal inText As String, ByVal inTag As Object) As TreeNode
        Dim vNode As TreeNode = inNode.Nodes.Add(inName, inText)
        vNode.Tag = inTag
        Return vNode
    End Function

    ''' <summary>
    ''' The bounds are passed ByRef, so every member extends the same accumulated box in turn.
    ''' </summary>
    Public Sub UpdateBounds(ByRef inB As sBounds3D)
        For i As Integer = 0 To Me.Count - 1
            If Me(i) IsNot Nothing Then
                Me(i).UpdateBounds(inB)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Entities from all non-null members are merged into one collection, and Nothing entities are
    ''' left out.
    ''' </summary>
    Public Function GetTriangles(ByVal inParentID As String, ByVal inDispSetting As DisplaySettings) As cGMEntities
        Dim vRet As New cGMEntities
        For i As Integer = 0 To Me.Count - 1
            If Me(i) IsNot Nothing Then
                Dim vEnts As cGMEntities = Me(i).GetTriangles(inParentID, inDispSetting)
                If vEnts IsNot Nothing Then
                    For j As Integer = 0 To vEnts.Count
                        If vEnts(j) IsNot Nothing Then
                            vRet.Add(vEnts(j))
                        End If
                    Next
                End If
            End If
        Next
        Return vRet
    End Function

    ''' <summary>
    ''' Only an empty start/end pair is written, so group members are not stored through this
    ''' method.
    ''' </summary>
    Public Overridable Sub AddToXMLStream(ByVal inStream As cXMLStream, ByVal inTag As String, ByVal inTab As String)
        inStream.WriteNodeStart(inTag, inTab)
        inStream.WriteNodeEnd(inTag, inTab)
    End Sub

    ''' <summary>
    ''' Reads lines until one whose tag equals inEndTag, consuming that line too, or until EOF;
    ''' everything before it is ignored.
    ''' </summary>
    Public Overridable Sub ExtractFromXMLStream(ByVal inStream As cXMLStream, ByVal inEndTag As String)
        Do While Not inStream.EOF
            inStream.ReadNextLine()
            If inStream.TagText = inEndTag Then
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Returns a new empty graphic model.
    ''' </summary>
    Friend Function GetGraphicModelFlatedBottom() As ZENLELIX.NAUtil.Gr2D.cGraphicModel
        Return New ZENLELIX.NAUtil.Gr2D.cGraphicModel
    End Function

End Class

Public Class cSoilDataForKEditor
    Inherits System.Drawing.Design.UITypeEditor


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Modal makes the property grid show a button that opens the dialog from EditValue.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Try
            ' Thickness and Ks columns always use these two unit types; the dialog receives them
            ' so it can interpret the entered numbers.
            Dim vUnitLen As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.length_in_   'Unit for the Layer Thickness
            Dim vUnitKs As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.ks_pci                'Unit for KZ

            Dim vl1Unit As String = xApp.UnitLabel(vUnitLen) 'Unit for the Layer Thickness
            Dim vKsUnit As String = xApp.UnitLabel(vUnitKs)                'Unit for KZ

            Dim vDlg As New fArrayEditor1D
            Dim vDataTable As New DataTable
            vDlg.ShowDefault = False
            vDlg.Column1Unit = vUnitLen 'Unit for the Layer Thickness
            vDlg.Column2Unit = vUnitKs                'Unit for KZ


            ' The four columns must stay in the same order as the ItemArray built for each layer
            ' below; the first column holds the 1-based row number.
            vDataTable.Columns.Add(" ")
            vDataTable.Columns.Add(String.Format("Layer Thickness, {0}", vl1Unit))
            vDataTable.Columns.Add(String.Format("Ks, {0}", vKsUnit))
            vDataTable.Columns.Add("Shear Factor")

            ' value must be a cSoilDataForK. Any other type throws here, and the Catch shows the
            ' message and returns value unchanged.
            Dim vData As cSoilDataForK = DirectCast(value, cSoilDataForK)
            Dim vRowNumber As Integer = 1

            vDlg.SoilProperties = vData.SoilProperties

            Dim vLayer As cSoilKVal
            Dim row As DataRow
            ' One table row per layer, e.g. the third layer becomes row number 3 with its
            ' thickness, KVal and ShearFactor formatted by FloatTxt.
            For Each vLayer In vData.Layers
                row = vDataTable.NewRow
                row.ItemArray = New Object() {vRowNumber, xApp.FloatTxt(vLayer.Thickness), _
                                               xApp.FloatTxt(vLayer.KVal), _
                                               xApp.FloatTxt(vLayer.ShearFactor)}
                vDataTable.Rows.Add(row)
                vRowNumber = vRowNumber + 1
            Next

            vDlg.Text = "Soil Layer Properties"

            HelpConnection.SetHelp(DirectCast(vDlg, Form), vDlg.HelpProvider1, 914, 730)

            vDlg.DataSource = vDataTable           'display
            Try
                ' Only OK applies changes, and UpdateFromDataTable edits vData in place, so the
                ' original value object is returned with the edits.
                If vDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    vData.UpdateFromDataTable(vDlg.DataSource)

                End If
            Finally
                ' The dialog is disposed even when ShowDialog or the update throws.
                vDlg.Dispose()
            End Try
            Return value
        Catch ex As Exception
            MsgBox(ex.Message)
            Return value
        End Try
        Return Nothing
    End Function

End Class
