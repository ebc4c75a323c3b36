' Builds a structural model through the analysis application's API from an in-memory model
' description. InitializeZenleLixAPIModel loads the API assembly from a path and starts the
' application. It stores the resulting model object in the module-wide SapModel property, which
' PopulateSAPModel and its helpers then write into. PopulateSAPModel switches the present units to
' the database units and adds materials, frame sections and frames, cable sections and cables,
' shell sections and areas, and restraint points, in that order. It then defines the model's
' groups and restores the original units. Concrete frame sections are matched against sections
' already in the model so that equal ones are reused rather than duplicated.
Imports System.Reflection
Imports BelvoTec
Imports ZenleLixExternalEntity
Imports BriviNor.Core
Imports ZENLELIX.NAUtil.Gr3D
Imports System.Runtime.InteropServices

Public Module ModEntityFactory
#Region " Variables & Properties "

    Private _Callback As iCallback
    Public Property Callback() As iCallback
        Get
            Return _Callback
        End Get
        Set
            _Callback = Value
        End Set
    End Property

    ''' <summary>
    ''' Single model object shared by every method here; PopulateSAPModel and the merge-tolerance
    ''' read in AddLineObjects use it directly, so it must be set, by InitializeZenleLixAPIModel or
    ''' by assigning the property, before PopulateSAPModel runs, or those calls hit a null
    ''' reference.
    ''' </summary>
    Private _SapModel As BelvoTec.cSapModel
    Public Property SapModel As BelvoTec.cSapModel
        Get
            Return _SapModel
        End Get
        Set
            _SapModel = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns a new list of the four entity types in a fixed order; the Catch hands back whatever
    ''' was added before an exception.
    ''' </summary>
    Public Function GetEntityTypes() As List(Of eEntityType)
        Dim etypelist As New List(Of eEntityType)
        Try
            etypelist.Add(eEntityType.BridgeSuperStructure)
            etypelist.Add(eEntityType.Foundation)
            etypelist.Add(eEntityType.Support)
            etypelist.Add(eEntityType.PileCap)
            Return etypelist
        Catch ex As Exception
            Return etypelist
        End Try
    End Function
    ''' <summary>
    ''' Returns True once the API model is running and stored in the module's SapModel property, and
    ''' False if creating, starting or querying the application throws. Assembly.LoadFrom sits
    ''' before the Try, so an exception while loading the assembly from pathToSAP reaches the caller
    ''' instead of producing False.
    ''' </summary>
    Public Function InitializeZenleLixAPIModel(ByVal pathToSAP As String) As Boolean
        Dim asm As Assembly
        asm = Assembly.LoadFrom(pathToSAP)
        'Create an instance of a SapAutomation object
        Try
            Dim mySAP2000Object As cOAPI
            ' The object is created by its full type name through reflection, so the assembly at
            ' pathToSAP must contain that type; CreateInstance returns Nothing when it does not,
            ' and the next call then throws into the Catch.
            mySAP2000Object = asm.CreateInstance("ZENLELIX.ZenleLixBridge.API.SapObject")
            ' start zenlelix bridge
            mySAP2000Object.ApplicationStart()
            ' Get a reference to cSapModel to access all API classes and functions
            Dim SapModel As BelvoTec.cSapModel = mySAP2000Object.SapModel
            ' Code 6 maps to kN_m_C in GetSap2000Units.
            Dim units As eUnits = GetSap2000Units(6)
            ' A model that already has points is kept as it is; only an empty model is reset to a
            ' new one with those units.
            If SapModel.PointObj.Count() = 0 Then
                SapModel.InitializeNewModel(units)
            End If
            ' The module-qualified name is needed because the local SapModel declared above hides
            ' the module property.
            ModEntityFactory.SapModel = SapModel
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes all of inModel into the module's SapModel, which must already be set. Sections name
    ''' their material, and frames, cables and areas name their sections, so the Add calls must keep
    ''' this order. BFObj is only passed on to the helpers, where it tags frames and areas as bridge
    ''' foundation parts.
    ''' </summary>
    Public Sub PopulateSAPModel(ByVal inModel As BriviNor.Core.cSapModel, ByVal inNewBlank As Boolean, Optional ByVal BFObj As cBridgeFoundation = Nothing)
        ' Length factor multiplying every coordinate in the helpers; at 1.0 the inModel
        ' coordinates go in unchanged, read in database units.
        Dim lfact As Double = 1.0

        Dim tol As Double = 0
        SapModel.GetMergeTol(tol)

        If inNewBlank Then SapModel.File.NewBlank()

        Dim dbUnits As eUnits = SapModel.GetDatabaseUnits
        Dim presUnits As eUnits = SapModel.GetPresentUnits
        ' Everything is written while the present units equal the database units; the caller's
        ' present units were saved just above so they can be restored at the end.
        SapModel.SetPresentUnits(dbUnits)

        'Add Database Objects
        AddMaterials(inModel, SapModel, lfact)
        AddLineObjects(inModel, SapModel, lfact, BFObj)
        AddCableObjects(inModel, SapModel, lfact, BFObj)
        AddAreaObjects(inModel, SapModel, lfact, BFObj)
        AddRestraints(inModel, SapModel, lfact, BFObj)


        'Add Objects to Groups
        For g As Integer = 0 To inModel.Groups.Count - 1
            ' Groups are defined after all objects have been added and assigned; each call passes
            ' the group name, leaves the color argument at its default and sets a fixed series of
            ' flags.
            Dim gGroup As String = inModel.Groups(g).Name
            SapModel.GroupDef.SetGroup(gGroup, , True, True, True, True, True, True, True, True, False, False, True)
        Next
        ' Present units are restored only when every Add step returns normally; an exception from
        ' one of them leaves the database units as the present units.
        SapModel.SetPresentUnits(presUnits)
        SapModel.View.RefreshView(, True)
    End Sub

    ''' <summary>
    ''' Adds one material per entry in inModel.Materails, passing its type, region, standard, grade
    ''' and name; matName starts empty for each entry and goes in as the first argument.
    ''' </summary>
    Private Sub AddMaterials(ByVal inModel As BriviNor.Core.cSapModel, ByVal inSapModel As BelvoTec.cSapModel, ByVal inLfact As Double)
        For Each smat As cSAPMaterial In inModel.Materails
            Dim matName As String = ""
            inSapModel.PropMaterial.AddMaterial(matName, smat.MatType, smat.Region, smat.Stndard, smat.Grade, smat.Name)
        Next
    End Sub
    ''' <summary>
    ''' Writes frame sections first and frame objects second. Each prismatic section's name from
    ''' inModel is mapped in GivenNames to the name actually written, and fprop.Name is overwritten
    ''' with that name, so frames whose FrameProp is that same object refer to the written section.
    ''' </summary>
    Private Sub AddLineObjects(ByVal inModel As BriviNor.Core.cSapModel, ByVal inSapModel As BelvoTec.cSapModel, ByVal inLfact As Double, Optional ByVal BFObj As cBridgeFoundation = Nothing)
        Dim gCurSecName As String = Nothing
        Dim nFrmProps As Integer = Nothing
        Dim gYDim As New Double
        Dim gXDim As New Double
        Dim gWall2 As New Double
        Dim gWall1 As New Double
        Dim gNameSuffix As Integer = Nothing
        Dim gColor As Integer = Nothing
        Dim gNotes As String = Nothing
        Dim gGUID As String = Nothing
        Dim gFileName As String = ""
        Dim gCurSecType As eFrameSectionTypes
        Dim FramePropNames(0) As String
        Dim GivenNames As New Dictionary(Of String, String) ' each section's given name -> the name it is written under
        ' The name list is read once, before any section is added; each section made in the loop
        ' below is added to it.
        Call inSapModel.PropFrame.GetNameList(nFrmProps, FramePropNames, 0)
        Dim gMatProp As String = ""
        Dim mergeTol As Double = 0
        ' Dimensions that differ by no more than this merge tolerance count as equal when compared
        ' against existing sections.
        SapModel.GetMergeTol(mergeTol)
        'Set Frame Props
        For Each fprop As cSAPFrameProp In inModel.FrameProps
            ' Non-prismatic sections keep their given name and bypass the reuse check; their
            ' segments name the sections written above by the names they were written under.
            If fprop.NonPrismatic = True Then
                ' Start and end section names are looked up in GivenNames, so every section a
                ' non-prismatic entry refers to must come earlier in inModel.FrameProps; an
                ' unmapped name throws KeyNotFoundException. The non-prismatic entry itself is
                ' added to neither FramePropNames nor GivenNames.
                inSapModel.PropFrame.SetNonPrismatic(fprop.Name, _
                                                     fprop.ItemCount, Array.ConvertAll(fprop.StartSec, Function(n) GivenNames(n)), _
                                                      Array.ConvertAll(fprop.EndSec, Function(n) GivenNames(n)), fprop.MyLength, _
                                                       fprop.MyType, fprop.EI33, _
                                                        fprop.EI22)
            Else

                Dim gExists As Boolean = False
                ' The name from inModel is kept before fprop.Name is overwritten, so that it can
                ' be mapped at NextFrameProp.
                Dim gGivenName As String = fprop.Name
                ' Only these four concrete section types are written; any other type falls through
                ' without a Set call, keeps its name, and is still appended to the name list and
                ' mapped to itself.
                Select Case fprop.SectionType
                    Case eFrameSectionTypes.Concrete_Rectangular
                        gCurSecName = "FOUND_RECT"
                        gNameSuffix = 0
                        ' Candidate names join this prefix and a suffix counting up from 1. A
                        ' taken candidate is reused when its section is a rectangle with the same
                        ' material, case ignored, and both dimensions within mergeTol; otherwise
                        ' the next suffix is tried. The first free candidate becomes a new
                        ' section. Example: suffix 1 is a rectangle of another material, suffix 2
                        ' matches, so fprop gets the suffix 2 name and nothing is written.
                        Do
                            gNameSuffix = gNameSuffix + 1
                            gExists = False
                            fprop.Name = gCurSecName & "-" & _
                                      Format(gNameSuffix, "")

                            For nProp As Integer = 0 To nFrmProps - 1
                                ' List entries are trimmed and compared ignoring case, so names
                                ' differing only in surrounding spaces or letter case count as
                                ' taken.
                                If StrComp(fprop.Name, Trim(FramePropNames(nProp)), _
                                    vbTextCompare) = 0 Then
                                    gExists = True
                                    inSapModel.PropFrame.GetTypeOAPI(fprop.Name, gCurSecType)
                                    ' A taken name whose section has another type is never reused,
                                    ' but it still marks the candidate as taken.
                                    If gCurSecType = eFrameSectionTypes.Rectangular Then
                                        inSapModel.PropFrame.GetRectangle(fprop.Name, gFileName, gMatProp, gYDim, gXDim, gColor, gNotes, gGUID)
                                        If StrComp(gMatProp, fprop.MatProp.Name, _
                                           vbTextCompare) = 0 And
                                           Math.Abs(fprop.T3 - gYDim) <= mergeTol And
                                           Math.Abs(fprop.T2 - gXDim) <= mergeTol Then
                                            ' The jump skips the append below, because the reused
                                            ' name is already in the list, but it still records
                                            ' the mapping in GivenNames.
                                            GoTo NextFrameProp
                                        End If
                                    End If
                                End If

                            Next
                        Loop While (gExists)
                        ' Reached only when the candidate name is neither in the model nor among
                        ' the names written so far in this loop.
                        inSapModel.PropFrame.SetRectangle(fprop.Name, fprop.MatProp.Name, fprop.T3, fprop.T2)
                    Case eFrameSectionTypes.Concrete_Circle
                        ' Same search as the rectangle case, comparing only material and diameter
                        ' T3 against circle sections.
                        gCurSecName = "FOUND_CIRC"
                        gNameSuffix = 0
                        Do
                            gNameSuffix = gNameSuffix + 1
                            gExists = False
                            fprop.Name = gCurSecName & "-" & _
                                      Format(gNameSuffix, "")

                            For nProp As Integer = 0 To nFrmProps - 1
                                If StrComp(fprop.Name, Trim(FramePropNames(nProp)), _
                                    vbTextCompare) = 0 Then
                                    gExists = True
                                    inSapModel.PropFrame.GetTypeOAPI(fprop.Name, gCurSecType)
                                    If gCurSecType = eFrameSectionTypes.Circle Then
                                        inSapModel.PropFrame.GetCircle(fprop.Name, gFileName, gMatProp, gYDim, gColor, gNotes, gGUID)
                                        If StrComp(gMatProp, fprop.MatProp.Name, _
                                           vbTextCompare) = 0 And
                                           Math.Abs(fprop.T3 - gYDim) <= mergeTol Then
                                            GoTo NextFrameProp
                                        End If
                                    End If
                                End If

                            Next
                        Loop While (gExists)
                        inSapModel.PropFrame.SetCircle(fprop.Name, fprop.MatProp.Name, fprop.T3)
                    Case eFrameSectionTypes.Concrete_Pipe
                        ' A pipe is reused only when material, diameter T3 and wall thickness
                        ' WallT all match.
                        gCurSecName = "FOUND_PIPE"
                        gNameSuffix = 0
                        Do
                            gNameSuffix = gNameSuffix + 1
                            gExists = False
                            fprop.Name = gCurSecName & "-" & _
                                      Format(gNameSuffix, "")

                            For nProp As Integer = 0 To nFrmProps - 1
                                If StrComp(fprop.Name, Trim(FramePropNames(nProp)), _
                                    vbTextCompare) = 0 Then
                                    gExists = True
                                    inSapModel.PropFrame.GetTypeOAPI(fprop.Name, gCurSecType)
                                    If gCurSecType = eFrameSectionTypes.Pipe Then
                                        inSapModel.PropFrame.GetPipe(fprop.Name, gFileName, gMatProp, gYDim, gWall2, gColor, gNotes, gGUID)
                                        If StrComp(gMatProp, fprop.MatProp.Name, _
                                           vbTextCompare) = 0 And
                                           Math.Abs(fprop.T3 - gYDim) <= mergeTol And
                                           Math.Abs(fprop.WallT - gWall2) <= mergeTol Then
                                            GoTo NextFrameProp
                                        End If
                                    End If
                                End If

                            Next
                        Loop While (gExists)
                        inSapModel.PropFrame.SetPipe(fprop.Name, fprop.MatProp.Name, fprop.T3, fprop.WallT)
                    Case eFrameSectionTypes.Concrete_Rect_Tube
                        ' A tube must match material, T3 and T2, and WallT must match both of its
                        ' wall thicknesses, because SetTube writes WallT for both.
                        gCurSecName = "FOUND_TUBE"
                        gNameSuffix = 0
                        Do
                            gNameSuffix = gNameSuffix + 1
                            gExists = False
                            fprop.Name = gCurSecName & "-" & _
                                      Format(gNameSuffix, "")

                            For nProp As Integer = 0 To nFrmProps - 1
                                If StrComp(fprop.Name, Trim(FramePropNames(nProp)), _
                                    vbTextCompare) = 0 Then
                                    gExists = True
                                    inSapModel.PropFrame.GetTypeOAPI(fprop.Name, gCurSecType)
                                    If gCurSecType = eFrameSectionTypes.Box Then
                                        inSapModel.PropFrame.GetTube(fprop.Name, gFileName, gMatProp, gYDim, gXDim, gWall1, gWall2, gColor, gNotes, gGUID)
                                        If StrComp(gMatProp, fprop.MatProp.Name, _
                                           vbTextCompare) = 0 And
                                           Math.Abs(fprop.T3 - gYDim) <= mergeTol And
                                           Math.Abs(fprop.T2 - gXDim) <= mergeTol And
                                           Math.Abs(fprop.WallT - gWall1) <= mergeTol And
                                           Math.Abs(fprop.WallT - gWall2) <= mergeTol Then
                                            GoTo NextFrameProp
                                        End If
                                    End If
                                End If

                            Next
                        Loop While (gExists)
                        inSapModel.PropFrame.SetTube(fprop.Name, fprop.MatProp.Name, fprop.T3, fprop.T2, fprop.WallT, fprop.WallT)

                End Select
                ' The new name is appended so that later entries in this loop see it as taken;
                ' ReDim Preserve grows the array to nFrmProps + 1 slots. Example: with 3 names
                ' read, the first new section lands at index 3 and nFrmProps becomes 4.
                ReDim Preserve FramePropNames(nFrmProps)
                FramePropNames(nFrmProps) = fprop.Name
                nFrmProps += 1
NextFrameProp:
                ' Runs for created sections too, mapping the given name to the written one for
                ' later non-prismatic entries.
                GivenNames(gGivenName) = fprop.Name
            End If

        Next
        ' nFrame is the frame's index in inModel.Frames and is passed as the last argument when
        ' foundation parts are tagged.
        For nFrame As Integer = 0 To inModel.Frames.Count - 1
            Dim pName As String = String.Empty
            Dim gFrame As cSAPFrame = inModel.Frames(nFrame)
            Try
                ' pName comes back filled with the name the model assigned; the section is named
                ' by FrameProp.Name, which the section loop may have renamed.
                inSapModel.FrameObj.AddByCoord(gFrame.Pt1.X * inLfact, gFrame.Pt1.Y * inLfact, gFrame.Pt1.Z * inLfact, _
                                                gFrame.Pt2.X * inLfact, gFrame.Pt2.Y * inLfact, gFrame.Pt2.Z * inLfact, _
                                                 pName, gFrame.FrameProp.Name)

                If Not BFObj Is Nothing Then
                    ' Tagging needs a non-empty BridgeObject; the section's MatUsage tags a frame
                    ' as column, cofferdam or footing, and any other usage leaves it untagged.
                    If Not BFObj.BridgeObject Is Nothing And Not BFObj.BridgeObject = "" Then
                        If gFrame.FrameProp.MatUsage = eStandardMatUsage.Drilled_Co_Concrete Then
                            inSapModel.FrameObj.SetBridgeObjectFoundationFlag(pName, BFObj.BridgeObject, BFObj.SpanIndex, BFObj.FoundationIndex, SAP2000v20.eBridgeObjectFoundationPart.Column, nFrame)
                        ElseIf gFrame.FrameProp.MatUsage = eStandardMatUsage.Cofferdam Then
                            inSapModel.FrameObj.SetBridgeObjectFoundationFlag(pName, BFObj.BridgeObject, BFObj.SpanIndex, BFObj.FoundationIndex, SAP2000v20.eBridgeObjectFoundationPart.Cofferdam, nFrame)
                        ElseIf gFrame.FrameProp.MatUsage = eStandardMatUsage.Footing Then
                            inSapModel.FrameObj.SetBridgeObjectFoundationFlag(pName, BFObj.BridgeObject, BFObj.SpanIndex, BFObj.FoundationIndex, SAP2000v20.eBridgeObjectFoundationPart.Footing, nFrame)
                        End If
                    End If
                End If
                inSapModel.FrameObj.SetAutoMesh(pName, True, True, True, 0, 0)
                inSapModel.FrameObj.SetEndLengthOffset(pName, False, gFrame.Offseti, gFrame.Offsetj, 0.5)
                ' Releases are set only when all four arrays are present.
                If Not gFrame.II Is Nothing AndAlso Not gFrame.JJ Is Nothing AndAlso Not gFrame.StartValue Is Nothing AndAlso Not gFrame.EndValue Is Nothing Then
                    inSapModel.FrameObj.SetReleases(pName, gFrame.II, gFrame.JJ, gFrame.StartValue, gFrame.EndValue)
                End If
            Catch ex As Exception

            End Try
            ' Exceptions in the Try are swallowed. If one comes from AddByCoord, pName stays empty
            ' and the frame gets no axes, springs, groups or insertion point. One thrown later
            ' still lets these steps run.
            If pName <> "" Then
                ' These locals are re-initialized for each frame, so switching otype for the
                ' lateral spring does not carry into the next frame.
                Dim ipoint1 As Integer = 1
                Dim ndof1 As Integer = 1
                Dim soil1 As String = ""
                Dim otype As Integer = 2
                Dim method1 As Integer = 1
                Dim KOS(3) As Double
                Dim cOS As Double = 0
                Dim crack As Double = 0
                Dim bAddItem As Boolean = True
                Dim cSys As String = "Local"

                inSapModel.FrameObj.SetLocalAxes(pName, gFrame.XSAngle)

                'Top of Pile Axial Springs
                If gFrame.KSpring > 0 Then
                    ' KSpring is written twice at point 1 with otype 2, once with the add flag
                    ' True at angle cOS and again with False at cOS + 90.
                    inSapModel.FrameObj.SetSpring(pName, ipoint1, gFrame.KSpring, ndof1, soil1, otype, method1, cOS, KOS, crack, bAddItem, cSys)
                    inSapModel.FrameObj.SetSpring(pName, ipoint1, gFrame.KSpring, ndof1, soil1, otype, method1, cOS + 90, KOS, crack, False, cSys)
                End If

                'Top of Pile Lateral Springs
                If gFrame.ShearSpring > 0 Then
                    ' The lateral spring uses otype 1 and the add flag False, after any axial
                    ' springs.
                    otype = 1
                    inSapModel.FrameObj.SetSpring(pName, ipoint1, gFrame.ShearSpring, ndof1, soil1, otype, method1, cOS, KOS, crack, False, cSys)
                End If

                'Add Pile to Groups
                If Not gFrame.Groups Is Nothing Then
                    If gFrame.Groups.Count > 0 Then
                        For g As Integer = 0 To gFrame.Groups.Count - 1
                            inSapModel.FrameObj.SetGroupAssign(pName, gFrame.Groups(g))
                        Next
                    End If
                End If

                'Add Non-Pismatic Insertion Points
                If gFrame.FrameProp.NonPrismatic Then
                    ' Only frames with non-prismatic sections get an insertion point, taken from
                    ' the section's cardinal point and two offsets.
                    inSapModel.FrameObj.SetInsertionPoint(pName, gFrame.FrameProp.CardinalPoint, False, True, gFrame.FrameProp.Offset1, gFrame.FrameProp.Offset2)
                End If
            End If
            gFrame = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Cable sections are written as circles of diameter T3 under their own names, without the
    ''' reuse check. Each cable becomes a frame object between its two points, using its cable
    ''' section. Nothing here is inside a Try, so an exception ends PopulateSAPModel.
    ''' </summary>
    Private Sub AddCableObjects(ByVal inModel As BriviNor.Core.cSapModel, ByVal inSapModel As BelvoTec.cSapModel, ByVal inLfact As Double, Optional ByVal BFObj As cBridgeFoundation = Nothing)


        'Set Props
        For Each cprop As cSAPCableProp In inModel.CableProps
            inSapModel.PropFrame.SetCircle(cprop.Name, cprop.MatProp.Name, cprop.T3)
        Next

        For Each gCable As cSAPCable In inModel.Cables
            Dim gName As String = String.Empty
            inSapModel.FrameObj.AddByCoord(gCable.Pt1.X * inLfact, gCable.Pt1.Y * inLfact, gCable.Pt1.Z * inLfact, _
                                            gCable.Pt2.X * inLfact, gCable.Pt2.Y * inLfact, gCable.Pt2.Z * inLfact, _
                                             gName, gCable.CableProp.Name)
            ' Group assignment runs whatever AddByCoord returned, using gName as that call filled
            ' it.
            If Not gCable.Groups Is Nothing Then
                If gCable.Groups.Count > 0 Then
                    For g As Integer = 0 To gCable.Groups.Count - 1
                        inSapModel.FrameObj.SetGroupAssign(gName, gCable.Groups(g))
                    Next
                End If
            End If
            gCable = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Writes shell sections, then one four-corner area per entry in inModel.Areas with its
    ''' section, springs and groups. The spring arguments are declared once outside the loop; udir
    ''' and val are set before each call and bAddItem is reset for each area.
    ''' </summary>
    Private Sub AddAreaObjects(ByVal inModel As BriviNor.Core.cSapModel, ByVal inSapModel As BelvoTec.cSapModel, ByVal inLfact As Double, Optional ByVal BFObj As cBridgeFoundation = Nothing)
        'Set Props
        For Each aprop As cSAPAreaProp In inModel.AreaProps
            inSapModel.PropArea.SetShell(aprop.Name, aprop.ShellType, aprop.MatProp.Name, aprop.MatAng, aprop.Thickness, aprop.Bending)
        Next

        'Create Springs
        Dim ipoint As Integer = 1
        Dim val As Double = 0
        Dim ndof As Integer = 2
        Dim soilname As String = ""
        Dim udir As Integer = -1
        Dim dirtype As Integer = 2
        Dim dir12 As Integer = 2
        Dim KOS(3) As Double
        Dim cOS As Double = 0
        Dim bAddItem As Boolean = True
        Dim csys As String = "Local"

        For Each gArea As cSapArea In inModel.Areas
            ' Five slots per array, though only the first four are passed to AddByCoord.
            Dim XArray(4) As Double
            Dim YArray(4) As Double
            Dim ZArray(4) As Double
            Dim gName As String = String.Empty
            ' Points(0) is skipped, and Points(1) to Points(4) become corners 0 to 3. Example:
            ' length 5 fills XArray(0) to XArray(3). Length 4 fills three corners and the fourth
            ' stays at 0. Length 7 or more reaches XArray(5) and throws.
            For i As Integer = 1 To gArea.Points.Length - 1
                XArray(i - 1) = gArea.Points(i).X * inLfact
                YArray(i - 1) = gArea.Points(i).Y * inLfact
                ZArray(i - 1) = gArea.Points(i).Z * inLfact
            Next
            ' A return of 0 is treated as success here and below.
            Dim gRet As Integer = inSapModel.AreaObj.AddByCoord(4, XArray, YArray, ZArray, gName)
            ' Areas are tagged only as cofferdam or footing; gRet takes the tag call's result, so
            ' a failed tag skips the property, springs and groups for that area.
            If gRet = 0 And Not BFObj Is Nothing Then
                If Not BFObj.BridgeObject Is Nothing And Not BFObj.BridgeObject = "" Then
                    If gArea.MatUsage = eStandardMatUsage.Cofferdam Then
                        gRet = inSapModel.AreaObj.SetBridgeObjectFoundationFlag(gName, BFObj.BridgeObject, BFObj.SpanIndex, BFObj.FoundationIndex, SAP2000v20.eBridgeObjectFoundationPart.Cofferdam)
                    ElseIf gArea.MatUsage = eStandardMatUsage.Footing Then
                        gRet = inSapModel.AreaObj.SetBridgeObjectFoundationFlag(gName, BFObj.BridgeObject, BFObj.SpanIndex, BFObj.FoundationIndex, SAP2000v20.eBridgeObjectFoundationPart.Footing)
                    End If
                End If
            End If
            If gRet = 0 Then
                inSapModel.AreaObj.SetProperty(gName, gArea.AreaProp.Name)
                ' The reset is needed because the previous area left bAddItem False.
                bAddItem = True
                ' Only the bottom spring, with udir -1, passes the add flag True; KF1 to KF4
                ' follow with False and udir 1 to 4. Example: KBot 0 and KF2 500 give a single
                ' call, with udir 2, val 500 and the flag False.
                If gArea.Spring.KBot > 0 Then
                    udir = -1
                    val = gArea.Spring.KBot
                    inSapModel.AreaObj.SetSpring(gName, ipoint, val, ndof, soilname, udir, dirtype, dir12, False, KOS, cOS, bAddItem, csys)
                End If
                bAddItem = False
                If gArea.Spring.KF1 > 0 Then
                    udir = 1
                    val = gArea.Spring.KF1
                    inSapModel.AreaObj.SetSpring(gName, ipoint, val, ndof, soilname, udir, dirtype, dir12, False, KOS, cOS, bAddItem, csys)
                End If
                If gArea.Spring.KF2 > 0 Then
                    udir = 2
                    val = gArea.Spring.KF2
                    inSapModel.AreaObj.SetSpring(gName, ipoint, val, ndof, soilname, udir, dirtype, dir12, False, KOS, cOS, bAddItem, csys)
                End If
                If gArea.Spring.KF3 > 0 Then
                    udir = 3
                    val = gArea.Spring.KF3
                    inSapModel.AreaObj.SetSpring(gName, ipoint, val, ndof, soilname, udir, dirtype, dir12, False, KOS, cOS, bAddItem, csys)
                End If
                If gArea.Spring.KF4 > 0 Then
                    udir = 4
                    val = gArea.Spring.KF4
                    inSapModel.AreaObj.SetSpring(gName, ipoint, val, ndof, soilname, udir, dirtype, dir12, False, KOS, cOS, bAddItem, csys)
                End If
                If Not gArea.Groups Is Nothing Then
                    If gArea.Groups.Count > 0 Then
                        For g As Integer = 0 To gArea.Groups.Count - 1
                            inSapModel.AreaObj.SetGroupAssign(gName, gArea.Groups(g))
                        Next
                    End If
                End If
            End If
            gArea = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Adds one point per restraint at its scaled coordinates and gives it a restraint array or,
    ''' when IsSpring is set, a spring.
    ''' </summary>
    Private Sub AddRestraints(ByVal inModel As BriviNor.Core.cSapModel, ByVal inSapModel As BelvoTec.cSapModel, ByVal inLfact As Double, Optional ByVal BFObj As cBridgeFoundation = Nothing)
        Dim gGPointName As String = ""
        For i As Integer = 0 To inModel.Restraints.Count - 1
            ' Cleared on each pass so that a point that fails to be added does not reuse the
            ' previous point's name.
            gGPointName = ""
            Dim gPnt As cSAPRestraint = inModel.Restraints(i)
            inSapModel.PointObj.AddCartesian(gPnt.Point.X * inLfact, gPnt.Point.Y * inLfact, gPnt.Point.Z * inLfact, gGPointName)
            If gGPointName <> "" Then
                If gPnt.IsSpring = False Then
                    inSapModel.PointObj.SetRestraint(gGPointName, gPnt.GetAsArray)
                Else
                    inSapModel.PointObj.SetSpring(gGPointName, gPnt.GetAsSpring, , True, False)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Maps integer unit codes 1 to 16 onto eUnits; any other code matches no Case, and the
    ''' function returns the enum's default value.
    ''' </summary>
    Private Function GetSap2000Units(ByVal dbUnits As Integer) As eUnits
        Select Case dbUnits
            Case 1 : Return eUnits.lb_in_F
            Case 2 : Return eUnits.lb_ft_F
            Case 3 : Return eUnits.kip_in_F
            Case 4 : Return eUnits.kip_ft_F
            Case 5 : Return eUnits.kN_mm_C
            Case 6 : Return eUnits.kN_m_C
            Case 7 : Return eUnits.kgf_mm_C
            Case 8 : Return eUnits.kgf_m_C
            Case 9 : Return eUnits.N_mm_C
            Case 10 : Return eUnits.N_m_C
            Case 11 : Return eUnits.Ton_mm_C
            Case 12 : Return eUnits.Ton_m_C
            Case 13 : Return eUnits.kN_cm_C
            Case 14 : Return eUnits.kgf_cm_C
            Case 15 : Return eUnits.N_cm_C
            Case 16 : Return eUnits.Ton_cm_C
        End Select
    End Function

#End Region

End Module
