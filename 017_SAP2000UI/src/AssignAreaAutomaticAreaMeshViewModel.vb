' Collects the settings for automatically meshing the selected area objects: the mesh option,
' counts, sizes, flags and meshing group. It exposes them to a bound view and passes them to the
' model through the AssignAreaAutoMesh callback. On apply, the view is validated, SaveSharedData
' copies the instance fields into Shared fields, and the callback is invoked with those Shared
' copies. Because the Shared fields outlive each instance, a new instance starts from whatever the
' last apply stored. The list of live group names is rebuilt from the GetGroups callback at
' construction and again whenever the GroupsChanged event is raised.
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.fFormBaseZero
Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
    ''' <summary>
    ''' Fills in the ViewModelBaseAssign hooks: SaveSharedData, Apply, UpdateApply,
    ''' UnitsWereChanged, NumberSelectedObjects and SetTextBox. Those hooks are where values move
    ''' between the view, the Shared store and the model callbacks.
    ''' </summary>
    Public Class AssignAreaAutomaticAreaMeshViewModel
        Inherits ViewModelBaseAssign

#Region " Enumerations "

        ''' <summary>
        ''' Apply sends the numeric value of the chosen member as an Integer, so None is 0 and
        ''' GeneralDivideTool is 6. Reordering or inserting members changes the number the model
        ''' receives for each option.
        ''' </summary>
        Public Enum eMeshOption
            None                                'This option does not cause any meshing
            NumberObjects                       'This option only works for quads or triangles
            MaxSize                             'This option only works for quads or triangles
            PointOnEdges                        'This option only works for quads or triangles
            CookieCutFromLines                  'Meshing results in both quads and triangles 
            CookieCutFromPoints                 'Meshing results in both quads and triangles
            GeneralDivideTool                   'Meshing results in both quads and triangles 
        End Enum

#End Region

#Region " Fields "

        ''' <summary>
        ''' All of the Selected, NotSelected and MeshingGroup properties compute their result from
        ''' this one field, so it is the only stored record of the chosen option.
        ''' </summary>
        Private _MeshOption As eMeshOption
        ''' <summary>
        ''' DoNewActions never assigns these cValue fields; they are the objects handed to
        ''' SetTextBox. ResetFormToDefaultValues and SaveSharedData work through their Value, so
        ''' those members need the objects to already exist.
        ''' </summary>
        Private _Number12 As cValueInteger
        Private _Number13 As cValueInteger
        Private _Length12 As cValueDouble
        Private _Length13 As cValueDouble
        ''' <summary>
        ''' Plain flags; each is exposed through a setter that raises its own change notice.
        ''' </summary>
        Private _PointsOnEdgeFromLines As Boolean
        Private _PointsOnEdgeFromPoints As Boolean
        Private _CookieCutExtendAllLines As Boolean
        Private _CookieCutLineRotation As cValueDouble
        Private _GeneralDivideMaximumSize As cValueDouble
        Private _LocalAxesForAddedPointsSameOnEdge As Boolean
        Private _LocalAxesForAddedPointsSameOnFace As Boolean
        Private _AddRestraintsOnEdge As Boolean
        Private _AddRestraintsOnFace As Boolean

        ''' <summary>
        ''' The submesh flag is stored once, and IsNotSubMesh is computed from it rather than kept
        ''' separately.
        ''' </summary>
        Private _IsSubMesh As Boolean
        Private _MaximumSubmeshedSize As cValueDouble

        ''' <summary>
        ''' Holds only the names of live groups, after sorting. UpdateGroupNameList clears and
        ''' refills it in place, and GroupNameList hands out copies rather than this list.
        ''' </summary>
        Private _GroupNameList As New List(Of String)
        ''' <summary>
        ''' Runs parallel to _GroupNameList: each slot holds the 1-based position in the full Groop
        ''' array of the name in the same slot.
        ''' </summary>
        Private _GroupIndexList As Integer()
        ''' <summary>
        ''' After UpdateGroupNameList runs, this is a name from _GroupNameList, or Nothing when no
        ''' group is live.
        ''' </summary>
        Private _SelectedGroupName As String

        'These private variables are intended to retain the value entered by the user on this form
        'so that on return after earlier closing, the values set by the user are retained.
        Private Shared SavedMeshOption As eMeshOption = eMeshOption.None
        ''' <summary>
        ''' Both counts start at 2. Apply sends these Shared numbers, not the instance fields, so
        ''' SaveSharedData must run first to bring them up to date.
        ''' </summary>
        Private Shared SavedNumber12 As Integer = 2
        Private Shared SavedNumber13 As Integer = 2
        ''' <summary>
        ''' No initializers here: the Shared constructor gives the lengths their unit-dependent
        ''' defaults.
        ''' </summary>
        Private Shared SavedLength12 As Double
        Private Shared SavedLength13 As Double
        Private Shared SavedPointsOnEdgeFromLines As Boolean = False
        Private Shared SavedPointsOnEdgeFromPoints As Boolean = False
        Private Shared SavedCookieCutExtendAllLines As Boolean = False
        Private Shared SavedCookieCutLineRotation As Double = 0.0
        ''' <summary>
        ''' Also set in the Shared constructor, to the same value as the edge lengths.
        ''' </summary>
        Private Shared SavedGeneralDivideMaximumSize As Double
        Private Shared SavedLocalAxesForAddedPointsSameOnEdge As Boolean = False
        Private Shared SavedLocalAxesForAddedPointsSameOnFace As Boolean = False
        Private Shared SavedAddRestraintsOnEdge As Boolean = False
        Private Shared SavedAddRestraintsOnFace As Boolean = False

        ''' <summary>
        ''' Starts as the name of Groop entry 1, set in the Shared constructor. Every SaveSharedData
        ''' overwrites it, and UpdateGroupNameList uses it as the fallback selection.
        ''' </summary>
        Private Shared SavedSelectedGroupName As String

        ''' <summary>
        ''' SavedIsSubMesh has no initializer and so starts False. SavedMaximumSubmeshedSize is
        ''' filled in by the Shared constructor.
        ''' </summary>
        Private Shared SavedIsSubMesh As Boolean
        Private Shared SavedMaximumSubmeshedSize As Double

        ''' <summary>
        ''' Runs once, before the class is first used, so the unit test below sees the database
        ''' units at that moment. Later unit changes do not recompute these Shared defaults, though
        ''' ResetFormToDefaultValues repeats the same rules.
        ''' </summary>
        Shared Sub New()
            ' The metric default is 120 cm, converted to database units by LengthFactorUnitToDB.
            ' Both edge lengths and the general-divide size share it, and the submesh size is a
            ' quarter of it: 120 cm gives 30 cm.
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                'centimeters
                SavedLength12 = 120 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm)
                ' Both edge lengths, the general-divide size and the submesh size all derive from
                ' the single SavedLength12 value.
                SavedLength13 = SavedLength12
                SavedGeneralDivideMaximumSize = SavedLength12
                SavedMaximumSubmeshedSize = SavedLength12 / 4
            Else
                'default inches
                SavedLength12 = 4 * 12 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch)
                ' The non-metric default is 4 * 12 = 48 inches in database units, and the submesh
                ' size is a quarter of that: 12 inches.
                SavedLength13 = SavedLength12
                SavedGeneralDivideMaximumSize = SavedLength12
                SavedMaximumSubmeshedSize = SavedLength12 / 4
            End If

            ' GetGroups fills NumberGroups and the Groop array, which this code reads with 1-based
            ' indexes. Entry 1 becomes the starting group name for every instance until an apply
            ' saves another.
            Call CallBackDefinitions.GetGroups.Invoke(NumberGroups, Groop)
            SavedSelectedGroupName = Groop(1).gname
        End Sub

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Passes -1 as the view action to the base. Apart from that it builds the same state as
        ''' the other constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New(-1)

            DoNewActions()

        End Sub

        ''' <summary>
        ''' Both constructors end in DoNewActions, so each path sets up the same fields, view and
        ''' event subscription.
        ''' </summary>
        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)

            DoNewActions()

        End Sub

        ''' <summary>
        ''' Order matters here. Saved values are copied first, then the group list and selection are
        ''' built, then CreateView runs so the first binding sees a filled list, and only then is
        ''' the GroupsChanged handler attached.
        ''' </summary>
        Private Sub DoNewActions()

            'Retain the data in the returning form
            _MeshOption = SavedMeshOption
            ' Only the enum, flags and group name are copied here. The numeric values reach the
            ' view through SetTextBox, which is given the Shared saved numbers.
            _PointsOnEdgeFromLines = SavedPointsOnEdgeFromLines
            _PointsOnEdgeFromPoints = SavedPointsOnEdgeFromPoints
            _CookieCutExtendAllLines = SavedCookieCutExtendAllLines
            _LocalAxesForAddedPointsSameOnEdge = SavedLocalAxesForAddedPointsSameOnEdge
            _LocalAxesForAddedPointsSameOnFace = SavedLocalAxesForAddedPointsSameOnFace
            _AddRestraintsOnEdge = SavedAddRestraintsOnEdge
            _AddRestraintsOnFace = SavedAddRestraintsOnFace
            ' This is only a starting value. UpdateGroupNameList runs next and replaces it with
            ' the saved name if that group is live, or else with the first live name.
            _SelectedGroupName = SavedSelectedGroupName
            _IsSubMesh = SavedIsSubMesh

            ' Called with no name, so the desired-name branch is skipped. SavedSelectedGroupName
            ' wins if it is live, and otherwise the first sorted live name does.
            Call UpdateGroupNameList()

            ' Comes after the group list is ready, so the view is created against the live names
            ' and the chosen group.
            CreateView(ViewEnum.AssignAreaAutoMesh, Nothing)

            ' Refreshes the group list and selection each time the GroupsChanged event is raised,
            ' for the life of this instance.
            AddHandler Events.GroupsChanged, AddressOf GroupsChanged

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' The setter raises notices for every derived option flag and both meshing-group flags,
        ''' because none of them has its own setter. It raises nothing for MeshOption itself. A new
        ''' property that reads _MeshOption needs a matching notice here and in
        ''' ResetFormToDefaultValues.
        ''' </summary>
        Public Property MeshOption As eMeshOption
            Get
                Return _MeshOption
            End Get
            Set(value As eMeshOption)
                _MeshOption = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNoneSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNumberObjectsSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionMaxSizeSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionPointOnEdgesSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromLinesSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromPointsSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionGeneralDivideToolSelected)) 'affects this property

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNoneNotSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNumberObjectsNotSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionMaxSizeNotSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionPointOnEdgesNotSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromLinesNotSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromPointsNotSelected)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionGeneralDivideToolNotSelected)) 'affects this property

                ' The meshing-group pair changes value when switching between group-based and
                ' non-group options, so it is raised along with the per-option flags.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshingGroupNeeded)) 'affects this property
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshingGroupNotNeeded)) 'affects this property
            End Set
        End Property

        ''' <summary>
        ''' Each value property replaces the whole cValue object and raises its own name. Changes
        ''' made through Value on the existing object do not pass through these setters.
        ''' </summary>
        Public Property Number12 As cValueInteger
            Get
                Return _Number12
            End Get
            Set(value As cValueInteger)
                _Number12 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueInteger)(Function(obj) obj.Number12))
            End Set
        End Property

        Public Property Number13 As cValueInteger
            Get
                Return _Number13
            End Get
            Set(value As cValueInteger)
                _Number13 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueInteger)(Function(obj) obj.Number13))
            End Set
        End Property

        ''' <summary>
        ''' Edge lengths are held in database units, as the Shared and reset defaults show.
        ''' UnitsWereChanged re-raises them when the display units change.
        ''' </summary>
        Public Property Length12 As cValueDouble
            Get
                Return _Length12
            End Get
            Set(value As cValueDouble)
                _Length12 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.Length12))
            End Set
        End Property

        Public Property Length13 As cValueDouble
            Get
                Return _Length13
            End Get
            Set(value As cValueDouble)
                _Length13 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.Length13))
            End Set
        End Property

        ''' <summary>
        ''' The flag properties follow one pattern: store the value, then raise the property's name,
        ''' which is obtained from a lambda over the property rather than from a string literal.
        ''' </summary>
        Public Property PointsOnEdgeFromLines As Boolean
            Get
                Return _PointsOnEdgeFromLines
            End Get
            Set(value As Boolean)
                _PointsOnEdgeFromLines = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.PointsOnEdgeFromLines))
            End Set
        End Property

        Public Property PointsOnEdgeFromPoints As Boolean
            Get
                Return _PointsOnEdgeFromPoints
            End Get
            Set(value As Boolean)
                _PointsOnEdgeFromPoints = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.PointsOnEdgeFromPoints))
            End Set
        End Property

        Public Property CookieCutExtendAllLines As Boolean
            Get
                Return _CookieCutExtendAllLines
            End Get
            Set(value As Boolean)
                _CookieCutExtendAllLines = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.CookieCutExtendAllLines))
            End Set
        End Property

        ''' <summary>
        ''' The cut-line rotation defaults to 0.0. It is re-raised by UnitsWereChanged together with
        ''' the length values.
        ''' </summary>
        Public Property CookieCutLineRotation As cValueDouble
            Get
                Return _CookieCutLineRotation
            End Get
            Set(value As cValueDouble)
                _CookieCutLineRotation = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.CookieCutLineRotation))
            End Set
        End Property

        ''' <summary>
        ''' The general-divide maximum size shares the same default as the edge lengths: 120 cm or
        ''' 48 inches in database units.
        ''' </summary>
        Public Property GeneralDivideMaximumSize As cValueDouble
            Get
                Return _GeneralDivideMaximumSize
            End Get
            Set(value As cValueDouble)
                _GeneralDivideMaximumSize = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.GeneralDivideMaximumSize))
            End Set
        End Property

        Public Property LocalAxesForAddedPointsSameOnEdge As Boolean
            Get
                Return _LocalAxesForAddedPointsSameOnEdge
            End Get
            Set(value As Boolean)
                _LocalAxesForAddedPointsSameOnEdge = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.LocalAxesForAddedPointsSameOnEdge))
            End Set
        End Property

        Public Property LocalAxesForAddedPointsSameOnFace As Boolean
            Get
                Return _LocalAxesForAddedPointsSameOnFace
            End Get
            Set(value As Boolean)
                _LocalAxesForAddedPointsSameOnFace = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.LocalAxesForAddedPointsSameOnFace))
            End Set
        End Property

        Public Property AddRestraintsOnEdge As Boolean
            Get
                Return _AddRestraintsOnEdge
            End Get
            Set(value As Boolean)
                _AddRestraintsOnEdge = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.AddRestraintsOnEdge))
            End Set
        End Property

        Public Property AddRestraintsOnFace As Boolean
            Get
                Return _AddRestraintsOnFace
            End Get
            Set(value As Boolean)
                _AddRestraintsOnFace = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.AddRestraintsOnFace))
            End Set
        End Property

        ''' <summary>
        ''' Every read builds a new copy of the live names. Callers therefore cannot change
        ''' _GroupNameList, and each notice for this property yields a distinct list object.
        ''' </summary>
        Public ReadOnly Property GroupNameList As List(Of String)
            Get
                Dim rtn As New List(Of String)
                For i As Integer = 0 To _GroupNameList.Count - 1
                    rtn.Add(_GroupNameList(i))
                Next
                Return rtn
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other setters, this one raises no change notice. UpdateGroupNameList and
        ''' ResetFormToDefaultValues raise it themselves after writing the field directly.
        ''' </summary>
        Public Property SelectedGroupName As String
            Get
                Return _SelectedGroupName
            End Get
            Set(value As String)
                _SelectedGroupName = value
            End Set
        End Property

        ''' <summary>
        ''' Raises both IsSubMesh and IsNotSubMesh, because the second is computed from the same
        ''' field and would otherwise show a stale value.
        ''' </summary>
        Public Property IsSubMesh As Boolean
            Get
                Return _IsSubMesh
            End Get
            Set(value As Boolean)
                _IsSubMesh = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.IsSubMesh))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.IsNotSubMesh))
            End Set
        End Property

        ''' <summary>
        ''' The submesh size defaults to a quarter of the edge-length default. SaveSharedData stores
        ''' it whether or not IsSubMesh is set.
        ''' </summary>
        Public Property MaximumSubmeshedSize As cValueDouble
            Get
                Return _MaximumSubmeshedSize
            End Get
            Set(value As cValueDouble)
                _MaximumSubmeshedSize = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.MaximumSubmeshedSize))
            End Set
        End Property

#Region "commands"
        ''' <summary>
        ''' Each read builds a new command object. UpdateApply relies on this: raising a notice for
        ''' ApplyCommand makes the binding fetch a fresh instance and recheck its CanExecute. The
        ''' lambda calls Apply with fromOK left at False.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property

        ''' <summary>
        ''' Enabled whenever the model is unlocked. The group list here changes only through the
        ''' GroupsChanged handler, not through this command.
        ''' </summary>
        Public ReadOnly Property DefineGroupsCommand As DefineGroupsCommandDelegate
            Get
                Return New DefineGroupsCommandDelegate(AddressOf DefineGroups)
            End Get
        End Property

        ''' <summary>
        ''' The reset writes instance fields only and leaves the Shared saved values alone. A reset
        ''' is therefore kept only once Apply runs SaveSharedData.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' The inverse of IsSubMesh. Its notice is raised wherever IsSubMesh changes.
        ''' </summary>
        Public ReadOnly Property IsNotSubMesh As Boolean
            Get
                Return Not _IsSubMesh
            End Get
        End Property


#Region "mesh option properties"
        ''' <summary>
        ''' Each Selected property is true for exactly one enum value, and its NotSelected partner
        ''' below is its exact complement. Both read _MeshOption live, with no cached state.
        ''' </summary>
        Public ReadOnly Property MeshOptionNoneSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.None
            End Get
        End Property

        Public ReadOnly Property MeshOptionNumberObjectsSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.NumberObjects
            End Get
        End Property

        Public ReadOnly Property MeshOptionMaxSizeSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.MaxSize
            End Get
        End Property

        Public ReadOnly Property MeshOptionPointOnEdgesSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.PointOnEdges
            End Get
        End Property

        Public ReadOnly Property MeshOptionCookieCutFromLinesSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.CookieCutFromLines
            End Get
        End Property

        Public ReadOnly Property MeshOptionCookieCutFromPointsSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.CookieCutFromPoints
            End Get
        End Property

        Public ReadOnly Property MeshOptionGeneralDivideToolSelected As Boolean
            Get
                Return _MeshOption = eMeshOption.GeneralDivideTool
            End Get
        End Property


        Public ReadOnly Property MeshOptionNoneNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.None
            End Get
        End Property

        Public ReadOnly Property MeshOptionNumberObjectsNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.NumberObjects
            End Get
        End Property

        Public ReadOnly Property MeshOptionMaxSizeNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.MaxSize
            End Get
        End Property

        Public ReadOnly Property MeshOptionPointOnEdgesNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.PointOnEdges
            End Get
        End Property

        Public ReadOnly Property MeshOptionCookieCutFromLinesNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.CookieCutFromLines
            End Get
        End Property

        Public ReadOnly Property MeshOptionCookieCutFromPointsNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.CookieCutFromPoints
            End Get
        End Property

        Public ReadOnly Property MeshOptionGeneralDivideToolNotSelected As Boolean
            Get
                Return _MeshOption <> eMeshOption.GeneralDivideTool
            End Get
        End Property
#End Region

        ''' <summary>
        ''' True for the four group-based options: PointOnEdges, both cookie-cut options and
        ''' GeneralDivideTool. For these, points or lines come from the meshing group.
        ''' </summary>
        Public ReadOnly Property MeshingGroupNeeded As Boolean
            Get
                Dim rtn As Boolean = False
                Select Case _MeshOption
                    Case eMeshOption.PointOnEdges, eMeshOption.CookieCutFromLines, eMeshOption.CookieCutFromPoints, eMeshOption.GeneralDivideTool
                        rtn = True
                End Select
                Return rtn
            End Get
        End Property

        ''' <summary>
        ''' Covers the remaining three members, so across all seven values this is the complement of
        ''' MeshingGroupNeeded. A new enum member must be added to one of the two Select Case lists,
        ''' or both properties return False for it.
        ''' </summary>
        Public ReadOnly Property MeshingGroupNotNeeded As Boolean
            Get
                Dim rtn As Boolean = False
                Select Case _MeshOption
                    Case eMeshOption.None, eMeshOption.MaxSize, eMeshOption.NumberObjects
                        rtn = True
                End Select
                Return rtn
            End Get
        End Property


#Region " Translatable Strings "

        ''' <summary>
        ''' The key string this model reports through the TranslationKey override.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignAutomaticAreaMesh"
            End Get
        End Property

        ''' <summary>
        ''' Each caption property calls GetTranslation with a fixed English text on every read;
        ''' nothing is cached.
        ''' </summary>
        Public ReadOnly Property txtAssignAutomaticAreaMesh() As String
            Get
                Return GetTranslation("Assign Automatic Area Mesh")
            End Get
        End Property

        Public ReadOnly Property txtMeshOption() As String
            Get
                Return GetTranslation("Mesh Option")
            End Get
        End Property

        Public ReadOnly Property txtAutoMeshAreaIntoThisNumberofObjectsQuadsandTrianglesOnly() As String
            Get
                ' The caption is passed exactly as written, double space included, so editing it
                ' changes the string given to GetTranslation.
                Return GetTranslation("Auto Mesh Area Into This Number of Objects  (Quads and Triangles Only)")
            End Get
        End Property

        Public ReadOnly Property txtAutoMeshAreaIntoObjectsofThisMaximumSizeQuadsandTrianglesOnly() As String
            Get
                Return GetTranslation("Auto Mesh Area Into Objects of This Maximum Size  (Quads and Triangles Only)")
            End Get
        End Property

        Public ReadOnly Property txtAutoMeshAreaBasedonPointsonAreaEdgesQuadsandTrianglesOnly() As String
            Get
                Return GetTranslation("Auto Mesh Area Based on Points on Area Edges  (Quads and Triangles Only)")
            End Get
        End Property

        Public ReadOnly Property txtAutoMeshAreaUsingCookieCutBasedonStraightLineObjectsinMeshingGroup() As String
            Get
                Return GetTranslation("Auto Mesh Area Using Cookie Cut Based on Straight Line Objects in Meshing Group")
            End Get
        End Property

        Public ReadOnly Property txtAutoMeshAreaUsingCookieCutBasedonPointObjectsinMeshingGroup() As String
            Get
                Return GetTranslation("Auto Mesh Area Using Cookie Cut Based on Point Objects in Meshing Group")
            End Get
        End Property

        Public ReadOnly Property txtAutoMeshAreaUsingGeneralDivideToolBasedonPointsandLinesinMeshingGroup() As String
            Get
                Return GetTranslation("Auto Mesh Area Using General Divide Tool Based on Points and Lines in Meshing Group")
            End Get
        End Property

        ''' <summary>
        ''' The two edge captions pair with Number12/Length12 and Number13/Length13 respectively.
        ''' </summary>
        Public ReadOnly Property txtAlongEdgefromPoint1to2() As String
            Get
                Return GetTranslation("Along Edge from Point 1 to 2")
            End Get
        End Property

        Public ReadOnly Property txtAlongEdgefromPoint1to3() As String
            Get
                Return GetTranslation("Along Edge from Point 1 to 3")
            End Get
        End Property

        Public ReadOnly Property txtPointsDeterminedfrom() As String
            Get
                Return GetTranslation("Points Determined from:")
            End Get
        End Property

        Public ReadOnly Property txtRotationofCutLinesfromAreaLocalAxes() As String
            Get
                Return GetTranslation("Rotation of Cut Lines from Area Local Axes")
            End Get
        End Property

        Public ReadOnly Property txtMaximumSizeofDividedObject() As String
            Get
                Return GetTranslation("Maximum Size of Divided Object")
            End Get
        End Property

        Public ReadOnly Property txtIntersectionsofStraightLineObjectsinMeshingGroupwithAreaEdges() As String
            Get
                Return GetTranslation("Intersections of Straight Line Objects in Meshing Group with Area Edges")
            End Get
        End Property

        Public ReadOnly Property txtPointObjectsinMeshingGroupthatareonAreaEdges() As String
            Get
                Return GetTranslation("Point Objects in Meshing Group that are on Area Edges")
            End Get
        End Property

        Public ReadOnly Property txtExtendAllLinestoIntersectAreaEdges() As String
            Get
                Return GetTranslation("Extend All Lines to Intersect Area Edges")
            End Get
        End Property

        Public ReadOnly Property txtSelectMeshingGroup() As String
            Get
                Return GetTranslation("Select Meshing Group")
            End Get
        End Property

        Public ReadOnly Property txtMeshingGroup() As String
            Get
                Return GetTranslation("Meshing Group")
            End Get
        End Property

        Public ReadOnly Property txtLocalAxesforAddedPoints() As String
            Get
                Return GetTranslation("Local Axes for Added Points")
            End Get
        End Property

        Public ReadOnly Property txtMakesameonEDGEifadjacentcornerpointshavesamelocalaxesdefinition() As String
            Get
                Return GetTranslation("Make same on EDGE if adjacent corner points have same local axes definition")
            End Get
        End Property

        Public ReadOnly Property txtMakesameonFACEifallcornerpointshavesamelocalaxesdefinition() As String
            Get
                Return GetTranslation("Make same on FACE if all corner points have same local axes definition")
            End Get
        End Property

        Public ReadOnly Property txtRestraintsandConstraintsforAddedPoints() As String
            Get
                Return GetTranslation("Restraints and Constraints for Added Points")
            End Get
        End Property

        Public ReadOnly Property txtAddonEDGEwhenrestraintsconstraintsexistatadjacentcornerpoints() As String
            Get
                Return GetTranslation("Add on EDGE when restraints/constraints exist at adjacent corner points")
            End Get
        End Property

        ''' <summary>
        ''' The parenthesised captions qualify the restraint options above them and are translated
        ''' as separate strings.
        ''' </summary>
        Public ReadOnly Property txtApplieswhenaddededgepointandadjacentcornerpointshavesamelocalaxesdefinition() As String
            Get
                Return GetTranslation("(Applies when added edge point and adjacent corner points have same local axes definition)")
            End Get
        End Property

        Public ReadOnly Property txtAddonFACEwhenrestraintsconstraintsexistatallcornerpoints() As String
            Get
                Return GetTranslation("Add on FACE when restraints/constraints exist at all corner points")
            End Get
        End Property

        Public ReadOnly Property txtApplieswhenaddedfacepointandallcornerpointshavesamelocalaxesdefinition() As String
            Get
                Return GetTranslation("(Applies when added face point and all corner points have same local axes definition)")
            End Get
        End Property

        Public ReadOnly Property txtSubmeshOption() As String
            Get
                Return GetTranslation("Submesh Option")
            End Get
        End Property

        ''' <summary>
        ''' The submesh caption matches IsSubMesh and MaximumSubmeshedSize, which Apply passes as
        ''' the last two callback arguments.
        ''' </summary>
        Public ReadOnly Property txtSubmeshasrequiredtoobtainelementsnolargerthanthespecifiedmaximumsize() As String
            Get
                Return GetTranslation("Submesh as required to obtain elements no larger than the specified maximum size")
            End Get
        End Property

        Public ReadOnly Property txtMaximumSubmeshedSize() As String
            Get
                Return GetTranslation("Maximum Submeshed Size")
            End Get
        End Property
#End Region

#Region " Help Topic Overrides "

        ''' <summary>
        ''' Both help overrides return the member named Area_AutoMesh_Area, each in its own
        ''' enumeration.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Area_AutoMesh_Area
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Area_AutoMesh_Area
            End Get
        End Property

#End Region

#End Region

#Region " Methods "

        ''' <summary>
        ''' Passes the five values that carry units, as cValue objects, to the base
        ''' OnPropertyChanged overload. The counts and flags have no units and are left alone.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(Length12)
            OnPropertyChanged(Length13)
            OnPropertyChanged(CookieCutLineRotation)
            OnPropertyChanged(GeneralDivideMaximumSize)
            OnPropertyChanged(MaximumSubmeshedSize)
        End Sub

        ''' <summary>
        ''' Only opens the group definition window through its callback. Changes to groups come back
        ''' through GroupsChanged.
        ''' </summary>
        Private Sub DefineGroups()
            Call CallBackDefinitions.ShowDefineGroupsForm.Invoke()
        End Sub

        ''' <summary>
        ''' Passes the current selection as the desired name, so a refresh keeps the user's choice
        ''' while that group is still live. Otherwise the selection falls back to the saved name,
        ''' then the first listed group.
        ''' </summary>
        Private Sub GroupsChanged()
            Call UpdateGroupNameList(_SelectedGroupName)
        End Sub

        ''' <summary>
        ''' Rebuilds the live name list, its parallel index array and the selection from a fresh
        ''' GetGroups call. It then raises notices for both the selection and the list.
        ''' </summary>
        Private Sub UpdateGroupNameList(Optional ByVal desiredSelectedName As String = "")

            ' Keeps every group name, live or not, in Groop order, so sorted live names can be
            ' mapped back to their Groop positions.
            Dim allGroupNameList As New List(Of String)

            ' The list is cleared before GetGroups, so a failing callback leaves it empty rather
            ' than half stale.
            _GroupNameList.Clear()
            Call CallBackDefinitions.GetGroups.Invoke(NumberGroups, Groop)
            ' Groop is read from 1 to NumberGroups. Entries whose alive flag is False are kept in
            ' allGroupNameList but left out of the visible list.
            For i As Integer = 1 To NumberGroups
                allGroupNameList.Add(Groop(i).gname)
                If Groop(i).alive Then
                    _GroupNameList.Add(Groop(i).gname)
                End If
            Next

            'Sort the list
            Call SortListBoxLabels(_GroupNameList)

            ' The index array is built after sorting, so each slot matches the sorted name at the
            ' same position. IndexOf returns the first match, so a repeated name maps to its first
            ' Groop entry. Example: names X, Y and Z with Y not alive give names X and Z with
            ' indexes 1 and 3, if sorting keeps X first.
            If _GroupNameList.Count > 0 Then
                ReDim _GroupIndexList(_GroupNameList.Count - 1)
                For i As Integer = 0 To _GroupNameList.Count - 1
                    _GroupIndexList(i) = allGroupNameList.IndexOf(_GroupNameList(i)) + 1
                Next
            Else
                ' With no live groups, ReDim with upper bound 0 still leaves one slot, holding 0.
                ReDim _GroupIndexList(0)
            End If

            ' Selection priority: the desired name if given and live, then SavedSelectedGroupName
            ' if live, otherwise the first sorted name. An empty list leaves Nothing.
            If _GroupNameList.Count > 0 Then
                Dim newSelection As String = ""
                If desiredSelectedName <> "" AndAlso _GroupNameList.Contains(desiredSelectedName) Then
                    newSelection = desiredSelectedName
                ElseIf SavedSelectedGroupName <> "" AndAlso _GroupNameList.Contains(SavedSelectedGroupName) Then
                    newSelection = SavedSelectedGroupName
                End If
                If newSelection <> "" Then
                    _SelectedGroupName = newSelection
                Else
                    _SelectedGroupName = _GroupNameList(0)
                End If
            Else
                _SelectedGroupName = Nothing
            End If

            ' Both notices are raised on every path, including the empty one, so the view receives
            ' the new list and the new selection together.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, String)(Function(obj) obj.SelectedGroupName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, List(Of String))(Function(obj) obj.GroupNameList))

        End Sub

        ''' <summary>
        ''' Reports the count of selected area objects, the same figure AssignCommandDelegate tests
        ''' before enabling apply.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer

            Return NumberSelectedAreaObjects

        End Function

        ''' <summary>
        ''' Restores the same defaults the Shared constructor uses, writing fields directly. It then
        ''' raises every affected notice explicitly, since no setter ran.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()

            'Set all the form fields to their default values

            _MeshOption = eMeshOption.None
            ' Writes into the existing cValue objects through Value rather than assigning new
            ' ones, so the view's objects are kept and only their numbers change.
            _Number12.Value = 2
            _Number13.Value = 2
            ' Same rule as the Shared constructor: 120 cm or 48 inches in database units, with the
            ' submesh size a quarter of that. Metric gives 30 cm, and otherwise 12 inches.
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                _Length12.Value = 120 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm)
                _Length13.Value = 120 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm)
                _GeneralDivideMaximumSize.Value = 120 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm)
                _MaximumSubmeshedSize.Value = 120 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.cm) / 4
            Else
                'English is the default
                _Length12.Value = 4 * 12 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch)
                _Length13.Value = 4 * 12 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch)
                _GeneralDivideMaximumSize.Value = 4 * 12 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch)
                _MaximumSubmeshedSize.Value = 4 * 12 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.inch) / 4
            End If
            _PointsOnEdgeFromLines = False
            _PointsOnEdgeFromPoints = False
            _CookieCutExtendAllLines = False
            _CookieCutLineRotation.Value = 0.0
            _LocalAxesForAddedPointsSameOnEdge = False
            _LocalAxesForAddedPointsSameOnFace = False
            _AddRestraintsOnEdge = False
            _AddRestraintsOnFace = False
            ' Takes the group name from Groop entry 1, as the array was last filled by GetGroups.
            _SelectedGroupName = Groop(1).gname
            _IsSubMesh = False


            'Notify the UI of the property changes
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, eMeshOption)(Function(obj) obj.MeshOption))

            ' Notices follow for every value written above, because each field was set directly
            ' and bypassed its setter.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueInteger)(Function(obj) obj.Number12))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueInteger)(Function(obj) obj.Number13))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.Length12))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.Length13))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.PointsOnEdgeFromLines))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.PointsOnEdgeFromPoints))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.CookieCutExtendAllLines))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.CookieCutLineRotation))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.GeneralDivideMaximumSize))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.LocalAxesForAddedPointsSameOnEdge))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.LocalAxesForAddedPointsSameOnFace))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.AddRestraintsOnEdge))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.AddRestraintsOnFace))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, String)(Function(obj) obj.SelectedGroupName))


            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.IsSubMesh))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, cValueDouble)(Function(obj) obj.MaximumSubmeshedSize))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.IsNotSubMesh))


            ' The derived option and meshing-group flags must also be raised here, because
            ' _MeshOption was set directly. That skipped the MeshOption setter, which normally
            ' raises them.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNoneSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNumberObjectsSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionMaxSizeSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionPointOnEdgesSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromLinesSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromPointsSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionGeneralDivideToolSelected)) 'affects this property

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNoneNotSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionNumberObjectsNotSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionMaxSizeNotSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionPointOnEdgesNotSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromLinesNotSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionCookieCutFromPointsNotSelected)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshOptionGeneralDivideToolNotSelected)) 'affects this property

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshingGroupNeeded)) 'affects this property
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, Boolean)(Function(obj) obj.MeshingGroupNotNeeded)) 'affects this property

        End Sub

        ''' <summary>
        ''' Copies every instance value into the Shared fields, reading Value from each cValue
        ''' object. Apply calls it before invoking the model, and every later instance starts from
        ''' these copies.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedMeshOption = _MeshOption
            SavedNumber12 = _Number12.Value
            SavedNumber13 = _Number13.Value
            SavedLength12 = _Length12.Value
            SavedLength13 = _Length13.Value
            SavedPointsOnEdgeFromLines = _PointsOnEdgeFromLines
            SavedPointsOnEdgeFromPoints = _PointsOnEdgeFromPoints
            SavedCookieCutExtendAllLines = _CookieCutExtendAllLines
            SavedCookieCutLineRotation = _CookieCutLineRotation.Value
            SavedGeneralDivideMaximumSize = _GeneralDivideMaximumSize.Value
            SavedLocalAxesForAddedPointsSameOnEdge = _LocalAxesForAddedPointsSameOnEdge
            SavedLocalAxesForAddedPointsSameOnFace = _LocalAxesForAddedPointsSameOnFace
            SavedAddRestraintsOnEdge = _AddRestraintsOnEdge
            SavedAddRestraintsOnFace = _AddRestraintsOnFace
            SavedSelectedGroupName = _SelectedGroupName

            SavedIsSubMesh = _IsSubMesh
            SavedMaximumSubmeshedSize = _MaximumSubmeshedSize.Value
        End Sub

        ''' <summary>
        ''' Calls RaiseCanExecuteChanged on one newly built command, then raises a notice for
        ''' ApplyCommand so the bound control reads a fresh command and re-evaluates its enabled
        ''' state.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaAutomaticAreaMeshViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            ' Validation runs only when a view exists. A failed validation exits before
            ' SaveSharedData, so neither the Shared values nor the model change.
            If _View IsNot Nothing AndAlso ValidateView(_View) = False Then
                Exit Sub
            End If
            SaveSharedData()

            ' The group is sent as an index. GetIndex looks up the saved name in the Groop table
            ' of NumberGroups entries.
            Dim groupIndex As Integer = CallBackDefinitions.GetIndex.Invoke("Groop", NumberGroups, SavedSelectedGroupName)

            ' Every argument is a Shared copy just written by SaveSharedData, so it equals the
            ' current form value. The option goes as its enum integer: for example,
            ' CookieCutFromLines is sent as 4.
            Call CallBackDefinitions.AssignAreaAutoMesh.Invoke(CInt(SavedMeshOption), SavedNumber12, _
                                           SavedNumber13, SavedLength12, SavedLength13, _
                                           SavedPointsOnEdgeFromLines, SavedPointsOnEdgeFromPoints, _
                                           SavedCookieCutExtendAllLines, SavedCookieCutLineRotation, SavedGeneralDivideMaximumSize, _
                                           SavedLocalAxesForAddedPointsSameOnEdge, SavedLocalAxesForAddedPointsSameOnFace, _
                                           SavedAddRestraintsOnEdge, SavedAddRestraintsOnFace, _
                                           groupIndex, SavedIsSubMesh, SavedMaximumSubmeshedSize)


        End Sub

        ''' <summary>
        ''' Binds one text box to a numeric value. The property name picks the TYShMesh member name,
        ''' the Shared saved value and the instance cValue field to use.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
            ' A missing text box returns False. Names not matched below also return False, telling
            ' the caller this model did not handle them.
            If oneTextBox Is Nothing Then
                Return False
            End If
            Select Case propertyName
                Case "Number12"
                    ' The TYShMesh member name comes from a lambda and is passed with
                    ' SavedNumber12 and the _Number12 field; the other cases follow the same
                    ' shape.
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Integer)(Function(obj) obj.n1), SavedNumber12, _Number12)
                    Return True

                Case "Number13"
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Integer)(Function(obj) obj.n2), SavedNumber13, _Number13)
                    Return True

                Case "Length12"
                    ' Length cases use SetTextBoxDouble, with the matching saved double and
                    ' cValueDouble field for each property.
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Double)(Function(obj) obj.MaxSize1), SavedLength12, _Length12)
                    Return True

                Case "Length13"
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Double)(Function(obj) obj.MaxSize2), SavedLength13, _Length13)
                    Return True

                Case "CookieCutLineRotation"
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Double)(Function(obj) obj.rotation), SavedCookieCutLineRotation, _CookieCutLineRotation)
                    Return True

                Case "GeneralDivideMaximumSize"
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Double)(Function(obj) obj.MaxSizeGeneral), SavedGeneralDivideMaximumSize, _GeneralDivideMaximumSize)
                    Return True

                Case "MaximumSubmeshedSize"
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShMesh), cReflectionHelper.GetPropertyName(Of TYShMesh, Double)(Function(obj) obj.SubMeshSize), SavedMaximumSubmeshedSize, _MaximumSubmeshedSize)
                    Return True
            End Select
            ' Reached for any property name other than the seven handled above.
            Return False
        End Function

#End Region

#Region " Local Classes "

        ''' <summary>
        ''' The apply command's enabled state comes from shared model state, not from the mesh
        ''' settings, so any option can be applied.
        ''' </summary>
        Public Class AssignCommandDelegate : Inherits DelegateCommand

            Public Sub New(ByVal action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                ' Enabled only when ModelIsUnlockedShared is true and at least one area object is
                ' selected; with zero selected it stays disabled.
                Return ModelIsUnlockedShared AndAlso NumberSelectedAreaObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' The group-definition command needs no selection at all.
        ''' </summary>
        Public Class DefineGroupsCommandDelegate : Inherits DelegateCommand

            Public Sub New(ByVal action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                ' Depends only on the model being unlocked.
                Return ModelIsUnlockedShared
            End Function
        End Class

#End Region

    End Class
End Namespace
