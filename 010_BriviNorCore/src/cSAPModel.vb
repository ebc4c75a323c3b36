''' <summary>
''' Holds an in-memory analysis model as collections of materials, frame, area and cable properties
''' and other objects, with find-or-create methods that reuse a property whose key matches and
''' otherwise build and append a new one. Materials are the base of that chain: every creating path
''' looks its material up in Materails by usage or by Grade. AddStandardMaterials, or another
''' filling of Materails, should therefore run first, or new properties get no material. Only
''' Materails, Areas, AreaProps and Constraints exist after construction, so FrameProps and
''' CableProps must be assigned before the frame or cable methods run.
''' </summary>
Public Class cSapModel

#Region "Sap collections"
  Private _Materails As cSAPMaterials
  Public Property Materails() As cSAPMaterials
    Get
      Return _Materails
    End Get
    Set(value As cSAPMaterials)
      _Materails = value
    End Set
  End Property


  ''' <summary>
  ''' Frames, FrameProps, Cables, CableProps, Grids, Restraints, Solids and Groups are not created
  ''' by the constructor and stay Nothing until a caller assigns them.
  ''' </summary>
  Private _Frames As cSAPFrames
  Public Property Frames() As cSAPFrames
    Get
      Return _Frames
    End Get
    Set(value As cSAPFrames)
      _Frames = value
    End Set
  End Property

  Private _FrameProps As cSAPFrameProps
  Public Property FrameProps() As cSAPFrameProps
    Get
      Return _FrameProps
    End Get
    Set(value As cSAPFrameProps)
      _FrameProps = value
    End Set
  End Property

  Private _Cables As cSAPCables
  Public Property Cables() As cSAPCables
    Get
      Return _Cables
    End Get
    Set(value As cSAPCables)
      _Cables = value
    End Set
  End Property

  Private _CableProps As cSAPCableProps
  Public Property CableProps() As cSAPCableProps
    Get
      Return _CableProps
    End Get
    Set(value As cSAPCableProps)
      _CableProps = value
    End Set
  End Property

  Private _Grids As cSAPGrids
  Public Property Grids() As cSAPGrids
    Get
      Return _Grids
    End Get
    Set(value As cSAPGrids)
      _Grids = value
    End Set
  End Property

  Private _Restraints As cSAPRestraints
  Public Property Restraints() As cSAPRestraints
    Get
      Return _Restraints
    End Get
    Set(value As cSAPRestraints)
      _Restraints = value
    End Set
  End Property

  Private _Solids As cSAPSolids
  Public Property Solids() As cSAPSolids
    Get
      Return _Solids
    End Get
    Set(value As cSAPSolids)
      _Solids = value
    End Set
  End Property

  Private _Groups As cSAPGroups
  Public Property Groups() As cSAPGroups
    Get
      Return _Groups
    End Get
    Set(value As cSAPGroups)
      _Groups = value
    End Set
  End Property

  ''' <summary>
  ''' Areas, AreaProps and Constraints are created with the object, unlike the collections above.
  ''' </summary>
  Public Property Areas As New cSapAreas


  Private _AreaProps As New cSAPAreaProps
  Public Property AreaProps() As cSAPAreaProps
    Get
      Return _AreaProps
    End Get
    Set(value As cSAPAreaProps)
      _AreaProps = value
    End Set
  End Property

  Private _Constraints As New List(Of cSAPConstraint)
  Public Property Constraints() As List(Of cSAPConstraint)
    Get
      Return _Constraints
    End Get
    Set(value As List(Of cSAPConstraint))
      _Constraints = value
    End Set
  End Property

#End Region

#Region "New"
  Public Sub New()

    ' Only the material collection is created here; GetMaterailProp iterates it, so it must not be
    ' Nothing.
    Materails = New cSAPMaterials

  End Sub
#End Region

  ''' <summary>
  ''' Finds the first area property with this exact thickness whose material has the given usage;
  ''' entries without a material never match.
  ''' </summary>
  Public Function AddToAreaProps(ByVal inThickness As Double, ByVal inMatUsage As eStandardMatUsage) As cSAPAreaProp
    Dim iExisted As Boolean = False
    Dim i As Integer = 0
    For i = 0 To AreaProps.Count - 1
      If AreaProps.Item(i).Thickness = inThickness AndAlso AreaProps.Item(i).MatProp IsNot Nothing AndAlso AreaProps.Item(i).MatProp.Usage = inMatUsage Then
        ' Exit For leaves i at the matching index, which the Else branch returns.
        iExisted = True : Exit For
      End If
    Next
    If Not iExisted Then
      Dim myAreaProp As New cSAPAreaProp(inThickness)
      ' The material is whatever GetMaterailProp finds for the usage and is Nothing if no material
      ' has it; such a property can then never be matched by either AddToAreaProps overload.
      myAreaProp.MatProp = Me.GetMaterailProp(inMatUsage)
      AreaProps.Add(myAreaProp)
      Return myAreaProp
    Else
      Return AreaProps.Item(i)
    End If
  End Function

  ''' <summary>
  ''' Same find-or-create as the usage overload, but the material is matched by its Grade string.
  ''' Thickness is compared exactly, so 0.25 and 0.2500001 are different keys and the second creates
  ''' a new property.
  ''' </summary>
  Public Function AddToAreaProps(ByVal inThickness As Double, ByVal inMatGUID As String) As cSAPAreaProp
    Dim i As Integer = 0
    Dim iExisted As Boolean = False
    For i = 0 To AreaProps.Count - 1
      If AreaProps.Item(i).MatProp IsNot Nothing Then
        If AreaProps.Item(i).Thickness = inThickness And AreaProps.Item(i).MatProp.Grade = inMatGUID Then
          iExisted = True : Exit For
        End If
      End If
    Next
    If Not iExisted Then
      Dim myAreaProp As New cSAPAreaProp(inThickness)
      myAreaProp.MatProp = Me.GetMaterailProp(inMatGUID)
      AreaProps.Add(myAreaProp)
      Return myAreaProp
    Else
      Return AreaProps.Item(i)
    End If
  End Function

  Public Sub AddStandardMaterials(ByVal inZenleLixSapModel As BelvoTec.cSapModel)
    Dim myCount As Integer = 0
    Dim myNames() As String
    Dim myType As SAP2000v20.eMatType = SAP2000v20.eMatType.Concrete
    Dim mySTD As Integer
    Dim mydummy1 As String = "", mydummy2 As String = ""
    If inZenleLixSapModel IsNot Nothing Then
      ' Only concrete materials are requested from the passed model, and the returned count and
      ' names drive the loop below.
      inZenleLixSapModel.PropMaterial.GetNameList(myCount, myNames, SAP2000v20.eMatType.Concrete)
      Dim myMaterails = Materails
      ' The existing list is emptied before reading, so afterwards Materails holds only the
      ' model's concrete materials, even when there are none.
      myMaterails.Clear()
      For i As Integer = 0 To myCount - 1
        inZenleLixSapModel.PropMaterial.GetMaterial(myNames(i), myType, mySTD, mydummy1, mydummy2)
        ' Every imported material is tagged DeckSlab usage, so usage lookups for any other usage
        ' return Nothing afterwards; the last string written by GetMaterial is passed as the final
        ' argument.
        myMaterails.Add(New cSAPMaterial(myNames(i), eStandardMatUsage.DeckSlab, eMaterialTypes.Concrete, "United States", "Customary", mydummy2))
      Next
    End If
  End Sub

  ''' <summary>
  ''' Returns a grade name by usage: Cables gives A709Gr50 and every other usage gives 4000psi, so
  ''' the initial value is always overwritten.
  ''' </summary>
  Public Function GetMaterialName(ByVal inType As eStandardMatUsage) As String
    Dim myGrade As String = "A709Gr50"
    Select Case inType
      Case eStandardMatUsage.Cables
        myGrade = "A709Gr50"
      Case Else
        myGrade = "4000psi"
    End Select
    Return myGrade
  End Function
#Region "Prop Methods"
  ''' <summary>
  ''' Ensures that both end sections have a prismatic property, looked up by usage and section name.
  ''' When the sections differ, the returned property is the one for inXS2, since it is assigned
  ''' last.
  ''' </summary>
  Public Function GetFrameProperty(ByVal inMatUsage As eStandardMatUsage, ByVal inXS1 As cFrameSection, ByVal inXS2 As cFrameSection) As cSAPFrameProp
    Dim myProp As cSAPFrameProp = Nothing

    ' When IsSameWith holds, one property covers both ends and the second lookup is skipped.
    If inXS1.IsSameWith(inXS2) Then
      myProp = GetFrameProperty(inMatUsage, inXS1.Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatUsage, inXS1)
        FrameProps.Add(myProp)
      End If
    Else
      myProp = GetFrameProperty(inMatUsage, inXS1.Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatUsage, inXS1)
        FrameProps.Add(myProp)
      End If
      myProp = GetFrameProperty(inMatUsage, inXS2.Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatUsage, inXS2)
        FrameProps.Add(myProp)
      End If
    End If
    Return myProp
  End Function

  ''' <summary>
  ''' Grade-keyed twin of the method above: lookups match MatProp.Grade and name, and properties
  ''' without a material are skipped.
  ''' </summary>
  Public Function GetFrameProperty(ByVal inMatGUID As String, ByVal inMatUsage As eStandardMatUsage, ByVal inXS1 As cFrameSection, ByVal inXS2 As cFrameSection) As cSAPFrameProp
    Dim myProp As cSAPFrameProp = Nothing

    If inXS1.IsSameWith(inXS2) Then
      myProp = GetFrameProperty(inMatGUID, inXS1.Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatGUID, inMatUsage, inXS1)
        FrameProps.Add(myProp)
      End If
    Else
      myProp = GetFrameProperty(inMatGUID, inXS1.Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatGUID, inMatUsage, inXS1)
        FrameProps.Add(myProp)
      End If
      myProp = GetFrameProperty(inMatGUID, inXS2.Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatGUID, inMatUsage, inXS2)
        FrameProps.Add(myProp)
      End If
    End If
    Return myProp
  End Function


  ''' <summary>
  ''' Builds a non-prismatic property named inName over the sections in order. It first makes sure
  ''' each section has its own prismatic property, because the segments refer to the sections by
  ''' name.
  ''' </summary>
  Public Function GetFrameProperty(ByVal inMatUsage As eStandardMatUsage, ByVal inName As String, ByVal inCardinalPoint As Integer, ByVal inOffset1() As Double, _
                                    ByVal inOffset2() As Double, ByVal inXSs() As cFrameSection, ByVal inLengths() As Double) As cSAPFrameProp
    Dim myProp As cSAPFrameProp = Nothing

    For i As Integer = 0 To inXSs.Count - 1
      myProp = GetFrameProperty(inMatUsage, inXSs(i).Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatUsage, inXSs(i))
        FrameProps.Add(myProp)
      End If
    Next
    ' An existing property with this usage and name is returned unchanged, even if its sections or
    ' lengths differ from the arguments.
    myProp = GetFrameProperty(inMatUsage, inName)
    If myProp Is Nothing Then
      myProp = New cSAPFrameProp
      With myProp
        .Name = inName
        .MatProp = Me.GetMaterailProp(inMatUsage)
        .MatUsage = inMatUsage
        .NonPrismatic = True
        .CardinalPoint = inCardinalPoint
        .Offset1 = inOffset1
        .Offset2 = inOffset2
        ' One segment joins each pair of neighbouring sections. With sections A, B, C and lengths
        ' {4, 6}, ItemCount is 2, giving A to B over 4 and B to C over 6; inLengths needs at least
        ' ItemCount entries.
        .ItemCount = inXSs.Count - 1
        ' ReDim takes the upper bound, so ItemCount - 1 gives ItemCount slots, and a single
        ' section gives ItemCount 0 and empty arrays.
        ReDim .StartSec(.ItemCount - 1)
        ReDim .EndSec(.ItemCount - 1)
        ReDim .MyLength(.ItemCount - 1)
        ReDim .MyType(.ItemCount - 1)
        ReDim .EI33(.ItemCount - 1)
        ReDim .EI22(.ItemCount - 1)

        For i As Integer = 0 To inXSs.Count - 2
          .StartSec(i) = inXSs(i).Name
          .EndSec(i) = inXSs(i + 1).Name
          .MyLength(i) = inLengths(i)
          ' Every segment gets the same type code and unit stiffness factors; only the names and
          ' lengths vary.
          .MyType(i) = 2
          .EI33(i) = 1
          .EI22(i) = 1
        Next
      End With
      FrameProps.Add(myProp)
    End If
    Return myProp
  End Function

  ''' <summary>
  ''' Same construction as the usage overload, with the material looked up by Grade instead of
  ''' usage.
  ''' </summary>
  Public Function GetFrameProperty(ByVal inMatGUID As String, ByVal inMatUsage As eStandardMatUsage, ByVal inName As String, ByVal inCardinalPoint As Integer, ByVal inOffset1() As Double, _
                                    ByVal inOffset2() As Double, ByVal inXSs() As cFrameSection, ByVal inLengths() As Double) As cSAPFrameProp
    Dim myProp As cSAPFrameProp = Nothing

    For i As Integer = 0 To inXSs.Count - 1
      myProp = GetFrameProperty(inMatGUID, inXSs(i).Name)
      If myProp Is Nothing Then
        myProp = CreateFrameProperty(inMatGUID, inMatUsage, inXSs(i))
        FrameProps.Add(myProp)
      End If
    Next
    myProp = GetFrameProperty(inMatGUID, inName)
    If myProp Is Nothing Then
      myProp = New cSAPFrameProp
      With myProp
        .Name = inName
        .MatProp = Me.GetMaterailProp(inMatGUID)
        .MatUsage = inMatUsage
        .NonPrismatic = True
        .CardinalPoint = inCardinalPoint
        .Offset1 = inOffset1
        .Offset2 = inOffset2
        .ItemCount = inXSs.Count - 1
        ReDim .StartSec(.ItemCount - 1)
        ReDim .EndSec(.ItemCount - 1)
        ReDim .MyLength(.ItemCount - 1)
        ReDim .MyType(.ItemCount - 1)
        ReDim .EI33(.ItemCount - 1)
        ReDim .EI22(.ItemCount - 1)

        For i As Integer = 0 To inXSs.Count - 2
          .StartSec(i) = inXSs(i).Name
          .EndSec(i) = inXSs(i + 1).Name
          .MyLength(i) = inLengths(i)
          .MyType(i) = 2
          .EI33(i) = 1
          .EI22(i) = 1
        Next
      End With
      FrameProps.Add(myProp)
    End If
    Return myProp
  End Function

  ''' <summary>
  ''' Matches on usage, shape and the three dimensions using exact Double comparison; the first hit
  ''' in list order wins.
  ''' </summary>
  Private Function GetFrameProperty(ByVal inMatUsage As eStandardMatUsage, ByVal inXS As cFrameSection) As cSAPFrameProp
    For Each myProp As cSAPFrameProp In FrameProps
      'CompareProp 
      If myProp.MatUsage = inMatUsage And myProp.SectionType = inXS.Shape And myProp.T2 = inXS.TotalB And myProp.T3 = inXS.TotalD And myProp.WallT = inXS.WallT Then
        Return myProp
      End If
    Next
    Return Nothing
  End Function

  Private Function GetFrameProperty(ByVal inMatGUID As String, ByVal inXS As cFrameSection) As cSAPFrameProp
    For Each myProp As cSAPFrameProp In FrameProps
      'CompareProp 
      If myProp IsNot Nothing AndAlso myProp.MatProp IsNot Nothing Then
        If myProp.MatProp.Grade = inMatGUID And myProp.SectionType = inXS.Shape And myProp.T2 = inXS.TotalB And myProp.T3 = inXS.TotalD And myProp.WallT = inXS.WallT Then
          Return myProp
        End If
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Name-keyed lookup used by the public overloads: a name is reused only under the same usage, so
  ''' one section name can exist once per usage.
  ''' </summary>
  Private Function GetFrameProperty(ByVal inMatUsage As eStandardMatUsage, ByVal inXSName As String) As cSAPFrameProp
    For Each myProp As cSAPFrameProp In FrameProps
      'CompareProp 
      If myProp.MatUsage = inMatUsage And myProp.Name = inXSName Then
        Return myProp
      End If
    Next
    Return Nothing
  End Function

  Private Function GetFrameProperty(ByVal inMatGUID As String, ByVal inXSName As String) As cSAPFrameProp
    For Each myProp As cSAPFrameProp In FrameProps
      'CompareProp 
      If myProp IsNot Nothing AndAlso myProp.MatProp IsNot Nothing Then
        If myProp.MatProp.Grade = inMatGUID And myProp.Name = inXSName Then
          Return myProp
        End If
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Copies shape and dimensions from the section (TotalB to T2, TotalD to T3) but does not add the
  ''' result to FrameProps; each caller adds it itself.
  ''' </summary>
  Private Function CreateFrameProperty(ByVal inMatUsage As eStandardMatUsage, ByVal inXS As cFrameSection) As cSAPFrameProp
    Return New cSAPFrameProp With {.Name = inXS.Name,
                                   .SectionType = inXS.Shape,
                                   .MatProp = Me.GetMaterailProp(inMatUsage),
                                   .T2 = inXS.TotalB, .T3 = inXS.TotalD, .WallT = inXS.WallT,
                                   .MatUsage = inMatUsage}
  End Function

  Private Function CreateFrameProperty(ByVal inMatGUID As String, ByVal inMatUsage As eStandardMatUsage, ByVal inXS As cFrameSection) As cSAPFrameProp
    Return New cSAPFrameProp With {.Name = inXS.Name,
                                   .SectionType = inXS.Shape,
                                   .MatProp = Me.GetMaterailProp(inMatGUID),
                             .T2 = inXS.TotalB, .T3 = inXS.TotalD, .WallT = inXS.WallT,
                                   .MatUsage = inMatUsage}
  End Function

  ''' <summary>
  ''' Find-or-create shell property keyed by material usage and exact thickness, as in
  ''' AddToAreaProps.
  ''' </summary>
  Public Function GetShellProperty(ByVal inMatUsage As eStandardMatUsage, ByVal inTh1 As Double) As cSAPAreaProp
    Dim myProp As cSAPAreaProp = Nothing
    For Each iSTDProp As cSAPAreaProp In AreaProps
      If iSTDProp IsNot Nothing AndAlso iSTDProp.MatProp IsNot Nothing Then
        If iSTDProp.MatProp.Usage = inMatUsage And iSTDProp.Thickness = inTh1 Then
          myProp = iSTDProp : Exit For
        End If
      End If
    Next
    If myProp Is Nothing Then
      myProp = New cSAPAreaProp(inTh1)
      myProp.MatProp = Me.GetMaterailProp(inMatUsage)
      AreaProps.Add(myProp)
    End If
    Return myProp
  End Function

  ''' <summary>
  ''' Same as above, with the material matched by Grade.
  ''' </summary>
  Public Function GetShellProperty(ByVal GUID As String, ByVal inTh1 As Double) As cSAPAreaProp
    Dim myProp As cSAPAreaProp = Nothing
    For Each iSTDProp As cSAPAreaProp In AreaProps
      If iSTDProp IsNot Nothing AndAlso iSTDProp.MatProp IsNot Nothing Then
        If iSTDProp.MatProp.Grade = GUID And iSTDProp.Thickness = inTh1 Then
          myProp = iSTDProp : Exit For
        End If
      End If
    Next
    If myProp Is Nothing Then
      myProp = New cSAPAreaProp(inTh1)
      myProp.MatProp = Me.GetMaterailProp(GUID)
      AreaProps.Add(myProp)
    End If
    Return myProp
  End Function
  ''' <summary>
  ''' Matching ignores inName and uses only usage and diameter. Calling with C1 and then C2, both
  ''' with the same usage and diameter, returns the property named C1 both times.
  ''' </summary>
  Public Function GetCableProperty(ByVal inName As String, ByVal inMatUsage As eStandardMatUsage, ByVal inDia As Double) As cSAPCableProp
    Dim myProp As cSAPCableProp = Nothing
    For Each tProp As cSAPCableProp In CableProps
      If tProp.MatUsage = inMatUsage AndAlso tProp.T3 = inDia Then
        myProp = tProp
        Exit For
      End If
    Next
    If myProp Is Nothing Then
      myProp = New cSAPCableProp
      myProp.Name = inName
      myProp.MatProp = Me.GetMaterailProp(inMatUsage)
      myProp.T3 = inDia
      myProp.MatUsage = inMatUsage
      CableProps.Add(myProp)
    End If
    Return myProp
  End Function
#End Region

#Region "Get Mat"
  ''' <summary>
  ''' Returns the first material in list order with the given usage, or Nothing when none has it.
  ''' </summary>
  Public Function GetMaterailProp(ByVal inMatUsage As eStandardMatUsage) As cSAPMaterial
    Dim myProp As cSAPMaterial = Nothing
    For Each iSTDProp As cSAPMaterial In Materails
      If iSTDProp.Usage = inMatUsage Then
        myProp = iSTDProp : Exit For
      End If
    Next
    Return myProp
  End Function

  ''' <summary>
  ''' Matches Grade against the GUID argument and returns Nothing when no material matches.
  ''' </summary>
  Public Function GetMaterailProp(ByVal GUID As String) As cSAPMaterial
    Dim myProp As cSAPMaterial = Nothing
    For Each iSTDProp As cSAPMaterial In Materails
      If iSTDProp.Grade = GUID Then
        myProp = iSTDProp : Exit For
      End If
    Next
    Return myProp
  End Function
#End Region
End Class
