' Supplies the view model's help topics, translated label text, select-all and Apply/OK commands,
' and the check that decides whether Apply and OK are enabled for the dialog that shows load
' assignments by load pattern. Each txt property passes its English text to GetTranslation on
' every read, and nothing is cached here. When the form is activated, FormActivated refreshes the
' pattern, coordinate system, group and face lists, then calls UpdateApply. The boolean setters
' shown store their backing field, raise PropertyChanged and then call UpdateApply. UpdateApply
' re-raises the ApplyCommand and OKCommand properties, and each new instance is gated on
' CheckBoxIsChecked(eObjectType.All). That function reads the same _Is... fields the setters
' write, so any change to a checkbox flag must be followed by UpdateApply or the buttons keep a
' stale enabled state.
Imports System.Windows
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
  Inherits ViewModelBaseDisplay

#Region " SAP2000 and ZENLELIXBridge UI Help Topics "

  ''' <summary>
  ''' SAP2000 and ZENLELIXBridge each get their own help topic enum, but both point to the same-named
  ''' topic for this form.
  ''' </summary>
  Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.DisplayLoadAssignsByLoadPatternAllObjects
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.DisplayLoadAssignsByLoadPatternAllObjects
    End Get
  End Property

#End Region 'SAP2000 and ZENLELIXBridge UI Help Topics

#Region " Translated Text "

  ''' <summary>
  ''' The key is a fixed string. It matches the form title text with the spaces, hyphen and case
  ''' differences removed.
  ''' </summary>
  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "DisplayLoadAssignsByLoadPatternAllObjects"
    End Get
  End Property
#Region " Form Title "
  ''' <summary>
  ''' Every txt property in this region follows the same shape. The English literal is the lookup
  ''' argument, and the getter returns whatever GetTranslation gives back for it on that read.
  ''' </summary>
  Public ReadOnly Property txtDisplayLoadAssignsByLoadPatternAllObjects As String
    Get
      Return GetTranslation("Display Load Assigns by Load Pattern - All Objects")
    End Get
  End Property
#End Region ' Form Title
#Region " Display Load Patterns "
  Public ReadOnly Property txtGeneralAppliestoAllTabs As String
    Get
      ' The literal has two spaces between "General" and the parenthesis, and it reaches
      ' GetTranslation unchanged.
      Return GetTranslation("General  (Applies to All Tabs)")
    End Get
  End Property
  Public ReadOnly Property txtDisplayLoadsonTheseObjects As String
    Get
      Return GetTranslation("Display Loads on These Objects")
    End Get
  End Property
  Public ReadOnly Property txtLoadPattern As String
    Get
      Return GetTranslation("Load Pattern")
    End Get
  End Property
  Public ReadOnly Property txtCoordinateSystem As String
    Get
      Return GetTranslation("Coordinate System")
    End Get
  End Property
  Public ReadOnly Property txtQuickSelection As String
    Get
      Return GetTranslation("Quick Selection")
    End Get
  End Property
  Public ReadOnly Property txtAll As String
    Get
      Return GetTranslation("All")
    End Get
  End Property
  Public ReadOnly Property txtSelectedOnly As String
    Get
      Return GetTranslation("Selected Only")
    End Get
  End Property
  Public ReadOnly Property txtInGroup As String
    Get
      Return GetTranslation("In Group")
    End Get
  End Property
  Public ReadOnly Property txtSelectDeselectAll As String
    Get
      Return GetTranslation("Select/Deselect All")
    End Get
  End Property
#End Region ' Display Load Patterns
#Region " Objects "
  Public ReadOnly Property txtJoint As String
    Get
      Return GetTranslation("Joint")
    End Get
  End Property
  Public ReadOnly Property txtFrame As String
    Get
      Return GetTranslation("Frame")
    End Get
  End Property
  Public ReadOnly Property txtCable As String
    Get
      Return GetTranslation("Cable")
    End Get
  End Property
  Public ReadOnly Property txtTendon As String
    Get
      Return GetTranslation("Tendon")
    End Get
  End Property
  Public ReadOnly Property txtArea As String
    Get
      Return GetTranslation("Area")
    End Get
  End Property
  Public ReadOnly Property txtSolid As String
    Get
      Return GetTranslation("Solid")
    End Get
  End Property
  Public ReadOnly Property txtLink As String
    Get
      Return GetTranslation("Link")
    End Get
  End Property
#End Region ' Objects
#Region " Load Types "
  Public ReadOnly Property txtLoadType As String
    Get
      Return GetTranslation("Load Type")
    End Get
  End Property
  Public ReadOnly Property txtForces As String
    Get
      Return GetTranslation("Forces")
    End Get
  End Property
  Public ReadOnly Property txtDisplacements As String
    Get
      Return GetTranslation("Displacements")
    End Get
  End Property
  Public ReadOnly Property txtShowJointLoadingValues As String
    Get
      Return GetTranslation("Show Joint Loading Values")
    End Get
  End Property
  Public ReadOnly Property txtSpanLoadingForces As String
    Get
      Return GetTranslation("Span Loading - Forces")
    End Get
  End Property
  Public ReadOnly Property txtSpanLoadingMoments As String
    Get
      Return GetTranslation("Span Loading - Moments")
    End Get
  End Property
  Public ReadOnly Property txtGravityMultipliers As String
    Get
      Return GetTranslation("Gravity Multipliers")
    End Get
  End Property
  Public ReadOnly Property txtTemperature As String
    Get
      Return GetTranslation("Temperature")
    End Get
  End Property
  Public ReadOnly Property txtValues As String
    Get
      Return GetTranslation("Values")
    End Get
  End Property
  Public ReadOnly Property txtContours As String
    Get
      Return GetTranslation("Contours")
    End Get
  End Property
  Public ReadOnly Property txtResultants As String
    Get
      Return GetTranslation("Resultants")
    End Get
  End Property
  ''' <summary>
  ''' The 2-2 and 3-3 gradients get separate labels because the frame flags keep them apart
  ''' (_IsFrameTemperatureGradient22 and _IsFrameTemperatureGradient33). Area has only the 3-3 flag.
  ''' </summary>
  Public ReadOnly Property txtTemperatureGradient22 As String
    Get
      Return GetTranslation("Temperature Gradient 2-2")
    End Get
  End Property
  Public ReadOnly Property txtTemperatureGradient33 As String
    Get
      Return GetTranslation("Temperature Gradient 3-3")
    End Get
  End Property
  Public ReadOnly Property txtDeformationLoads As String
    Get
      Return GetTranslation("Deformation Loads")
    End Get
  End Property
  Public ReadOnly Property txtTargetForces As String
    Get
      Return GetTranslation("Target Forces")
    End Get
  End Property
  Public ReadOnly Property txtStrainLoads As String
    Get
      Return GetTranslation("Strain Loads")
    End Get
  End Property
  Public ReadOnly Property txtComponent As String
    Get
      Return GetTranslation("Component")
    End Get
  End Property
  Public ReadOnly Property txtSpanWaveLoads As String
    Get
      Return GetTranslation("Span Wave Loads")
    End Get
  End Property
  Public ReadOnly Property txtLoadStep As String
    Get
      Return GetTranslation("Load Step")
    End Get
  End Property
  Public ReadOnly Property txtOpenStructureWindLoads As String
    Get
      Return GetTranslation("Open Structure Wind Loads")
    End Get
  End Property
  Public ReadOnly Property txtShowFrameSpanLoadingValues As String
    Get
      Return GetTranslation("Show Frame Span Loading Values")
    End Get
  End Property
  Public ReadOnly Property txtShowCableSpanLoadingValues As String
    Get
      Return GetTranslation("Show Cable Span Loading Values")
    End Get
  End Property
  Public ReadOnly Property txtAppliedLoadData As String
    Get
      Return GetTranslation("Applied Load Data")
    End Get
  End Property
  Public ReadOnly Property txtCalculatedLoadData As String
    Get
      Return GetTranslation("Calculated Load Data")
    End Get
  End Property
  Public ReadOnly Property txtShowTendonCalculatedLoadingValues As String
    Get
      Return GetTranslation("Show Tendon Calculated Loading Values")
    End Get
  End Property
  Public ReadOnly Property txtUniformLoad As String
    Get
      Return GetTranslation("Uniform Load")
    End Get
  End Property
  Public ReadOnly Property txtUniformLoadtoFrames As String
    Get
      Return GetTranslation("Uniform Load to Frames")
    End Get
  End Property
  Public ReadOnly Property txtContourDirection As String
    Get
      Return GetTranslation("Contour Direction")
    End Get
  End Property
  Public ReadOnly Property txtDistribution As String
    Get
      Return GetTranslation("Distribution")
    End Get
  End Property
  Public ReadOnly Property txtSurfacePressure As String
    Get
      Return GetTranslation("Surface Pressure")
    End Get
  End Property
  Public ReadOnly Property txtPorePressure As String
    Get
      Return GetTranslation("Pore Pressure")
    End Get
  End Property
  Public ReadOnly Property txtFace As String
    Get
      Return GetTranslation("Face")
    End Get
  End Property
  Public ReadOnly Property txtValuesFace As String
    Get
      Return GetTranslation("Values Face")
    End Get
  End Property
  Public ReadOnly Property txtRotateLoad As String
    Get
      Return GetTranslation("Rotate Load")
    End Get
  End Property
  Public ReadOnly Property txtWindPressureCoefficients As String
    Get
      Return GetTranslation("Wind Pressure Coefficients")
    End Get
  End Property
  Public ReadOnly Property txtContourSurface As String
    Get
      Return GetTranslation("Contour Surface")
    End Get
  End Property
#End Region ' Load Types

#End Region ' Translated Text

#Region " General (applies to all tabs) "

#Region " Display Loads on These Objects "

#Region " Event Handlers "

  ''' <summary>
  ''' The signature matches the standard EventHandler shape. The four list refreshes run before
  ''' UpdateApply, so the Apply/OK enablement is computed after the lists have been rebuilt.
  ''' </summary>
  Private Sub FormActivated(sender As Object, e As EventArgs)
    LoadPatternsChanged()
    CoordSystemsChanged()
    GroupsChanged()
    ' The currently stored face name is passed in as the argument, so the refresh receives the
    ' existing selection rather than starting from nothing.
    UpdateAreaSurfaceLoadFaceNameList(_SelectedAreaSurfaceLoadFaceName)
    UpdateApply()
  End Sub

#End Region ' Event Handlers

#Region " GUI Properties "
  ''' <summary>
  ''' None of these GUI properties has a backing field of its own or a setter. Each one compares a
  ''' stored enum field on every read, so its value only changes when that field changes.
  ''' </summary>
  Public ReadOnly Property DisplayLoadsOnObjectsInGroupSelected() As Boolean
    Get
      Return (_DisplayLoadsOnTheseObjects = eDisplayLoadsOnTheseObjects.InGroup)
    End Get
  End Property
  ''' <summary>
  ''' Area uniform load and area uniform-to-frame use separate fields but the same
  ''' eAreaUniformLoadDisplayType enum. Each is True only when its own field is Contours.
  ''' </summary>
  Public ReadOnly Property AreaUniformLoadContoursSelected() As Boolean
    Get
      Return (_AreaUniformLoadDisplayType = eAreaUniformLoadDisplayType.Contours)
    End Get
  End Property
  Public ReadOnly Property AreaUniformToFrameContoursSelected() As Boolean
    Get
      Return (_AreaUniformToFrameDisplayType = eAreaUniformLoadDisplayType.Contours)
    End Get
  End Property

  ''' <summary>
  ''' Wind pressure coefficients and solid surface pressure use the general eDisplayType enum, not
  ''' eAreaUniformLoadDisplayType.
  ''' </summary>
  Public ReadOnly Property AreaWindPressureCoefficientContoursSelected() As Boolean
    Get
      Return (_AreaWindPressureCoefficientDisplayType = eDisplayType.Contours)
    End Get
  End Property
  ''' <summary>
  ''' This property and SolidSurfacePressureValuesSelected test the same field against different
  ''' members. At most one of the two can be True at a time, and both are False when the field holds
  ''' any other value.
  ''' </summary>
  Public ReadOnly Property SolidSurfacePressureContoursSelected() As Boolean
    Get
      Return (_SolidSurfacePressureDisplayType = eDisplayType.Contours)
    End Get
  End Property
  Public ReadOnly Property SolidSurfacePressureValuesSelected() As Boolean
    Get
      Return (_SolidSurfacePressureDisplayType = eDisplayType.Values)
    End Get
  End Property
#End Region ' GUI Properties

#End Region 'Display Loads on These Objects

#End Region 'General (Applies to all tabs)

#Region " Joint "

#End Region 'Joint

#Region " Frame "

#Region " Span Loading - Forces "

#End Region 'Span Loading - Forces

#Region " Span Loading - Moments "

#End Region 'Span Loading - Moments

#Region " Gravity Multiplier "

#End Region ' Gravity Multiplier

#Region " Temperature "

#End Region 'Temperature

#Region " Temperature Gradient 2-2 "

#End Region 'Temperature Gradient 2-2

#Region " Temperature Gradient 3-3 "

#End Region 'Temperature Gradient 3-3

#Region " Deformation Loads "

#End Region 'Deformation Loads

#Region " Target Forces "

#End Region 'Target Forces

#Region " Strain Loads "

#End Region 'Strain Loads

#Region " Open Structure Wind Loads "
#End Region 'Open Structure Wind Loads

#Region " Span Wave Loads "
#End Region 'Span Wave Loads

#End Region 'Frame

#Region "Cable Loads"

#Region " Span Loading - Forces "

#End Region 'Span Loading - Forces

#Region " Span Loading - Moments "

#End Region 'Span Loading - Moments

#Region " Gravity Multiplier "

#End Region 'Gravity Multiplier

#Region " Temperature "

#End Region 'Temperature

#Region " Deformation Loads "

#End Region 'Deformation Loads

#Region " Target Forces "

#End Region 'Target Forces

#Region " Strain Loads "

#End Region 'Strain Loads

#End Region ' Cable Loads

#Region "Tendon Loads"

#Region " Applied Load Data "

#End Region 'Applied Load Data

#Region " Calculated Load Data "

#End Region 'Calculated Load Data

#Region " Gravity Multiplier "

#End Region ' Gravity Multiplier

#Region " Temperature "

#End Region 'Temperature

#Region " Deformation Loads "

#End Region 'Deformation Loads

#Region " Target Forces "

#End Region 'Target Forces

#Region " Strain Loads "

#End Region 'Strain Loads

#End Region 'Tendon Loads

#Region "Area Loads"

#Region " Uniform Load "

#End Region 'Area Uniform Load

#Region " Uniform Load To Frames "

#End Region 'Area Uniform To Frame Load

#Region " Gravity Multiplier "

#End Region ' Gravity Multiplier

#Region " Surface Pressure "

#End Region 'Surface Pressure

#Region " Pore Pressure "

#End Region 'Pore Pressure

#Region " Strain Load "

#End Region 'Strain Load

#Region " Temperature "

#End Region 'Area Temperature

#Region " Temperature Gradient 3-3"

#End Region 'Area Temperature Gradient 3-3

#Region " Rotate Load "

#End Region 'Rotate Load

#Region " Wind Pressure Coefficients "

#End Region 'Wind Pressure Coefficients

#End Region 'Area Loads

#Region "Solid"

#Region " Gravity Multiplier "

#End Region ' Gravity Multiplier

#Region " Surface Pressure "

#End Region 'Surface Pressure

#Region " Pore Pressure "

#End Region 'Pore Pressure

#Region " Temperature "

#End Region 'Temperature

#Region " Strain Load "

  ''' <summary>
  ''' The setter has no equality check. Assigning the current value again still raises
  ''' PropertyChanged and recomputes Apply/OK.
  ''' </summary>
  Public Property IsSolidStrainLoad As Boolean
    Get
      Return _IsSolidStrainLoad
    End Get
    Set(value As Boolean)
      _IsSolidStrainLoad = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsSolidStrainLoad))
      ' _IsSolidStrainLoad is one of the flags CheckBoxIsChecked reads. Calling UpdateApply here
      ' means that turning it on alone enables Apply and OK, and turning it off disables them when
      ' every other flag is off.
      UpdateApply()
    End Set
  End Property

#End Region 'Strain Load

#Region " Surface Pressure Display Options "

#End Region 'Surface Pressure Display Options

#End Region 'Solid

#Region " Link "

#Region " Gravity Multiplier "

  Public Property IsLinkGravityMultiplier As Boolean
    Get
      Return _IsLinkGravityMultiplier
    End Get
    Set(value As Boolean)
      _IsLinkGravityMultiplier = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj) obj.IsLinkGravityMultiplier))
      ' _IsLinkGravityMultiplier is the only flag in the Link block of CheckBoxIsChecked. For
      ' objectType Link, this property alone decides the result.
      UpdateApply()
    End Set
  End Property

#End Region ' Gravity Multiplier

#End Region 'Link

#Region " Select/Deselect All "


  ''' <summary>
  ''' Each read returns a new DelegateCommand. All eight select commands route to the
  ''' SelectAll...LoadCheckBoxes subs and differ only in the object type.
  ''' </summary>
  Public ReadOnly Property SelectAllJointLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllJointLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllFrameLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllFrameLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllCableLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllCableLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllTendonLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllTendonLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllAreaLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllAreaLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllSolidLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllSolidLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllLinkLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllLinkLoadCheckBoxes)
    End Get
  End Property

  Public ReadOnly Property SelectAllLoadCheckBoxesCommand As DelegateCommand
    Get
      Return New DelegateCommand(AddressOf SelectAllLoadCheckBoxes)
    End Get
  End Property

#End Region ' Select/Deselect All

#Region " Apply "

  ''' <summary>
  ''' Each read constructs a new command. The enabled flag is evaluated once as
  ''' CheckBoxIsChecked(eObjectType.All) when the instance is built, so an instance carries the
  ''' state from the moment it was created. Apply receives False from this command.
  ''' </summary>
  Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
    Get
      ' Example: with only _IsLinkGravityMultiplier True, CheckBoxIsChecked(All) passes through
      ' the Joint to Solid blocks without a hit. It returns True at the Link block, so this
      ' command is created enabled.
      Return New ApplyCommandDelegate(Sub() Apply(False), CheckBoxIsChecked(eObjectType.All))
    End Get
  End Property

  ''' <summary>
  ''' OK uses the same All-types gate as Apply and differs only in the delegate it runs.
  ''' </summary>
  Public ReadOnly Property OKCommand As OKCommandDelegate
    Get
      Return New OKCommandDelegate(AddressOf OK, CheckBoxIsChecked(eObjectType.All))
    End Get
  End Property

  ''' <summary>
  ''' Because both command properties return a fresh object on every read, RaiseCanExecuteChanged is
  ''' called on instances just built for that call. The OnPropertyChanged calls that follow lead
  ''' bound controls to read the property again and get a command carrying the recomputed flag.
  ''' </summary>
  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    OKCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
  End Sub

  ''' <summary>
  ''' Returns True as soon as any flag in a checked block is set, so later flags are not read once
  ''' one is found. For a specific object type only that type's block is tested, while All enters
  ''' every block. Example: with only _IsJointForces True, Frame returns False but All returns True
  ''' from the first check.
  ''' </summary>
  Private Function CheckBoxIsChecked(objectType As eObjectType) As Boolean

    ' A joint needs only one of its two flags, forces or displacements, to count as checked.
    If (objectType = eObjectType.Joint) OrElse (objectType = eObjectType.All) Then
      If _IsJointForces Then Return True
      If _IsJointDisplacements Then Return True
    End If

    ' The Frame block tests eleven flags. Cable and Tendon each test seven, and the order inside a
    ' block does not affect the result because any True returns at once.
    If (objectType = eObjectType.Frame) OrElse (objectType = eObjectType.All) Then
      If _IsFrameSpanLoadingForce Then Return True
      If _IsFrameSpanLoadingMoment Then Return True
      If _IsFrameGravityMultiplier Then Return True
      If _IsFrameTemperature Then Return True
      If _IsFrameTemperatureGradient22 Then Return True
      If _IsFrameTemperatureGradient33 Then Return True
      If _IsFrameDeformationLoad Then Return True
      If _IsFrameTargetForce Then Return True
      If _IsFrameStrainLoad Then Return True
      If _IsFrameOpenStructureWindLoad Then Return True
      If _IsFrameSpanWaveLoad Then Return True
    End If

    If (objectType = eObjectType.Cable) OrElse (objectType = eObjectType.All) Then
      If _IsCableSpanLoadingForce Then Return True
      If _IsCableSpanLoadingMoment Then Return True
      If _IsCableGravityMultiplier Then Return True
      If _IsCableTemperature Then Return True
      If _IsCableDeformationLoad Then Return True
      If _IsCableTargetForce Then Return True
      If _IsCableStrainLoad Then Return True
    End If

    ' The tendon applied-load and calculated-load data flags take the place of the span
    ' force/moment flags used for frames and cables.
    If (objectType = eObjectType.Tendon) OrElse (objectType = eObjectType.All) Then
      If _IsTendonAppliedLoadData Then Return True
      If _IsTendonCalculatedLoadData Then Return True
      If _IsTendonGravityMultiplier Then Return True
      If _IsTendonTemperature Then Return True
      If _IsTendonDeformationLoad Then Return True
      If _IsTendonTargetForce Then Return True
      If _IsTendonStrainLoad Then Return True
    End If

    ' The Area block tests ten flags. _IsAreaStrainLoad sits after the temperature gradient here,
    ' but its position changes nothing in the result.
    If (objectType = eObjectType.Area) OrElse (objectType = eObjectType.All) Then
      If _IsAreaUniformLoad Then Return True
      If _IsAreaUniformToFrameLoad Then Return True
      If _IsAreaGravityMultiplier Then Return True
      If _IsAreaSurfacePressure Then Return True
      If _IsAreaPorePressure Then Return True
      If _IsAreaTemperature Then Return True
      If _IsAreaTemperatureGradient33 Then Return True
      If _IsAreaStrainLoad Then Return True
      If _IsAreaRotateLoad Then Return True
      If _IsAreaWindPressureCoefficient Then Return True
    End If

    ' The Solid block tests five flags. Among them is _IsSolidStrainLoad, the field written by the
    ' IsSolidStrainLoad setter above.
    If (objectType = eObjectType.Solid) OrElse (objectType = eObjectType.All) Then
      If _IsSolidGravityMultiplier Then Return True
      If _IsSolidSurfacePressure Then Return True
      If _IsSolidPorePressure Then Return True
      If _IsSolidTemperature Then Return True
      If _IsSolidStrainLoad Then Return True
    End If

    If (objectType = eObjectType.Link) OrElse (objectType = eObjectType.All) Then
      If _IsLinkGravityMultiplier Then Return True
    End If


    ' This is reached when no flag in any entered block is True. It is also reached for an
    ' objectType value that matches none of the If conditions, since no block is entered.
    Return False

  End Function

#End Region 'Apply

End Class
End Namespace
