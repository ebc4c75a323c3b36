' Backs the dialog that assigns automatic meshing to the selected solid objects. The instance
' fields hold what the form shows, and the shared Saved fields keep the last applied values for
' the next time the dialog opens in this process. A new instance copies the saved mesh option and
' restraint flags into its fields and then creates the view. The counts and lengths reach the form
' through SetTextBox, which pairs each text box with its saved value and its backing field. Apply
' validates the view, copies the form into the shared fields, and hands those shared values to the
' AssignSolidAutoMesh callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form
' ReSharper disable InconsistentNaming

Namespace SAP2000UI
    ''' <summary>
    ''' Overrides the hooks of the assign-dialog base class: unit change, selection count, saving,
    ''' Apply enabling, applying, and text box binding.
    ''' </summary>
    Public Class AssignSolidAutoMeshViewModel
        Inherits ViewModelBaseAssign

#Region "Fields"
#Region "Assign Solid Auto Mesh"
        ''' <summary>
        ''' Chosen mesh mode; the five read-only Selected and NotSelected flags are all computed
        ''' from it.
        ''' </summary>
        Private _MeshOption As eMeshOption
        ''' <summary>
        ''' Division counts and maximum sizes for the three edges named by the suffixes 12, 13 and
        ''' 15, which the labels call edges from point 1 to 2, 3 and 5. The constructors do not
        ''' assign these objects. ResetFormToDefaultValues and SaveSharedData read their Value, so
        ''' the objects must already exist, from SetTextBox, before either of those runs.
        ''' </summary>
        Private _Number12 As cValueInteger
        Private _Number13 As cValueInteger
        Private _Number15 As cValueInteger
        Private _Length12 As cValueDouble
        Private _Length13 As cValueDouble
        Private _Length15 As cValueDouble
        ''' <summary>
        ''' Whether to add restraints/constraints along edges and on faces when the corners have
        ''' them; both start from the shared saved flags.
        ''' </summary>
        Private _AddRestraintsOnEdge As Boolean
        Private _AddRestraintsOnFace As Boolean
#End Region
#End Region

#Region "Construction Support"
        Public Sub New()
            MyBase.New(eViewAction.Unset)
            DoNewActions()
        End Sub
        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub
        ''' <summary>
        ''' Both constructors share this code. Only the mesh option and the restraint flags are
        ''' restored here; the six numeric values are tied to the form later by SetTextBox.
        ''' CreateView comes last so the view is built after the restored values are in place.
        ''' </summary>
        Private Sub DoNewActions()
            _MeshOption = SavedMeshOption
            _AddRestraintsOnEdge = SavedAddRestraintsOnEdge
            _AddRestraintsOnFace = SavedAddRestraintsOnFace
            CreateView(ViewEnum.AssignSolidAutoMesh, Nothing)
        End Sub
#End Region

#Region "Public Properties"
#Region "Assign Solid Auto Mesh"
        ''' <summary>
        ''' The derived flags have no setters, so this setter raises their notifications too. For
        ''' example, switching to MaxSize turns MeshOptionMaxSizeSelected True and
        ''' MeshOptionMaxSizeNotSelected False, and MeshOptionNoneNotSelected reads True.
        ''' </summary>
        Public Property MeshOption() As eMeshOption
            Get
                Return _MeshOption
            End Get
            Set
                _MeshOption = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOption))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionNumberObjectsSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionMaxSizeSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionNoneNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionNumberObjectsNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionMaxSizeNotSelected))
            End Set
        End Property
        Public Property Number12() As cValueInteger
            Get
                Return _Number12
            End Get
            Set
                _Number12 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Number12))
            End Set
        End Property
        Public Property Number13() As cValueInteger
            Get
                Return _Number13
            End Get
            Set
                _Number13 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Number13))
            End Set
        End Property
        Public Property Number15() As cValueInteger
            Get
                Return _Number15
            End Get
            Set
                _Number15 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Number15))
            End Set
        End Property
        ''' <summary>
        ''' The maximum size along the 1 to 2 edge is held in database length units, since the
        ''' defaults are converted with LengthFactorUnitToDB; Length13 and Length15 follow the same
        ''' rule.
        ''' </summary>
        Public Property Length12() As cValueDouble
            Get
                Return _Length12
            End Get
            Set
                _Length12 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Length12))
            End Set
        End Property
        Public Property Length13() As cValueDouble
            Get
                Return _Length13
            End Get
            Set
                _Length13 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Length13))
            End Set
        End Property
        Public Property Length15() As cValueDouble
            Get
                Return _Length15
            End Get
            Set
                _Length15 = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Length15))
            End Set
        End Property
        Public Property AddRestraintsOnEdge() As Boolean
            Get
                Return _AddRestraintsOnEdge
            End Get
            Set
                _AddRestraintsOnEdge = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.AddRestraintsOnEdge))
            End Set
        End Property
        Public Property AddRestraintsOnFace() As Boolean
            Get
                Return _AddRestraintsOnFace
            End Get
            Set
                _AddRestraintsOnFace = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.AddRestraintsOnFace))
            End Set
        End Property
        ''' <summary>
        ''' A new command object is built on every read. Bindings therefore re-query CanExecute only
        ''' when ApplyCommand itself is reported as changed, which UpdateApply does.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property
        ''' <summary>
        ''' Restores the default values in the form only; the shared saved values stay as they are
        ''' until the next Apply.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property
        ''' <summary>
        ''' These flags have no backing field. They are refreshed only by the notifications raised
        ''' in the MeshOption setter and in ResetFormToDefaultValues.
        ''' </summary>
        Public ReadOnly Property MeshOptionNumberObjectsSelected() As Boolean
            Get
                Return _MeshOption = eMeshOption.NumberObjects
            End Get
        End Property
        Public ReadOnly Property MeshOptionMaxSizeSelected() As Boolean
            Get
                Return _MeshOption = eMeshOption.MaxSize
            End Get
        End Property
        Public ReadOnly Property MeshOptionNoneNotSelected() As Boolean
            Get
                Return _MeshOption <> eMeshOption.None
            End Get
        End Property
        ''' <summary>
        ''' Each NotSelected flag is a plain inequality test. With None chosen,
        ''' NumberObjectsNotSelected and MaxSizeNotSelected are True and NoneNotSelected is False.
        ''' </summary>
        Public ReadOnly Property MeshOptionNumberObjectsNotSelected() As Boolean
            Get
                Return _MeshOption <> eMeshOption.NumberObjects
            End Get
        End Property
        Public ReadOnly Property MeshOptionMaxSizeNotSelected() As Boolean
            Get
                Return _MeshOption <> eMeshOption.MaxSize
            End Get
        End Property

        ''' <summary>
        ''' This key is used for the translation lookup; each txt property below supplies the
        ''' English text of one label to GetTranslation.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "AssignAutomaticSolidMesh"
            End Get
        End Property
        Public ReadOnly Property txtAssignAutomaticSolidMesh() As String
            Get
                Return GetTranslation("Assign Automatic Solid Mesh")
            End Get
        End Property
        Public ReadOnly Property txtMeshOption() As String
            Get
                Return GetTranslation("Mesh Option")
            End Get
        End Property
        Public ReadOnly Property txtAutoMeshSolidIntoThisNumberofObjects() As String
            Get
                Return GetTranslation("Auto Mesh Solid Into This Number of Objects")
            End Get
        End Property
        Public ReadOnly Property txtAutoMeshSolidIntoObjectsofThisMaximumSize() As String
            Get
                Return GetTranslation("Auto Mesh Solid Into Objects of This Maximum Size")
            End Get
        End Property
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
        Public ReadOnly Property txtAlongEdgefromPoint1to5() As String
            Get
                Return GetTranslation("Along Edge from Point 1 to 5")
            End Get
        End Property
        Public ReadOnly Property txtRestraintandConstraintSettings() As String
            Get
                Return GetTranslation("Restraint and Constraint Settings")
            End Get
        End Property
        Public ReadOnly Property txtAddrestraintsconstraintsonedgeifcornershaverestraintsconstraints() As String
            Get
                Return GetTranslation("Add restraints/constraints on edge if corners have restraints/constraints")
            End Get
        End Property
        Public ReadOnly Property txtAddrestraintsconstraintsonfaceifcornershaverestraintsconstraints() As String
            Get
                Return GetTranslation("Add restraints/constraints on face if corners have restraints/constraints")
            End Get
        End Property


        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.AssignSolidAutoMesh
            End Get
        End Property
        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.AssignSolidAutoMesh
            End Get
        End Property
#End Region
#End Region

#Region "Public Functions"
        ''' <summary>
        ''' Only the three lengths carry units. The counts and the mesh option have no units, so
        ''' they need no refresh.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(Length12)
            OnPropertyChanged(Length13)
            OnPropertyChanged(Length15)
        End Sub

        ''' <summary>
        ''' Counts the selected solid objects, the kind of object this dialog assigns to.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedSolidObjects
        End Function

        ''' <summary>
        ''' Writes the backing fields directly instead of going through the setters, so the end of
        ''' the method must notify every bound property, including the five derived flags. The
        ''' defaults are no meshing, 2 divisions on each edge, and restraints on both edge and face.
        ''' The maximum size is 1 m when the database units are metric and 4 ft otherwise, converted
        ''' to database length units. The counts and lengths change in place on the existing value
        ''' objects.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _MeshOption = eMeshOption.None
            _Number12.Value = 2
            _Number13.Value = 2
            _Number15.Value = 2
            Dim dValue As Double
            ' Same rule as the shared constructor, so a reset gives the same values a fresh
            ' session starts with.
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                dValue = 1 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.m)
            Else
                dValue = 4 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.ft)
            End If
            _Length12.Value = dValue
            _Length13.Value = dValue
            _Length15.Value = dValue
            _AddRestraintsOnEdge = True
            _AddRestraintsOnFace = True

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Number12))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Number13))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Number15))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Length12))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Length13))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.Length15))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.AddRestraintsOnEdge))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.AddRestraintsOnFace))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionNumberObjectsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionMaxSizeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionNoneNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionNumberObjectsNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.MeshOptionMaxSizeNotSelected))
        End Sub
        ''' <summary>
        ''' Copies the form into the shared fields so the next dialog instance starts from the last
        ''' applied values; Apply calls this before the callback.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedMeshOption = _MeshOption
            SavedNumber12 = _Number12.Value
            SavedNumber13 = _Number13.Value
            SavedNumber15 = _Number15.Value
            SavedLength12 = _Length12.Value
            SavedLength13 = _Length13.Value
            SavedLength15 = _Length15.Value
            SavedAddRestraintsOnEdge = _AddRestraintsOnEdge
            SavedAddRestraintsOnFace = _AddRestraintsOnFace
        End Sub

        ''' <summary>
        ''' Raises CanExecuteChanged on a newly built command, then reports ApplyCommand as changed.
        ''' The second step makes bindings fetch a new command and re-evaluate whether Apply is
        ''' allowed.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidAutoMeshViewModel) obj.ApplyCommand))
        End Sub
        ''' <summary>
        ''' When a view exists, an invalid form stops here, and nothing is saved or assigned.
        ''' Otherwise the values are saved first and the callback receives the shared copies. The
        ''' values assigned are then the same ones the next dialog will show.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            If (_View IsNot Nothing) Then
                If Not ValidateView(_View) Then Exit Sub
            End If

            SaveSharedData()
            CallBackDefinitions.AssignSolidAutoMesh(SavedMeshOption, SavedNumber12, SavedNumber13, SavedNumber15,
                                                    SavedLength12, SavedLength13, SavedLength15, SavedAddRestraintsOnEdge,
                                                    SavedAddRestraintsOnFace)
        End Sub

        ''' <summary>
        ''' Ties a text box to one of the six numeric values. The property name selects the matching
        ''' S_SOLIDOBJECTS field name: Number12, Number13 and Number15 map to automeshn1, automeshn2
        ''' and automeshn3, and Length12, Length13 and Length15 map to automeshmaxsize1,
        ''' automeshmaxsize2 and automeshmaxsize3. That name goes to the base helper along with the
        ''' saved value and the backing field. Returns False for a null box or an unlisted property.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False
            Select Case propertyName
                Case NameOf(Number12)
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(S_SOLIDOBJECTS), NameOf(S_SOLIDOBJECTS.automeshn1), _
                                      SavedNumber12, _Number12)
                    Return True
                Case NameOf(Number13)
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(S_SOLIDOBJECTS), NameOf(S_SOLIDOBJECTS.automeshn2), _
                                      SavedNumber13, _Number13)
                    Return True
                Case NameOf(Number15)
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(S_SOLIDOBJECTS), NameOf(S_SOLIDOBJECTS.automeshn3), _
                                      SavedNumber15, _Number15)
                    Return True

                Case NameOf(Length12)
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(S_SOLIDOBJECTS), NameOf(S_SOLIDOBJECTS.automeshmaxsize1), _
                                      SavedLength12, _Length12)
                    Return True
                Case NameOf(Length13)
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(S_SOLIDOBJECTS), NameOf(S_SOLIDOBJECTS.automeshmaxsize2), _
                                      SavedLength13, _Length13)
                    Return True
                Case NameOf(Length15)
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(S_SOLIDOBJECTS), NameOf(S_SOLIDOBJECTS.automeshmaxsize3), _
                                      SavedLength15, _Length15)
                    Return True
            End Select

            Return False
        End Function
#End Region

#Region "Private Properties"
        ''' <summary>
        ''' These fields are shared by every instance for the life of the process and carry the last
        ''' applied settings from one opening of the dialog to the next.
        ''' </summary>
        Private Shared SavedMeshOption As eMeshOption = eMeshOption.None
        Private Shared SavedNumber12 As Integer = 2
        Private Shared SavedNumber13 As Integer = 2
        Private Shared SavedNumber15 As Integer = 2
        Private Shared SavedLength12 As Double
        Private Shared SavedLength13 As Double
        Private Shared SavedLength15 As Double
        Private Shared SavedAddRestraintsOnEdge As Boolean
        Private Shared SavedAddRestraintsOnFace As Boolean
        ''' <summary>
        ''' Runs once, before the type is first used. The default maximum size is 1 m when the
        ''' model's database units are metric and 4 ft otherwise, in database length units. The
        ''' other two lengths copy that value.
        ''' </summary>
        Shared Sub New()
            If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
                SavedLength12 = 1 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.m)
            Else
                SavedLength12 = 4 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.ft)
            End If
            SavedLength13 = SavedLength12
            SavedLength15 = SavedLength12
            SavedAddRestraintsOnEdge = True
            SavedAddRestraintsOnFace = True
        End Sub
#End Region

#Region "Private Classes, Enums"
        ''' <summary>
        ''' Values are numbered from 1, and Apply passes the chosen value to the callback unchanged.
        ''' </summary>
        Public Enum eMeshOption
            None = 1
            NumberObjects = 2
            MaxSize = 3
        End Enum
        Public Class AssignCommandDelegate
            Inherits DelegateCommand
            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub
            ''' <summary>
            ''' Ignores the parameter and the form values. The command is enabled only while the
            ''' model is unlocked and at least one solid object is selected.
            ''' </summary>
            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0
            End Function
        End Class
#End Region
    End Class
End Namespace
