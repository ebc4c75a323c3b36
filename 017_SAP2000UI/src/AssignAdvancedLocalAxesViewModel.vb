' Backs a dialog for setting the advanced local axes of a joint, frame, area, solid or link, using
' two vector specifications: an axial reference vector and a plane reference vector. The
' constructor turns the incoming specifications into display strings, such as plane descriptions,
' direction labels, coordinate system names and point names. It then builds the combo box lists
' from the live SAPData arrays and creates the view. While the dialog is open, the setters and
' ResetFormToDefaultValues keep each string selection and its enum field in step. They also raise
' PropertyChanged so the bound panels show or hide. OK validates the view, converts the names back
' into indices with CallBackDefinitions.GetIndex, writes everything into _AxialVector and
' _PlaneVector, and closes the view; callers then read the AxialVector and PlaneVector properties.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.Linq.Expressions
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia.fFormBaseZero

Namespace SAP2000UI
''' <summary>
''' View model for the advanced local axes dialog; _AxesFor, set once in the constructor, selects
''' the plane choices, window title, help topics, axial panel width and reset defaults.
''' </summary>
Public Class AssignAdvancedLocalAxesViewModel
    Inherits ViewModelBase

#Region "Constructor"
    ''' <summary>
    ''' parent must be a non-null ViewModelBaseAssign, because its View becomes the owner passed to
    ''' CreateView at the end; the two vector specifications supply every initial selection shown in
    ''' the dialog.
    ''' </summary>
    Public Sub New(
                  ByRef parent As ViewModelBaseAssign,
                  ByVal axesFor As eAxesFor,
                  ByVal myLocalPlane2 As ePlane2,
                  ByVal myAxialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification,
                  ByVal myPlaneVector As CSIMDIForm.SAP2000Form.TYVectorSpecification,
                  Optional ByVal viewAction As eViewAction = eViewAction.NotSpecified
                 )
        ' DefaultViewAction returns Add, so an unspecified action and an Edit request both end up
        ' as Add; no other value is rewritten.
        If viewAction = eViewAction.NotSpecified Then viewAction = DefaultViewAction()
        If viewAction = eViewAction.Edit Then viewAction = eViewAction.Add
        _ActualViewAction = viewAction
        _Parent = parent
        ' Fails fast with cException before any list or SAPData lookup is done, so a dialog
        ' without an owner is never built.
        If _Parent Is Nothing OrElse Not TypeOf _Parent Is ViewModelBaseAssign Then Throw New cException("Parent must be specified and must be of type ViewModelBaseAssign!")

        'Set up the plane 2 list.
        Select Case axesFor
            ' Frame and link objects only offer the two planes that contain local axis 1; the list
            ' holds descriptions such as "Plane 1-2", not enum values.
            Case eAxesFor.Frame, eAxesFor.Link
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane12))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane13))
            ' Area objects only offer the two planes that contain local axis 3.
            Case eAxesFor.Area
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane31))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane32))
            ' Joints and solids get all six ordered axis pairs; an eAxesFor value outside these
            ' cases leaves the plane list empty.
            Case eAxesFor.Joint, eAxesFor.Solid
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane12))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane13))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane21))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane23))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane31))
                _Plane2List.Add(cEnumTypeConverter.GetEnumDescription(ePlane2.Plane32))
        End Select


        'Set up the "direction" name combo box lists
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusX))
        ' The direction list follows this Add order, so +SA is listed before +SB even though
        ' PlusSB has the lower enum value (7 against 8); all plus entries come before all minus
        ' entries.
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusY))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusZ))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusCR))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusCA))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusCZ))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusSA))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusSB))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.PlusSR))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusX))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusY))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusZ))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusCR))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusCA))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusCZ))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusSA))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusSB))
        _DirNameList.Add(cEnumTypeConverter.GetEnumDescription(eCoordinateDirection.MinusSR))

        'Set up the form members from the incoming parameters.
        _AxesFor = axesFor
        ' The selected plane string is derived from the incoming enum so the combo box opens on
        ' the caller's plane, for example Plane31 shows as "Plane 3-1".
        _Plane2 = myLocalPlane2
        _SelectedPlane2 = cEnumTypeConverter.GetEnumDescription(_Plane2)
        ' The dialog works on _AxialVector and _PlaneVector from here on; OK writes the user's
        ' choices into these two fields, and the public AxialVector and PlaneVector properties
        ' return them.
        _AxialVector = myAxialVector.Clone
        _PlaneVector = myPlaneVector.Clone

        'Default values for the name of the coordinate system
        Dim axialCoordSystemName As String = ""
        ' An empty name means there is no usable incoming coordinate system; UpdateCSysNameList
        ' then falls back to the first entry of the sorted list.
        Dim planeCoordSystemName As String = ""

        ' SAPData.CoordSystem is read with 1-based indices, so csys is used only when it lies in
        ' 1..NumberCoordSystems and that system is alive; for example csys 0 or a deleted system
        ' leaves the name empty.
        If _AxialVector.csys > 0 AndAlso _AxialVector.csys <= _
          SAPData.NumberCoordSystems Then
            ' The alive check is nested so the array is indexed only after the range test has
            ' passed.
            If SAPData.CoordSystem(_AxialVector.csys).alive Then
                axialCoordSystemName = SAPData.CoordSystem(_AxialVector.csys).csname
            End If
        End If
        If _PlaneVector.csys > 0 AndAlso _PlaneVector.csys <= _
          SAPData.NumberCoordSystems Then
            If SAPData.CoordSystem(_PlaneVector.csys).alive Then
                planeCoordSystemName = SAPData.CoordSystem(_PlaneVector.csys).csname
            End If
        End If

        'Update the coordinate system lists.
        UpdateCSysNameList(axialCoordSystemName, planeCoordSystemName)

        'Put the data in the form variables for data entry.
        _AxialVectorOpt = _AxialVector.vectoption
        ' dir1 is kept both as the enum and as its description string; the string drives the combo
        ' box and the enum is what OK writes back.
        _AxialDir1 = _AxialVector.dir1
        _AxialSelectedDirName1 = cEnumTypeConverter.GetEnumDescription(_AxialDir1)

        ' Each point selection starts as the application's "none" text and is replaced only when
        ' the index refers to an existing, alive point object.
        _AxialSelectedPointName1 = xApplication.ZenleLixTextNone
        ' Point1 must lie in 1..NumberPointObjects; 0 or an out-of-range index keeps the "none"
        ' text.
        If _AxialVector.Point1 > 0 And _AxialVector.Point1 <= _
          SAPData.NumberPointObjects Then
            If SAPData.PointObjects(_AxialVector.Point1).alive Then
                _AxialSelectedPointName1 = _
                  SAPData.PointObjects(_AxialVector.Point1).Name
            End If
        End If

        ' Same range and alive test as the first axial point, applied to Point2.
        _AxialSelectedPointName2 = xApplication.ZenleLixTextNone
        If _AxialVector.Point2 > 0 And _AxialVector.Point2 <= _
          SAPData.NumberPointObjects Then
            If SAPData.PointObjects(_AxialVector.Point2).alive Then
                _AxialSelectedPointName2 = _
                  SAPData.PointObjects(_AxialVector.Point2).Name
            End If
        End If

        ' The plane vector carries two directions (dir1 and dir2), while the axial vector uses
        ' only dir1.
        _PlaneVectorOpt = _PlaneVector.vectoption
        _PlaneDir1 = _PlaneVector.dir1
        _PlaneSelectedDirName1 = cEnumTypeConverter.GetEnumDescription(_PlaneDir1)
        _PlaneDir2 = _PlaneVector.dir2
        _PlaneSelectedDirName2 = cEnumTypeConverter.GetEnumDescription(_PlaneDir2)

        ' Plane points use the same 1-based range and alive rules as the axial points.
        _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone
        If _PlaneVector.Point1 > 0 And _PlaneVector.Point1 <= _
          SAPData.NumberPointObjects Then
            If SAPData.PointObjects(_PlaneVector.Point1).alive Then
                _PlaneSelectedPointName1 = _
                  SAPData.PointObjects(_PlaneVector.Point1).Name
            End If
        End If

        ' Same test for the plane vector's second point.
        _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone
        If _PlaneVector.Point2 > 0 And _PlaneVector.Point2 <= _
          SAPData.NumberPointObjects Then
            If SAPData.PointObjects(_PlaneVector.Point2).alive Then
                _PlaneSelectedPointName2 = _
                  SAPData.PointObjects(_PlaneVector.Point2).Name
            End If
        End If

        ' Rebuilds the coordinate system list with the names resolved above; a name is kept only
        ' if it is still in the alive list.
        UpdateCSysNameList(axialCoordSystemName, planeCoordSystemName)
        ' Fills the point list and re-applies the four point names; a name that is not in the
        ' alive list is replaced by the "none" text.
        UpdatePointNameList(_AxialSelectedPointName1, _AxialSelectedPointName2,
                            _PlaneSelectedPointName1, _PlaneSelectedPointName2)

        ' The view is created last, so every list and selection it binds to already holds its
        ' initial value.
        CreateView(ViewEnum.AssignAdvancedLocalAxes, _Parent.View)

    End Sub

#End Region 'Constructor

#Region "Read/Write Properties for Binding"

    ''' <summary>
    ''' Result for the axial reference vector; it holds the caller's values until OK writes the
    ''' dialog's selections into it.
    ''' </summary>
    Public ReadOnly Property AxialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification
        Get
            Return _AxialVector
        End Get
    End Property
    ''' <summary>
    ''' Written field by field in OK and read in SetTextBox for the current vecx, vecy and vecz
    ''' values.
    ''' </summary>
    Private _AxialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification

    ''' <summary>
    ''' Result for the plane reference vector, filled by OK in the same way as AxialVector.
    ''' </summary>
    Public ReadOnly Property PlaneVector As CSIMDIForm.SAP2000Form.TYVectorSpecification
        Get
            Return _PlaneVector
        End Get
    End Property
    Private _PlaneVector As CSIMDIForm.SAP2000Form.TYVectorSpecification

    ''' <summary>
    ''' Enum form of SelectedPlane2; the setter of SelectedPlane2 and ResetFormToDefaultValues keep
    ''' the two in step.
    ''' </summary>
    Public ReadOnly Property Plane2 As ePlane2
        Get
            Return _Plane2
        End Get
    End Property
    Private _Plane2 As ePlane2

    ''' <summary>
    ''' Returns a new list on every read, so a binding target cannot change the internal list; the
    ''' contents are fixed in the constructor.
    ''' </summary>
    Public ReadOnly Property Plane2List As List(Of String)
        Get
            Dim retVal As New List(Of String)
            For i As Integer = 0 To _Plane2List.Count - 1
                retVal.Add(_Plane2List(i))
            Next i
            Return retVal
        End Get
    End Property
    Private _Plane2List As New List(Of String)

    ''' <summary>
    ''' Bound to the plane combo box; the setter maps the chosen description back to its ePlane2
    ''' value, for example "Plane 3-2" gives Plane32 (32).
    ''' </summary>
    Public Property SelectedPlane2 As String
        Get
            Return _SelectedPlane2
        End Get
        Set(value As String)
            _SelectedPlane2 = value
            _Plane2 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(ePlane2), _SelectedPlane2)
        End Set
    End Property
    Private _SelectedPlane2 As String

    ''' <summary>
    ''' Changing the option also raises PropertyChanged for the four derived axial Booleans, so the
    ''' panels bound to them switch together with the option.
    ''' </summary>
    Public Property AxialVectorOpt As eVectorOption
        Get
            Return _AxialVectorOpt
        End Get
        Set(value As eVectorOption)
            _AxialVectorOpt = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, eVectorOption)(Function(obj) obj.AxialVectorOpt))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptCoordinateDirectionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptTwoJointsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptTwoJointsNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptUserVectorSelected))
        End Set
    End Property
    Private _AxialVectorOpt As eVectorOption

    ''' <summary>
    ''' Returns a copy of the alive, sorted coordinate system names built by UpdateCSysNameList.
    ''' </summary>
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            Dim retVal As New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                retVal.Add(_CSysNameList(i))
            Next i
            Return retVal
        End Get
    End Property
    Private _CSysNameList As New List(Of String)
    ''' <summary>
    ''' For each position in _CSysNameList, this holds the 1-based SAPData.CoordSystem index of that
    ''' name; UpdateCSysNameList rebuilds it every time it runs.
    ''' </summary>
    Private _CSysIndexList() As Integer

    ''' <summary>
    ''' Holds a coordinate system name, not an index; OK converts it with
    ''' CallBackDefinitions.GetIndex.
    ''' </summary>
    Public Property AxialSelectedCSysName As String
        Get
            Return _AxialSelectedCSysName
        End Get
        Set(value As String)
            _AxialSelectedCSysName = value
        End Set
    End Property
    Private _AxialSelectedCSysName As String

    ''' <summary>
    ''' Copy of the eighteen direction labels added in the constructor.
    ''' </summary>
    Public ReadOnly Property DirNameList As List(Of String)
        Get
            Dim retVal As New List(Of String)
            For i As Integer = 0 To _DirNameList.Count - 1
                retVal.Add(_DirNameList(i))
            Next i
            Return retVal
        End Get
    End Property
    Private _DirNameList As New List(Of String)

    ''' <summary>
    ''' The setter maps a label such as "+Z" back to PlusZ (3) and stores it in _AxialDir1, which OK
    ''' writes to dir1.
    ''' </summary>
    Public Property AxialSelectedDirName1 As String
        Get
            Return _AxialSelectedDirName1
        End Get
        Set(value As String)
            _AxialSelectedDirName1 = value
            _AxialDir1 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCoordinateDirection), _AxialSelectedDirName1)
        End Set
    End Property
    Private _AxialSelectedDirName1 As String
    Private _AxialDir1 As eCoordinateDirection

    ''' <summary>
    ''' Copy of the point names from the last UpdatePointNameList call, including the "none" entry.
    ''' </summary>
    Public ReadOnly Property PointNameList As List(Of String)
        Get
            Dim retVal As New List(Of String)
            For i As Integer = 0 To _PointNameList.Count - 1
                retVal.Add(_PointNameList(i))
            Next i
            Return retVal
        End Get
    End Property
    Private _PointNameList As New List(Of String)
    ''' <summary>
    ''' For each position in _PointNameList, this holds the 1-based SAPData.PointObjects index; an
    ''' entry whose name is not a point object, such as the "none" text, gets IndexOf -1 + 1 = 0.
    ''' </summary>
    Private _PointIndexList() As Integer

    ''' <summary>
    ''' Holds a point name; OK turns it into Point1 through CallBackDefinitions.GetIndex.
    ''' </summary>
    Public Property AxialSelectedPointName1 As String
        Get
            Return _AxialSelectedPointName1
        End Get
        Set(value As String)
            _AxialSelectedPointName1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedPointName1))
        End Set
    End Property
    Private _AxialSelectedPointName1 As String

    ''' <summary>
    ''' Second axial point name; OK turns it into Point2.
    ''' </summary>
    Public Property AxialSelectedPointName2 As String
        Get
            Return _AxialSelectedPointName2
        End Get
        Set(value As String)
            _AxialSelectedPointName2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedPointName2))
        End Set
    End Property
    Private _AxialSelectedPointName2 As String

    ''' <summary>
    ''' Axial X component as a cValueDouble; ResetFormToDefaultValues and OK use its Value member,
    ''' so the object must be assigned before either of them runs.
    ''' </summary>
    Public Property AxialVectorX As cValueDouble
        Get
            Return _AxialVectorX
        End Get
        Set(value As cValueDouble)
            _AxialVectorX = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorX))
        End Set
    End Property
    Private _AxialVectorX As cValueDouble

    ''' <summary>
    ''' Axial Y component, handled the same way as AxialVectorX.
    ''' </summary>
    Public Property AxialVectorY As cValueDouble
        Get
            Return _AxialVectorY
        End Get
        Set(value As cValueDouble)
            _AxialVectorY = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorY))
        End Set
    End Property
    Private _AxialVectorY As cValueDouble

    ''' <summary>
    ''' Axial Z component, handled the same way as AxialVectorX.
    ''' </summary>
    Public Property AxialVectorZ As cValueDouble
        Get
            Return _AxialVectorZ
        End Get
        Set(value As cValueDouble)
            _AxialVectorZ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorZ))
        End Set
    End Property
    Private _AxialVectorZ As cValueDouble

    ''' <summary>
    ''' Like AxialVectorOpt, this setter also raises PropertyChanged for the four derived plane
    ''' Booleans.
    ''' </summary>
    Public Property PlaneVectorOpt As eVectorOption
        Get
            Return _PlaneVectorOpt
        End Get
        Set(value As eVectorOption)
            _PlaneVectorOpt = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, eVectorOption)(Function(obj) obj.PlaneVectorOpt))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptCoordinateDirectionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptTwoJointsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptTwoJointsNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptUserVectorSelected))
        End Set
    End Property
    Private _PlaneVectorOpt As eVectorOption

    ''' <summary>
    ''' Name of the plane vector's coordinate system; UpdateCSysNameList overwrites it whenever the
    ''' name is not in the alive list.
    ''' </summary>
    Public Property PlaneSelectedCSysName As String
        Get
            Return _PlaneSelectedCSysName
        End Get
        Set(value As String)
            _PlaneSelectedCSysName = value
        End Set
    End Property
    Private _PlaneSelectedCSysName As String

    ''' <summary>
    ''' Maps the primary plane direction label to _PlaneDir1; for example "-Y" gives MinusY (-2).
    ''' </summary>
    Public Property PlaneSelectedDirName1 As String
        Get
            Return _PlaneSelectedDirName1
        End Get
        Set(value As String)
            _PlaneSelectedDirName1 = value
            _PlaneDir1 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCoordinateDirection), _PlaneSelectedDirName1)
        End Set
    End Property
    Private _PlaneSelectedDirName1 As String

    ''' <summary>
    ''' Maps the secondary plane direction label to _PlaneDir2, which OK writes to dir2.
    ''' </summary>
    Public Property PlaneSelectedDirName2 As String
        Get
            Return _PlaneSelectedDirName2
        End Get
        Set(value As String)
            _PlaneSelectedDirName2 = value
            _PlaneDir2 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCoordinateDirection), _PlaneSelectedDirName2)
        End Set
    End Property
    Private _PlaneSelectedDirName2 As String

    ''' <summary>
    ''' First plane point name, converted to Point1 in OK.
    ''' </summary>
    Public Property PlaneSelectedPointName1 As String
        Get
            Return _PlaneSelectedPointName1
        End Get
        Set(value As String)
            _PlaneSelectedPointName1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedPointName1))
        End Set
    End Property
    Private _PlaneSelectedPointName1 As String

    ''' <summary>
    ''' Second plane point name, converted to Point2 in OK.
    ''' </summary>
    Public Property PlaneSelectedPointName2 As String
        Get
            Return _PlaneSelectedPointName2
        End Get
        Set(value As String)
            _PlaneSelectedPointName2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedPointName2))
        End Set
    End Property
    Private _PlaneSelectedPointName2 As String

    ''' <summary>
    ''' Plane X component; SetTextBox links it to the vecx field of the vector specification type.
    ''' </summary>
    Public Property PlaneVectorX As cValueDouble
        Get
            Return _PlaneVectorX
        End Get
        Set(value As cValueDouble)
            _PlaneVectorX = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorX))
        End Set
    End Property
    Private _PlaneVectorX As cValueDouble

    ''' <summary>
    ''' Plane Y component, linked to vecy.
    ''' </summary>
    Public Property PlaneVectorY As cValueDouble
        Get
            Return _PlaneVectorY
        End Get
        Set(value As cValueDouble)
            _PlaneVectorY = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorY))
        End Set
    End Property
    Private _PlaneVectorY As cValueDouble

    ''' <summary>
    ''' Plane Z component, linked to vecz.
    ''' </summary>
    Public Property PlaneVectorZ As cValueDouble
        Get
            Return _PlaneVectorZ
        End Get
        Set(value As cValueDouble)
            _PlaneVectorZ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorZ))
        End Set
    End Property
    Private _PlaneVectorZ As cValueDouble

    ''' <summary>
    ''' Derived from _AxialVectorOpt and has no field of its own, so it updates only when a
    ''' PropertyChanged for it is raised by the option setter or by ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property AxialVectorOptCoordinateDirectionSelected As Boolean
        Get
            Return _AxialVectorOpt = eVectorOption.CoordinateDirection
        End Get
    End Property

    ''' <summary>
    ''' True only for the TwoJoints option.
    ''' </summary>
    Public ReadOnly Property AxialVectorOptTwoJointsSelected As Boolean
        Get
            Return _AxialVectorOpt = eVectorOption.TwoJoints
        End Get
    End Property

    ''' <summary>
    ''' Inverse of AxialVectorOptTwoJointsSelected: true for CoordinateDirection and UserVector.
    ''' </summary>
    Public ReadOnly Property AxialVectorOptTwoJointsNotSelected As Boolean
        Get
            Return Not (_AxialVectorOpt = eVectorOption.TwoJoints)
        End Get
    End Property

    ''' <summary>
    ''' True only for the UserVector option.
    ''' </summary>
    Public ReadOnly Property AxialVectorOptUserVectorSelected As Boolean
        Get
            Return _AxialVectorOpt = eVectorOption.UserVector
        End Get
    End Property

    ''' <summary>
    ''' Plane counterpart of AxialVectorOptCoordinateDirectionSelected; it is notified by the
    ''' PlaneVectorOpt setter and by ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property PlaneVectorOptCoordinateDirectionSelected As Boolean
        Get
            Return _PlaneVectorOpt = eVectorOption.CoordinateDirection
        End Get
    End Property

    ''' <summary>
    ''' True only when the plane vector is defined by two joints.
    ''' </summary>
    Public ReadOnly Property PlaneVectorOptTwoJointsSelected As Boolean
        Get
            Return _PlaneVectorOpt = eVectorOption.TwoJoints
        End Get
    End Property

    ''' <summary>
    ''' True for every plane option other than TwoJoints.
    ''' </summary>
    Public ReadOnly Property PlaneVectorOptTwoJointsNotSelected As Boolean
        Get
            Return Not (_PlaneVectorOpt = eVectorOption.TwoJoints)
        End Get
    End Property

    ''' <summary>
    ''' True only when the plane vector is a user vector.
    ''' </summary>
    Public ReadOnly Property PlaneVectorOptUserVectorSelected As Boolean
        Get
            Return _PlaneVectorOpt = eVectorOption.UserVector
        End Get
    End Property

    ''' <summary>
    ''' Chooses the translated title from _AxesFor; a value outside the five cases gives an empty
    ''' title.
    ''' </summary>
    Public ReadOnly Property WindowTitle As String
        Get
            Select Case _AxesFor
                Case eAxesFor.Joint : Return txtJointAdvancedAxes
                Case eAxesFor.Frame : Return txtFrameAdvancedAxes
                Case eAxesFor.Area : Return txtAreaAdvancedAxes
                Case eAxesFor.Solid : Return txtSolidAdvancedAxes
                Case eAxesFor.Link : Return txtLinkAdvancedAxes
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Frames and areas get width 0, which hides the axial section; every other object type gets
    ''' NaN, which WPF treats as automatic width. This matches the reset code, which leaves the
    ''' axial values alone for frames and areas.
    ''' </summary>
    Public ReadOnly Property AxialItemWidth As Double
        Get
            Select Case _AxesFor
                Case eAxesFor.Frame, eAxesFor.Area : Return 0
                Case Else : Return Double.NaN
            End Select
        End Get
    End Property
#End Region 'Read/Write Properties for Binding

#Region "Command Properties for Binding"

    ''' <summary>
    ''' Creates a new DelegateCommand on every read, each bound to ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

#End Region  'Command Properties for Binding

#Region "Translated Texts for Binding"

    ''' <summary>
    ''' Key under which the GetTranslation calls below look up their English source texts.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignAdvancedLocalAxes"
        End Get
    End Property

    ''' <summary>
    ''' Each txt property passes its English text to GetTranslation; the five title texts are chosen
    ''' by WindowTitle and the rest label the controls.
    ''' </summary>
    Public ReadOnly Property txtJointAdvancedAxes As String
        Get
            Return GetTranslation("Joint Advanced Axes")
        End Get
    End Property

    Public ReadOnly Property txtFrameAdvancedAxes As String
        Get
            Return GetTranslation("Frame Advanced Axes")
        End Get
    End Property

    Public ReadOnly Property txtAreaAdvancedAxes As String
        Get
            Return GetTranslation("Area Advanced Axes")
        End Get
    End Property

    Public ReadOnly Property txtSolidAdvancedAxes As String
        Get
            Return GetTranslation("Solid Advanced Axes")
        End Get
    End Property

    Public ReadOnly Property txtLinkAdvancedAxes As String
        Get
            Return GetTranslation("Link Advanced Axes")
        End Get
    End Property

    Public ReadOnly Property txtLocalPlane As String
        Get
            Return GetTranslation("Local Plane")
        End Get
    End Property

    Public ReadOnly Property txtPlane As String
        Get
            Return GetTranslation("Plane")
        End Get
    End Property

    Public ReadOnly Property txtAxialReferenceVectorSpecifiedBy As String
        Get
            Return GetTranslation("Axial Reference Vector Specified By")
        End Get
    End Property

    Public ReadOnly Property txtCoordinateDirection As String
        Get
            Return GetTranslation("Coordinate Direction")
        End Get
    End Property

    Public ReadOnly Property txtTwoJoints As String
        Get
            Return GetTranslation("Two Joints")
        End Get
    End Property

    Public ReadOnly Property txtUserVector As String
        Get
            Return GetTranslation("User Vector")
        End Get
    End Property

    Public ReadOnly Property txtCoordinateSystem As String
        Get
            Return GetTranslation("Coordinate System")
        End Get
    End Property

    Public ReadOnly Property txtAxialCoordinateDirection As String
        Get
            Return GetTranslation("Axial Coordinate Direction")
        End Get
    End Property

    Public ReadOnly Property txtDirection As String
        Get
            Return GetTranslation("Direction")
        End Get
    End Property

    Public ReadOnly Property txtTwoJointsforAxialReferenceVector As String
        Get
            Return GetTranslation("Two Joints for Axial Reference Vector")
        End Get
    End Property

    Public ReadOnly Property txtAxialJoint1 As String
        Get
            Return GetTranslation("Axial Joint 1")
        End Get
    End Property

    Public ReadOnly Property txtAxialJoint2 As String
        Get
            Return GetTranslation("Axial Joint 2")
        End Get
    End Property

    Public ReadOnly Property txtUserAxialReferenceVector As String
        Get
            Return GetTranslation("User Axial Reference Vector")
        End Get
    End Property

    Public ReadOnly Property txtAxialVectorX As String
        Get
            Return GetTranslation("Axial Vector X")
        End Get
    End Property

    Public ReadOnly Property txtAxialVectorY As String
        Get
            Return GetTranslation("Axial Vector Y")
        End Get
    End Property

    Public ReadOnly Property txtAxialVectorZ As String
        Get
            Return GetTranslation("Axial Vector Z")
        End Get
    End Property

    Public ReadOnly Property txtPlaneReferenceVectorSpecifiedBy As String
        Get
            Return GetTranslation("Plane Reference Vector Specified By")
        End Get
    End Property

    Public ReadOnly Property txtPlaneCoordinateDirection As String
        Get
            Return GetTranslation("Plane Coordinate Direction")
        End Get
    End Property

    Public ReadOnly Property txtPrimaryDirection As String
        Get
            Return GetTranslation("Primary Direction")
        End Get
    End Property

    Public ReadOnly Property txtSecondaryDirection As String
        Get
            Return GetTranslation("Secondary Direction")
        End Get
    End Property

    Public ReadOnly Property txtTwoJointsforPlaneReferenceVector As String
        Get
            Return GetTranslation("Two Joints for Plane Reference Vector")
        End Get
    End Property

    Public ReadOnly Property txtPlaneJoint1 As String
        Get
            Return GetTranslation("Plane Joint 1")
        End Get
    End Property

    Public ReadOnly Property txtPlaneJoint2 As String
        Get
            Return GetTranslation("Plane Joint 2")
        End Get
    End Property

    Public ReadOnly Property txtUserPlaneReferenceVector As String
        Get
            Return GetTranslation("User Plane Reference Vector")
        End Get
    End Property

    Public ReadOnly Property txtPlaneVectorX As String
        Get
            Return GetTranslation("Plane Vector X")
        End Get
    End Property

    Public ReadOnly Property txtPlaneVectorY As String
        Get
            Return GetTranslation("Plane Vector Y")
        End Get
    End Property

    Public ReadOnly Property txtPlaneVectorZ As String
        Get
            Return GetTranslation("Plane Vector Z")
        End Get
    End Property

#End Region 'Translated Texts for Binding

#Region "Minimal Implementation of ViewModelBase Abstract Functions"

    ''' <summary>
    ''' Help topic chosen by object type, with the general local coordinate systems topic used for
    ''' any other value.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Select Case _AxesFor
                Case eAxesFor.Joint : Return eSAP2000HelpTopic.JointLocalCoordinateSystems
                Case eAxesFor.Frame : Return eSAP2000HelpTopic.FrameLocalCoordinateSystems
                Case eAxesFor.Area : Return eSAP2000HelpTopic.AreaLocalCoordinateSystems
                Case eAxesFor.Solid : Return eSAP2000HelpTopic.SolidLocalCoordinateSystems
                Case eAxesFor.Link : Return eSAP2000HelpTopic.LinkLocalCoordinateSystems
                Case Else : Return eSAP2000HelpTopic.LocalCoordinateSystemsLink
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as SAP2000HelpTopic, using the bridge help topic enum.
    ''' </summary>
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Select Case _AxesFor
                Case eAxesFor.Joint : Return eZENLELIXBridgeHelpTopic.JointLocalCoordinateSystems
                Case eAxesFor.Frame : Return eZENLELIXBridgeHelpTopic.FrameLocalCoordinateSystems
                Case eAxesFor.Area : Return eZENLELIXBridgeHelpTopic.AreaLocalCoordinateSystems
                Case eAxesFor.Solid : Return eZENLELIXBridgeHelpTopic.SolidLocalCoordinateSystems
                Case eAxesFor.Link : Return eZENLELIXBridgeHelpTopic.LinkLocalCoordinateSystems
                Case Else : Return eZENLELIXBridgeHelpTopic.LocalCoordinateSystemsLink
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives the Add action that the constructor uses when none is passed.
    ''' </summary>
    Protected Overrides Function DefaultViewAction() As eViewAction
        Return eViewAction.Add
    End Function

    ''' <summary>
    ''' Validation errors are reported with an OK-only text box message.
    ''' </summary>
    Protected Overrides Sub ShowViewValidationErrorMessage()
        ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForTextBoxOKOnly()
    End Sub

#End Region 'Minimal Implementation of ViewModelBase Abstract Functions

#Region "Form Specific Code"

    ''' <summary>
    ''' Sets the dialog back to the built-in defaults for the current object type. The backing
    ''' fields are written directly, not through the setters, so the enum fields and PropertyChanged
    ''' notifications are brought up to date afterwards in a separate pass.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        ' The first coordinate system slot is used as the default for both vectors, whether it is
        ' alive or not.
        Dim firstCSysName As String = SAPData.CoordSystem(1).csname

        Select Case _AxesFor
            ' Joint default: plane 3-1, axial vector +Z, which gives (0,0,1), and plane vector +X
            ' with +Y as the secondary direction, which gives (1,0,0).
            Case eAxesFor.Joint
                _Plane2 = ePlane2.Plane31
                _SelectedPlane2 = cEnumTypeConverter.GetEnumDescription(ePlane2.Plane31)

                _AxialVectorOpt = eVectorOption.CoordinateDirection
                _AxialSelectedCSysName = firstCSysName 'same for all
                ' These strings must match the eCoordinateDirection descriptions exactly, because
                ' they are turned into enums by description further down; "+Z" becomes PlusZ (3).
                _AxialSelectedDirName1 = "+Z" 'same for all
                _AxialSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _AxialSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _AxialVectorX.Value = 0 'same for all
                _AxialVectorY.Value = 0 'same for all
                _AxialVectorZ.Value = 1 'same for all

                _PlaneVectorOpt = eVectorOption.CoordinateDirection
                _PlaneSelectedCSysName = firstCSysName 'same for all
                _PlaneSelectedDirName1 = "+X" 'different for each
                _PlaneSelectedDirName2 = "+Y" 'different for each
                _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _PlaneVectorX.Value = 1 '+X different for each
                _PlaneVectorY.Value = 0 'same for all
                _PlaneVectorZ.Value = 0

            ' Frame default touches only the plane side; the axial fields keep their current
            ' values because the axial section has zero width for frames.
            Case eAxesFor.Frame
                _SelectedPlane2 = cEnumTypeConverter.GetEnumDescription(ePlane2.Plane12)

                _PlaneVectorOpt = eVectorOption.CoordinateDirection
                _PlaneSelectedCSysName = firstCSysName 'same for all
                _PlaneSelectedDirName1 = "+Z"
                _PlaneSelectedDirName2 = "+X" 'different for each
                _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _PlaneVectorX.Value = 0
                _PlaneVectorY.Value = 0 'same for all
                _PlaneVectorZ.Value = 1

            ' Area default follows the frame pattern, with plane 3-2 and +Y as the secondary
            ' direction.
            Case eAxesFor.Area
                _SelectedPlane2 = cEnumTypeConverter.GetEnumDescription(ePlane2.Plane32)

                _PlaneVectorOpt = eVectorOption.CoordinateDirection
                _PlaneSelectedCSysName = firstCSysName 'same for all
                _PlaneSelectedDirName1 = "+Z"
                _PlaneSelectedDirName2 = "+Y" 'different for each
                _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _PlaneVectorX.Value = 0
                _PlaneVectorY.Value = 0 'same for all
                _PlaneVectorZ.Value = 1


            ' Solid default uses the same axial and plane values as the joint case, with plane
            ' 3-1.
            Case eAxesFor.Solid
                _SelectedPlane2 = cEnumTypeConverter.GetEnumDescription(ePlane2.Plane31)

                _AxialVectorOpt = eVectorOption.CoordinateDirection
                _AxialSelectedCSysName = firstCSysName 'same for all
                _AxialSelectedDirName1 = "+Z" 'same for all
                _AxialSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _AxialSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _AxialVectorX.Value = 0 'same for all
                _AxialVectorY.Value = 0 'same for all
                _AxialVectorZ.Value = 1 'same for all

                _PlaneVectorOpt = eVectorOption.CoordinateDirection
                _PlaneSelectedCSysName = firstCSysName 'same for all
                _PlaneSelectedDirName1 = "+X" 'different for each
                _PlaneSelectedDirName2 = "+Y" '+Y different for each
                _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _PlaneVectorX.Value = 1 '+X different for each
                _PlaneVectorY.Value = 0 'same for all
                _PlaneVectorZ.Value = 0

            ' Link default sets both vectors; it uses plane 1-2 and +Z then +X for the plane
            ' directions, as the frame case does.
            Case eAxesFor.Link
                _SelectedPlane2 = cEnumTypeConverter.GetEnumDescription(ePlane2.Plane12)

                _AxialVectorOpt = eVectorOption.CoordinateDirection
                _AxialSelectedCSysName = firstCSysName 'same for all
                _AxialSelectedDirName1 = "+Z" 'same for all
                _AxialSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _AxialSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _AxialVectorX.Value = 0 'same for all
                _AxialVectorY.Value = 0 'same for all
                _AxialVectorZ.Value = 1 'same for all

                _PlaneVectorOpt = eVectorOption.CoordinateDirection
                _PlaneSelectedCSysName = firstCSysName 'same for all
                _PlaneSelectedDirName1 = "+Z"
                _PlaneSelectedDirName2 = "+X" 'different for each
                _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone 'same for all
                _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone 'same for all
                _PlaneVectorX.Value = 1 '+X different for each
                _PlaneVectorY.Value = 0 'same for all
                _PlaneVectorZ.Value = 0

        End Select

        ' Re-derives the plane enums from the strings set above; for example a selection of "Plane
        ' 1-2" gives Plane12 (12).
        _Plane2 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(ePlane2), _SelectedPlane2)
        _PlaneDir1 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCoordinateDirection), _PlaneSelectedDirName1)
        _PlaneDir2 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCoordinateDirection), _PlaneSelectedDirName2)
        ' Notifies every plane-side property, including the derived Booleans, so the view picks up
        ' the directly written fields.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.SelectedPlane2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, eVectorOption)(Function(obj) obj.PlaneVectorOpt))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedDirName1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedDirName2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedPointName1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedPointName2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorX))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorY))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorZ))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptCoordinateDirectionSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptTwoJointsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptTwoJointsNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.PlaneVectorOptUserVectorSelected))

        ' The axial enum and axial notifications are refreshed only for the types whose branch
        ' above wrote axial values; frames and areas skip this step.
        Select Case _AxesFor
            Case eAxesFor.Joint, eAxesFor.Solid, eAxesFor.Link
                _AxialDir1 = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCoordinateDirection), _AxialSelectedDirName1)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, eVectorOption)(Function(obj) obj.AxialVectorOpt))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedCSysName))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedDirName1))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedPointName1))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedPointName2))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorX))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorY))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorZ))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptCoordinateDirectionSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptTwoJointsSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptTwoJointsNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, Boolean)(Function(obj) obj.AxialVectorOptUserVectorSelected))
        End Select
    End Sub

    ''' <summary>
    ''' Copies the dialog state into _AxialVector and _PlaneVector only when there is no view or the
    ''' view passes ValidateView; on failure nothing is written and the view stays open.
    ''' </summary>
    Protected Overrides Sub OK()
        'Validate Form Data
        If _View is nothing OrElse ValidateView(_View) Then
            With _AxialVector
                .vectoption = _AxialVectorOpt
                ' Converts the selected coordinate system name into its index with
                ' CallBackDefinitions.GetIndex, searching the NumberCoordSystems entries.
                .csys = CallBackDefinitions.GetIndex("CoordSystem", _
                  SAPData.NumberCoordSystems, _AxialSelectedCSysName)
                .dir1 = _AxialDir1
                ' Point names, including the "none" text, are converted into point object indices
                ' the same way.
                .Point1 = CallBackDefinitions.GetIndex("PointObject", _
                  SAPData.NumberPointObjects, _AxialSelectedPointName1)
                .Point2 = CallBackDefinitions.GetIndex("PointObject", _
                  SAPData.NumberPointObjects, _AxialSelectedPointName2)
                ' Vector components come from the Value of the cValueDouble objects bound to the
                ' text boxes.
                .vecx = _AxialVectorX.Value
                .vecy = _AxialVectorY.Value
                .vecz = _AxialVectorZ.Value
            End With

            ' The plane vector also receives dir2, which the axial vector does not have.
            With _PlaneVector
                .vectoption = _PlaneVectorOpt
                .csys = CallBackDefinitions.GetIndex("CoordSystem", _
                  SAPData.NumberCoordSystems, _PlaneSelectedCSysName)
                .dir1 = _PlaneDir1
                .dir2 = _PlaneDir2
                .Point1 = CallBackDefinitions.GetIndex("PointObject", _
                  SAPData.NumberPointObjects, _PlaneSelectedPointName1)
                .Point2 = CallBackDefinitions.GetIndex("PointObject", _
                  SAPData.NumberPointObjects, _PlaneSelectedPointName2)
                .vecx = _PlaneVectorX.Value
                .vecy = _PlaneVectorY.Value
                .vecz = _PlaneVectorZ.Value
            End With

            ' Marks the dialog as accepted before closing it.
            ViewCancelled = False
            If _View IsNot Nothing Then _View.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the coordinate system list, keeping both current selections when they are still in
    ''' the alive list.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_AxialSelectedCSysName, _PlaneSelectedCSysName)
    End Sub

    ''' <summary>
    ''' Rebuilds _CSysNameList and _CSysIndexList from SAPData and picks the axial and plane
    ''' selections. A desired name is kept only if it is non-empty and in the alive list; otherwise
    ''' the first sorted name is used, and with no alive systems both selections become Nothing.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredAxialSelectedName As _
      String = "", Optional ByVal desiredPlaneSelectedName As String = "")
        ' Holds every name in SAPData order, dead ones included, so a list position plus 1 equals
        ' the SAPData index.
        Dim CSysNameListWithNotAlive As New List(Of String)

        _CSysNameList.Clear()

        ' Add all "alive" coordinate systems to the list box
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        ' Walks the 1-based array; only alive systems reach the visible list.
        For i As Integer = 1 To SAPData.NumberCoordSystems
            CSysNameListWithNotAlive.Add(SAPData.CoordSystem(i).csname)
            If SAPData.CoordSystem(i).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(i).csname)
            End If
        Next i

        'Sort the coordinate system labels
        SortListBoxLabels(_CSysNameList)

        ' Resets the index array to one element before filling it, so an empty name list still
        ' leaves a one-element array.
        ReDim _CSysIndexList(0)

        If (_CSysNameList.Count > 0) Then
            ReDim _CSysIndexList(_CSysNameList.Count - 1)
            For i As Integer = 0 To _CSysNameList.Count - 1
                ' Maps each sorted name back to its SAPData index. For example, with GLOBAL at 1,
                ' a dead system at 2 and CYL at 3, a sorted list [CYL, GLOBAL] gives [3, 1]. When
                ' two systems share a name, IndexOf returns the first.
                _CSysIndexList(i) = CSysNameListWithNotAlive.IndexOf( _
                  _CSysNameList.Item(i)) + 1
            Next i
        End If

        'Get selected coordinate system
        If (_CSysNameList.Count > 0) Then
            ' The empty-string test keeps the "no incoming system" case from matching and sends it
            ' to the first-entry fallback.
            If (desiredAxialSelectedName <> "" AndAlso _
              _CSysNameList.Contains(desiredAxialSelectedName)) Then
                _AxialSelectedCSysName = desiredAxialSelectedName
            Else
                _AxialSelectedCSysName = _CSysNameList.Item(0)
            End If

            If (desiredPlaneSelectedName <> "" AndAlso _
              _CSysNameList.Contains(desiredPlaneSelectedName)) Then
                _PlaneSelectedCSysName = desiredPlaneSelectedName
            Else
                _PlaneSelectedCSysName = _CSysNameList.Item(0)
            End If
        Else
            _AxialSelectedCSysName = Nothing
            _PlaneSelectedCSysName = Nothing
        End If

        ' Only the selected names are notified; CSysNameList itself is not re-announced here.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedCSysName))
    End Sub

    ''' <summary>
    ''' Rebuilds the point list and index map and then re-checks all four point selections. A
    ''' desired name survives only if it is non-empty and present in the list; otherwise that
    ''' selection becomes the "none" text.
    ''' </summary>
    Private Sub UpdatePointNameList(Optional ByVal desiredAxialSelectedPoint1 As String = "", _
                                    Optional ByVal desiredAxialSelectedPoint2 As String = "", _
                                    Optional ByVal desiredPlaneSelectedPoint1 As String = "", _
                                    Optional ByVal desiredPlaneSelectedPoint2 As String = "")

        Dim pointNameListWithNonAlive As New List(Of String)

        _PointNameList.Clear()
        ' The "none" entry is added before the alive point names, so the user can always choose no
        ' point.
        _PointNameList.Add(xApplication.ZenleLixTextNone)

        CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, _
          SAPData.PointObjects)
        ' Same 1-based walk as for coordinate systems, keeping dead names only in the lookup list.
        For i As Integer = 1 To SAPData.NumberPointObjects
            pointNameListWithNonAlive.Add(SAPData.PointObjects(i).Name)
            If (SAPData.PointObjects(i).alive) Then
                _PointNameList.Add(SAPData.PointObjects(i).Name)
            End If
        Next

        'Sort the point labels
        SortListBoxLabels(_PointNameList)

        ReDim _PointIndexList(0)
        If (_PointNameList.Count > 0) Then
            ReDim _PointIndexList(_PointNameList.Count - 1)
            For i As Integer = 0 To _PointNameList.Count - 1
                ' Gives each sorted point name its SAPData index; the "none" entry gets 0 unless a
                ' point object has exactly that name.
                _PointIndexList(i) = pointNameListWithNonAlive.IndexOf( _
                  _PointNameList.Item(i)) + 1
            Next i
        End If

        'Get selected point
        If (_PointNameList.Count > 0) Then
            If (desiredAxialSelectedPoint1 <> "" AndAlso _
              _PointNameList.Contains(desiredAxialSelectedPoint1)) Then
                _AxialSelectedPointName1 = desiredAxialSelectedPoint1
            Else
                _AxialSelectedPointName1 = xApplication.ZenleLixTextNone
            End If
            If (desiredAxialSelectedPoint2 <> "" AndAlso _
              _PointNameList.Contains(desiredAxialSelectedPoint2)) Then
                _AxialSelectedPointName2 = desiredAxialSelectedPoint2
            Else
                _AxialSelectedPointName2 = xApplication.ZenleLixTextNone
            End If
            If (desiredPlaneSelectedPoint1 <> "" AndAlso _
              _PointNameList.Contains(desiredPlaneSelectedPoint1)) Then
                _PlaneSelectedPointName1 = desiredPlaneSelectedPoint1
            Else
                _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone
            End If
            If (desiredPlaneSelectedPoint2 <> "" AndAlso _
              _PointNameList.Contains(desiredPlaneSelectedPoint2)) Then
                _PlaneSelectedPointName2 = desiredPlaneSelectedPoint2
            Else
                _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone
            End If
        Else
            _AxialSelectedPointName1 = xApplication.ZenleLixTextNone
            _AxialSelectedPointName2 = xApplication.ZenleLixTextNone
            _PlaneSelectedPointName1 = xApplication.ZenleLixTextNone
            _PlaneSelectedPointName2 = xApplication.ZenleLixTextNone
        End If

        ' PointNameList is notified together with the four selections, because the list contents
        ' may have changed.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, List(Of String))(Function(obj) obj.PointNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedPointName1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.AxialSelectedPointName2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedPointName1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, String)(Function(obj) obj.PlaneSelectedPointName2))

    End Sub

    ''' <summary>
    ''' Links one of the six vector component text boxes to its cValueDouble property and to the
    ''' matching field of the vector specification type. It returns True when the property name is
    ''' handled, and False for a missing text box or any other property.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
        'If the text box is not assigned, exit the function
        If oneTextBox Is Nothing Then Return False
        ' Type of the vector specification; SetTextBoxDouble receives it together with the name of
        ' the matching field.
        Dim FormDataBaseType = GetType(CSIMDIForm.SAP2000Form.TYVectorSpecification)

        'Select the property to set
        Select Case propertyName

            'Arrow fields
            Case cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorX)
                ' The axial and plane cases use the same vecx, vecy and vecz field names but pass
                ' their own specification as the current value source.
                SetTextBoxDouble(oneTextBox, propertyName, FormDataBaseType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYVectorSpecification, Double)(Function(obj) obj.vecx), _AxialVector.vecx, AxialVectorX)
                Return True
            Case cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorY)
                SetTextBoxDouble(oneTextBox, propertyName, FormDataBaseType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYVectorSpecification, Double)(Function(obj) obj.vecy), _AxialVector.vecy, AxialVectorY)
                Return True
            Case cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.AxialVectorZ)
                SetTextBoxDouble(oneTextBox, propertyName, FormDataBaseType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYVectorSpecification, Double)(Function(obj) obj.vecz), _AxialVector.vecz, AxialVectorZ)
                Return True
            Case cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorX)
                SetTextBoxDouble(oneTextBox, propertyName, FormDataBaseType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYVectorSpecification, Double)(Function(obj) obj.vecx), _PlaneVector.vecx, PlaneVectorX)
                Return True
            Case cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorY)
                SetTextBoxDouble(oneTextBox, propertyName, FormDataBaseType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYVectorSpecification, Double)(Function(obj) obj.vecy), _PlaneVector.vecy, PlaneVectorY)
                Return True
            Case cReflectionHelper.GetPropertyName(Of AssignAdvancedLocalAxesViewModel, cValueDouble)(Function(obj) obj.PlaneVectorZ)
                SetTextBoxDouble(oneTextBox, propertyName, FormDataBaseType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYVectorSpecification, Double)(Function(obj) obj.vecz), _PlaneVector.vecz, PlaneVectorZ)
                Return True

            ' Unknown property names return False, telling the caller this view model does not
            ' handle that text box.
            Case Else
                Return False
        End Select
    End Function

#End Region  'Form Specific Code

#Region "Properties and Enums"

    ''' <summary>
    ''' Description attribute for the enums below; it reports AssignAdvancedLocalAxesViewModel as
    ''' MyType to its base class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignAdvancedLocalAxesViewModel)
            End Get
        End Property
    End Class  'cDescriptionAttribute

    ''' <summary>
    ''' Object types this dialog supports; the numbering skips 4 and 5, so code that checks these
    ''' values must use the listed numbers.
    ''' </summary>
    Public Enum eAxesFor
        Joint = 1
        Frame = 2
        Area = 3
        Solid = 6
        Link = 7
    End Enum

    ''' <summary>
    ''' Each value spells out its two axis digits: 12 is plane 1-2 and 31 is plane 3-1. The
    ''' descriptions are the strings shown in, and matched against, the plane combo box.
    ''' </summary>
    Public Enum ePlane2
        <cDescriptionAttribute("Plane 1-2")> Plane12 = 12
        <cDescriptionAttribute("Plane 1-3")> Plane13 = 13
        <cDescriptionAttribute("Plane 2-1")> Plane21 = 21
        <cDescriptionAttribute("Plane 2-3")> Plane23 = 23
        <cDescriptionAttribute("Plane 3-1")> Plane31 = 31
        <cDescriptionAttribute("Plane 3-2")> Plane32 = 32
    End Enum

    ''' <summary>
    ''' The three ways a reference vector can be defined; the derived Boolean properties compare
    ''' against these values.
    ''' </summary>
    Public Enum eVectorOption
        <cDescriptionAttribute("Coordinate Direction")> CoordinateDirection = 1
        <cDescriptionAttribute("Two Joints")> TwoJoints = 2
        <cDescriptionAttribute("User Vector")> UserVector = 3
    End Enum

    ''' <summary>
    ''' Each minus direction is the negative of its plus counterpart, for example -Z is -3 against
    ''' +Z at 3. The descriptions are the labels shown in the direction combo boxes and matched by
    ''' the reset code.
    ''' </summary>
    Public Enum eCoordinateDirection
        <cDescriptionAttribute("+X")> PlusX = 1
        <cDescriptionAttribute("+Y")> PlusY = 2
        <cDescriptionAttribute("+Z")> PlusZ = 3
        <cDescriptionAttribute("+CR")> PlusCR = 4
        <cDescriptionAttribute("+CA")> PlusCA = 5
        <cDescriptionAttribute("+CZ")> PlusCZ = 6
        <cDescriptionAttribute("+SB")> PlusSB = 7
        <cDescriptionAttribute("+SA")> PlusSA = 8
        <cDescriptionAttribute("+SR")> PlusSR = 9
        <cDescriptionAttribute("-X")> MinusX = -1
        <cDescriptionAttribute("-Y")> MinusY = -2
        <cDescriptionAttribute("-Z")> MinusZ = -3
        <cDescriptionAttribute("-CR")> MinusCR = -4
        <cDescriptionAttribute("-CA")> MinusCA = -5
        <cDescriptionAttribute("-CZ")> MinusCZ = -6
        <cDescriptionAttribute("-SB")> MinusSB = -7
        <cDescriptionAttribute("-SA")> MinusSA = -8
        <cDescriptionAttribute("-SR")> MinusSR = -9
    End Enum

    ''' <summary>
    ''' Set only in the constructor; it selects the plane list, title, help topics, axial width and
    ''' reset branch.
    ''' </summary>
    Private _AxesFor As eAxesFor

    ''' <summary>
    ''' Enum forms of the two plane direction selections, kept in step by the direction setters and
    ''' by ResetFormToDefaultValues, and written to dir1 and dir2 in OK.
    ''' </summary>
    Private _PlaneDir1 As eCoordinateDirection
    Private _PlaneDir2 As eCoordinateDirection
#End Region 'Properties and Enums

End Class
End Namespace
