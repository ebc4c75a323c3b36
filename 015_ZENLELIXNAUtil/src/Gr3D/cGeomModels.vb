' Groups 3D geometry into nested models. cGeomModel holds an entity collection, a list of
' sub-models and grid systems, and passes each move, rotation, scale and color change on to them.
' cGeomModels is that list of sub-models. It keeps a Nothing placeholder at index 0 so items run
' 1..Count, and each of its operations loops over those items, so a change to a model reaches the
' whole tree. Bounds are gathered the same way, by passing one sBounds3D by reference through
' every sub-model and entity. Mirroring about a global plane uses those bounds to choose the
' mirror point.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Common.cXMLrw
Imports ZENLELIX.NAUtil.Common


Namespace Gr3D

    ''' <summary>
    ''' Implements iGeomEntity3D, so a model can itself sit inside cGeomModels as a sub-model of
    ''' another model.
    ''' </summary>
    Public Class cGeomModel
        Implements iGeomEntity3D
        ''' <summary>
        ''' Backing store for the interface properties Caption, DisplayTag, IDName, IsAlive,
        ''' ParentID and ParentType.
        ''' </summary>
        Private myEnt As sBaseEnt3D
        ''' <summary>
        ''' Name used by the constructors, ToView2D and Clone. It is separate from the interface
        ''' IDName property, which reads and writes myEnt.IDName instead.
        ''' </summary>
        Public IDName As String

        Public GridSystems As sGridSystems3D
        Public Entities As cGMEntities
        Public SubModels As cGeomModels
        Public Params As sParameterInTextSet
        Private myObjType As eZENLELIXObjectTypes
        ''' <summary>
        ''' Starts with empty entity and sub-model collections and object type Model; GridSystems
        ''' and Params keep their default values.
        ''' </summary>
        Public Sub New()
            IDName = "Model1"
            Entities = New cGMEntities(0)
            SubModels = New cGeomModels
            myObjType = eZENLELIXObjectTypes.Model
        End Sub
        Public Sub New(ByVal inID As String)
            IDName = inID
            Entities = New cGMEntities(0)
            SubModels = New cGeomModels
            myObjType = eZENLELIXObjectTypes.Model
        End Sub

        Public Function ToView2D(ByVal inPlane As ViewPlanes) As sView2D
            ' The view is named from IDName, a dash and the plane name. Only the direct Entities
            ' are projected; sub-models are not.
            Dim aView As New sView2D(IDName & "-" & inPlane.ToString)
            For ii = 1 To Entities.Count
                Dim aEnt As iGeomEntity3D = Entities.Item(ii)
                ' Each entity goes to the view list for its type, so ToGraphicEnt2D must return
                ' the matching 2D class for the cast to succeed. Entities of any other type are
                ' skipped.
                Select Case aEnt.EntityType
                    Case eGeomEntityTypes.Area
                        aView.Areas.Add(CType(aEnt.ToGraphicEnt2D(inPlane), cPolygon2D))
                    Case eGeomEntityTypes.Line
                        aView.Lines.Add(CType(aEnt.ToGraphicEnt2D(inPlane), cLine2D))
                    Case eGeomEntityTypes.DimLine
                        aView.DimLines.Add(CType(aEnt.ToGraphicEnt2D(inPlane), cDimLine2D))
                End Select
            Next
            Return aView
        End Function
        ''' <summary>
        ''' Returns a new collection holding the direct entities of the given type, or an empty one
        ''' when none match; sub-models are not searched.
        ''' </summary>
        Public Function GetEntities(ByVal inType As eGeomEntityTypes) As cGMEntities
            Dim aM As Integer = Entities.Count
            GetEntities = New cGMEntities(0)
            For ii = 1 To aM
                If Entities.Item(ii).EntityType = inType Then
                    GetEntities.Add(Entities.Item(ii))
                End If
            Next
        End Function
        ''' <summary>
        ''' Entities and the sub-model list are cloned item by item. GridSystems.Lines is cloned
        ''' into its own array, so the copy does not hold the original's array reference. Params,
        ''' myEnt and the object type are assigned directly.
        ''' </summary>
        Public Function Clone() As ZENLELIX.NAUtil.Gr3D.iGeomEntity3D Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Clone
            Dim aM As New cGeomModel(IDName)
            For ii = 1 To Entities.Count
                aM.Entities.Add(Entities.Item(ii).Clone)
            Next
            aM.SubModels = CType(SubModels.Clone, cGeomModels)
            aM.GridSystems = GridSystems
            If GridSystems.Lines IsNot Nothing Then aM.GridSystems.Lines = CType(GridSystems.Lines.Clone, sLine3D())
            aM.Params = Params
            aM.myEnt = myEnt
            aM.myObjType = myObjType
            Return aM
        End Function
        Public Sub AssignColor(ByVal inClr As Integer) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.AssignColor
            ' Colors every entity and then every sub-model, and each sub-model in turn colors its
            ' own contents.
            Entities.AssignColor(inClr)
            SubModels.AssignColor(inClr)
        End Sub

        Public Sub AlignFromLineToOrigin(ByVal inRefLine As ZENLELIX.NAUtil.Gr3D.sLine3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.AlignFromLineToOrigin

        End Sub

        Public Sub AlignFromOriginToLine(ByVal inRefLine As ZENLELIX.NAUtil.Gr3D.sLine3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.AlignFromOriginToLine

        End Sub

        Public Property Caption() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Caption
            Get
                Return myEnt.Caption
            End Get
            Set(ByVal inVal As String)
                myEnt.Caption = inVal
            End Set
        End Property
        Public Property DisplayTag() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.DisplayTag
            Get
                Return myEnt.DisplayTag
            End Get
            Set(ByVal inVal As String)
                myEnt.DisplayTag = inVal
            End Set
        End Property
        Public Property ObjType() As eZENLELIXObjectTypes Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.ObjType
            Get
                Return myObjType
            End Get
            Set(ByVal inVal As eZENLELIXObjectTypes)
                myObjType = inVal
            End Set
        End Property

        Public Function EntityType() As ZENLELIX.NAUtil.Gr3D.eGeomEntityTypes Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.EntityType
            Return eGeomEntityTypes.Model
        End Function
        Public Sub FromGraphicEntity2D(ByVal inEnt As ZENLELIX.NAUtil.Gr2D.iGraphicEntity2D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.FromGraphicEntity2D

        End Sub
        ''' <summary>
        ''' Starts from a bounds value built with 0.0 and lets every sub-model, then every entity,
        ''' update it by reference, so the result covers the whole tree.
        ''' </summary>
        Public Function GetBounds() As sBounds3D Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.GetBounds
            GetBounds = New sBounds3D(0.0)
            For ii = 1 To SubModels.Count
                SubModels.Item(ii).UpdateBounds(GetBounds)
            Next
            For ii = 1 To Entities.Count
                Entities.Item(ii).UpdateBounds(GetBounds)
            Next
        End Function
        Public Property IDName1() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.IDName
            Get
                Return myEnt.IDName
            End Get
            Set(ByVal Value As String)
                myEnt.IDName = Value
            End Set
        End Property
        Public Property IsAlive() As Boolean Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.IsAlive
            Get
                Return myEnt.IsAlive
            End Get
            Set(ByVal inVal As Boolean)
                myEnt.IsAlive = inVal
            End Set
        End Property

        ''' <summary>
        ''' Local planes are passed straight to the children. For global planes, the mirror point
        ''' comes from this model's bounds. The model is moved so its max X, mid Y and mid Z sit at
        ''' the origin, mirrored, then moved back. Example: bounds X 2..6, Y 0..4 and Z 0..2 move by
        ''' (−6, −2, −1) and back by (6, 2, 1).
        ''' </summary>
        Public Sub MirrorAboutAxis(ByVal inAxis As ZENLELIX.NAUtil.Gr3D.eMirrorPlaneTypes) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.MirrorAboutAxis
            Select Case inAxis
                Case eMirrorPlaneTypes.LocalXZ, eMirrorPlaneTypes.LocalYZ, eMirrorPlaneTypes.LocalXY
                    ' cGeomModels.MirrorAboutAxis does not read the False flag and mirrors each
                    ' sub-model through its own MirrorAboutAxis. A sub-model handed a global plane
                    ' therefore mirrors about a point taken from its own bounds.
                    SubModels.MirrorAboutAxis(inAxis, False)
                    Entities.MirrorAboutAxis(inAxis, False)
                Case eMirrorPlaneTypes.GlobalXY, eMirrorPlaneTypes.GlobalYZ, eMirrorPlaneTypes.GlobalXZ
                    ' The bounds are read once before the first move, so the same values undo it
                    ' afterwards.
                    Dim aB As sBounds3D = GetBounds()
                    Move(-aB.MaxX, -aB.MidY, -aB.MidZ)
                    Select Case inAxis
                        Case eMirrorPlaneTypes.GlobalXZ
                            SubModels.MirrorAboutAxis(eMirrorPlaneTypes.GlobalXZ, False)
                            Entities.MirrorAboutAxis(eMirrorPlaneTypes.GlobalXZ, False)
                        Case eMirrorPlaneTypes.GlobalYZ
                            SubModels.MirrorAboutAxis(eMirrorPlaneTypes.GlobalYZ, False)
                            Entities.MirrorAboutAxis(eMirrorPlaneTypes.GlobalYZ, False)
                        Case eMirrorPlaneTypes.GlobalXY
                            SubModels.MirrorAboutAxis(eMirrorPlaneTypes.GlobalXY, False)
                            Entities.MirrorAboutAxis(eMirrorPlaneTypes.GlobalXY, False)
                    End Select
                    Move(aB.MaxX, aB.MidY, aB.MidZ)
            End Select
        End Sub

        Public Sub MirrorAboutPlane(ByVal inPlane As ZENLELIX.NAUtil.Gr3D.sPlane) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.MirrorAboutPlane


        End Sub

        ''' <summary>
        ''' Entities, sub-models and grid systems are moved together so they stay aligned.
        ''' </summary>
        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Move
            Entities.Move(inDx, inDy, inDz)
            SubModels.Move(inDx, inDy, inDz)
            GridSystems.Move(inDx, inDy, inDz)
        End Sub

        Public Property ParentID() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.ParentID
            Get
                Return myEnt.ParentID
            End Get
            Set(ByVal Value As String)
                myEnt.ParentID = Value
            End Set
        End Property

        Public Property ParentType() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.ParentType
            Get
                Return myEnt.ParentType
            End Get
            Set(ByVal Value As String)
                myEnt.ParentType = Value
            End Set
        End Property

        Public Sub ReadFromXML(ByRef inFile As ZENLELIX.NAUtil.Common.cXMLFile, ByVal inEndTag As String) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.ReadFromXML

        End Sub

        ''' <summary>
        ''' Passes the rotation to entities, sub-models and grid systems, the same way Move does.
        ''' </summary>
        Public Sub Rotate(ByVal inAxis As ZENLELIX.NAUtil.Gr3D.eAxisDirections, ByVal inAngle As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Rotate
            Entities.Rotate(inAxis, inAngle)
            SubModels.Rotate(inAxis, inAngle)
            GridSystems.Rotate(inAxis, inAngle)
        End Sub

        Public Sub Rotate(ByVal inAxis As ZENLELIX.NAUtil.Gr3D.eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Rotate
            Entities.Rotate(inAxis, inCX, inCY)
            SubModels.Rotate(inAxis, inCX, inCY)
            GridSystems.Rotate(inAxis, inCX, inCY)
        End Sub

        Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As ZENLELIX.NAUtil.Gr3D.sLine3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Rotate
            Entities.Rotate(inAngle, inLine)
            SubModels.Rotate(inAngle, inLine)
        End Sub

        Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Scale
            Entities.Scale(inSx, inSy, inSz)
            SubModels.Scale(inSx, inSy, inSz)
            GridSystems.Scale(inSx, inSy, inSz)
        End Sub

        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.SelectAtPoint

        End Function

        Public Property Tag() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Tag
            Get
                Return ""
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Public Function ToGraphicEnt2D(ByVal inPlane As ZENLELIX.NAUtil.Common.ViewPlanes) As ZENLELIX.NAUtil.Gr2D.iGraphicEntity2D Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.ToGraphicEnt2D

        End Function

        Public Sub Transform(ByVal inMat As ZENLELIX.NAUtil.Gr3D.sMatrix) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.Transform

        End Sub

        ''' <summary>
        ''' Adds this model's geometry to a bounds value owned by the caller. GetBounds and
        ''' cGeomModels.UpdateBounds both rely on this to walk nested models.
        ''' </summary>
        Public Sub UpdateBounds(ByRef inBound As ZENLELIX.NAUtil.Gr3D.sBounds3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.UpdateBounds
            For ii = 1 To SubModels.Count
                SubModels.Item(ii).UpdateBounds(inBound)
            Next
            For ii = 1 To Entities.Count
                Entities.Item(ii).UpdateBounds(inBound)
            Next
        End Sub

        Public Sub WriteToXML(ByRef inFile As ZENLELIX.NAUtil.Common.cXMLFile, ByVal inTabs As Integer) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntity3D.WriteToXML

        End Sub

#Region "IComparable Implementation"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        End Function

#End Region

    End Class
    ''' <summary>
    ''' List of sub-models kept 1-based: Items(0) is always Nothing and Count is Items.Count − 1, so
    ''' loops run 1..Count.
    ''' </summary>
    Public Class cGeomModels
        Implements iGeomEntities3D

        Public Items As List(Of cGeomModel)
        Public Params As sParameterInTextSet
        Private myTag As String

        Public Sub New()
            Items = New List(Of cGeomModel)
            Items.Add(Nothing)
        End Sub
        ''' <summary>
        ''' Pre-fills inCount Nothing slots after the placeholder, so Count starts at inCount and
        ''' Add appends after those slots. The slots must be set through Item before any method that
        ''' loops over Count.
        ''' </summary>
        Public Sub New(ByVal inCount As Integer)
            Items = New List(Of cGeomModel)
            Items.Add(Nothing)
            For ii = 1 To inCount
                Items.Add(Nothing)
            Next
        End Sub

        ''' <summary>
        ''' Clones each item into a new list, which gets its own placeholder from its constructor.
        ''' </summary>
        Public Function Clone() As ZENLELIX.NAUtil.Gr3D.iGeomEntities3D Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Clone
            Dim aEntities3D As New cGeomModels
            For ii = 1 To Count()
                aEntities3D.Add(Items(ii).Clone)
            Next
            Return aEntities3D
        End Function
        ''' <summary>
        ''' Items is a List(Of cGeomModel), so the value is converted to cGeomModel when added, and
        ''' any other type fails at run time.
        ''' </summary>
        Public Sub Add(ByVal inVal As iGeomEntity3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Add
            Items.Add(inVal)
        End Sub
        ''' <summary>
        ''' Appends items 1..Count of another collection under the same conversion rule; a Nothing
        ''' collection is ignored.
        ''' </summary>
        Public Sub Add(ByVal inVal As iGeomEntities3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Add
            If Not inVal Is Nothing Then
                For ii = 1 To inVal.Count
                    Items.Add(inVal.Item(ii))
                Next
            End If
        End Sub

        Public Sub AssignDispTag(ByVal inTag As String) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.AssignDispTag

        End Sub
        Public Sub AssignColor(ByVal inClr As Integer) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.AssignColor
            For ii = 1 To Count()
                Items.Item(ii).AssignColor(inClr)
            Next
        End Sub

        ''' <summary>
        ''' Excludes the placeholder at index 0, so an empty list gives 0.
        ''' </summary>
        Public Function Count() As Integer Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Count
            Return Items.Count - 1
        End Function

        Public Function GetEntities(ByVal inType As ZENLELIX.NAUtil.Gr3D.eGeomEntityTypes) As ZENLELIX.NAUtil.Gr3D.cGMEntities Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.GetEntities
            Return Nothing
        End Function

        Public Function GetEntities(ByVal inObjType As String) As ZENLELIX.NAUtil.Gr3D.cGMEntities Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.GetEntities
            Return Nothing
        End Function

        Public Function GetEntities(ByVal inStartIndex As Integer, ByVal inEndIndex As Integer) As ZENLELIX.NAUtil.Gr3D.cGMEntities Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.GetEntities
            Return Nothing
        End Function

        ''' <summary>
        ''' Index is the 1-based position; index 0 returns the Nothing placeholder.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As iGeomEntity3D Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Item
            Get
                Return Items(Index)
            End Get
            Set(ByVal Value As iGeomEntity3D)
                Items(Index) = Value
            End Set
        End Property

        ''' <summary>
        ''' inFlipAsGroup is not read; each model mirrors on its own.
        ''' </summary>
        Public Sub MirrorAboutAxis(ByVal inAxis As ZENLELIX.NAUtil.Gr3D.eMirrorPlaneTypes, ByVal inFlipAsGroup As Boolean) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.MirrorAboutAxis
            For ii = 1 To Count()
                Items(ii).MirrorAboutAxis(inAxis)
            Next
        End Sub

        Public Sub MirrorAboutPlane(ByVal inPlane As ZENLELIX.NAUtil.Gr3D.sPlane, ByVal inFlipAsGroup As Boolean) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.MirrorAboutPlane

        End Sub

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double, ByVal inDz As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Move
            For ii = 1 To Count()
                Items(ii).Move(inDx, inDy, inDz)
            Next
        End Sub

        Public Sub ReadFromXML(ByRef inFile As ZENLELIX.NAUtil.Common.cXMLFile, ByVal inEndTag As String) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.ReadFromXML

        End Sub

        Public Function RemoveDuplicates() As ZENLELIX.NAUtil.Common.FunctionResponse Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.RemoveDuplicates

        End Function

        Public Sub Rotate(ByVal inAxis As ZENLELIX.NAUtil.Gr3D.eAxisDirections, ByVal inAngle As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Rotate
            For ii = 1 To Count()
                Items(ii).Rotate(inAxis, inAngle)
            Next
        End Sub

        Public Sub Rotate(ByVal inAxis As ZENLELIX.NAUtil.Gr3D.eAxisDirections, ByVal inCX As Double, ByVal inCY As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Rotate
            For ii = 1 To Count()
                Items(ii).Rotate(inAxis, inCX, inCY)
            Next
        End Sub

        Public Sub Rotate(ByVal inAngle As Double, ByVal inLine As ZENLELIX.NAUtil.Gr3D.sLine3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Rotate
            For ii = 1 To Count()
                Items(ii).Rotate(inAngle, inLine)
            Next
        End Sub

        Public Sub Scale(ByVal inSx As Double, ByVal inSy As Double, ByVal inSz As Double) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Scale
            For ii = 1 To Count()
                Items(ii).Scale(inSx, inSy, inSz)
            Next
        End Sub

        Public Sub SetItem(ByVal Index As Integer, ByVal inVal As ZENLELIX.NAUtil.Gr3D.iGeomEntity3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.SetItem

        End Sub

        Public Property Tag() As String Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Tag
            Get
                Return myTag
            End Get
            Set(ByVal Value As String)
                myTag = Value
            End Set
        End Property

        Public Sub Transform(ByVal inMat As ZENLELIX.NAUtil.Gr3D.sMatrix) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.Transform

        End Sub

        ''' <summary>
        ''' Passes one bounds value by reference through every model in turn.
        ''' </summary>
        Public Sub UpdateBounds(ByRef inBound As ZENLELIX.NAUtil.Gr3D.sBounds3D) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.UpdateBounds
            For ii = 1 To Count()
                Items(ii).UpdateBounds(inBound)
            Next
        End Sub

        Public Sub WriteToXML(ByRef inFile As ZENLELIX.NAUtil.Common.cXMLFile, ByVal inTabs As Integer) Implements ZENLELIX.NAUtil.Gr3D.iGeomEntities3D.WriteToXML

        End Sub

    End Class

End Namespace
