' Drives the area local axes assignment dialog. Construction restores the last used axes type,
' loads point objects and coordinate systems into SAPData, and creates the view. Apply validates
' the view, stores the type and angle in shared fields, and sends one of three assignments through
' CallBackDefinitions. Shared fields outlive each instance, so a new dialog starts from the last
' applied values. The advanced plane and vector are stored only by ShowAdvanced, so they persist
' even if Apply is never called.
Imports System.Runtime.CompilerServices
Imports ZENLELIX
Imports ZENLELIX.Core.UI
Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
Partial Public Class AssignAreaLocalAxesViewModel
Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Shared by all instances, so the type applied last is the one a newly constructed dialog
    ''' starts with.
    ''' </summary>
    Private Shared SavedLocalAxesType As eLocalAxesType = eLocalAxesType.Standard

    ''' <summary>
    ''' save Angle dimension value.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared SavedAngle As Double = 0.0

    ''' <summary>
    ''' Plane choice last confirmed in the advanced dialog; it is written only by ShowAdvanced and
    ''' is passed to the advanced assignment.
    ''' </summary>
    Private Shared SavedPlane2 As AssignAdvancedLocalAxesViewModel.ePlane2 = _
        AssignAdvancedLocalAxesViewModel.ePlane2.Plane32

    ''' <summary>
    ''' Vector last confirmed in the advanced dialog; these starting values are used until one is
    ''' confirmed, and Apply may reset its point fields to 0.
    ''' </summary>
    Private Shared SavedPlaneVector As TYVectorSpecification = _
        New TYVectorSpecification With {
            .vectoption = 1, _
            .csys = 1, _
            .dir1 = 3, _
            .dir2 = 2, _
            .Point1 = 0, _
            .Point2 = 0, _
            .vecx = 0.0, _
            .vecy = 0.0, _
            .vecz = 1.0}

    Public Sub New()
        MyBase.New(eViewAction.NotDefined)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' The type is restored before CreateView so the view opens on it. The point and coordinate
    ''' system lists reach SAPData before the view is built, and the handler keeps the coordinate
    ''' list current afterwards.
    ''' </summary>
    Private Sub DoNewActions()
        _LocalAxesType = SavedLocalAxesType
        GetPointObjects()
        CoordSystemsChanged()
        CreateView(ViewEnum.AssignAreaLocalAxes)
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(Angle)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    Private Sub GetPointObjects()
        CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
    End Sub

    Private Sub CoordSystemsChanged()
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
    End Sub

    Protected Overrides Sub SaveSharedData()
        SavedLocalAxesType = _LocalAxesType
        SavedAngle = _Angle.Value
    End Sub

    Protected Overrides Sub UpdateApply()
        ' Each read of ApplyCommand builds a new delegate, so the property notification is what
        ' makes bindings fetch one with the current enablement.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.ApplyCommand)
    End Sub

    Private Sub ShowAdvanced()
        GetPointObjects()
        CoordSystemsChanged()

        ' The empty vector goes alongside the saved one; only Plane2 and PlaneVector are read
        ' back.
        Dim EmptyVector As New TYVectorSpecification
        EmptyVector.Initialize()
        Dim viewModelAdvanced As New AssignAdvancedLocalAxesViewModel(Me, AssignAdvancedLocalAxesViewModel.eAxesFor.Area, _
            SavedPlane2, EmptyVector, SavedPlaneVector)

        ' On cancel the saved plane and vector stay as they were, but the text lines below are
        ' refreshed in both cases.
        If viewModelAdvanced.ViewCancelled = False Then
            SavedPlane2 = viewModelAdvanced.Plane2
            SavedPlaneVector = viewModelAdvanced.PlaneVector.Clone
        End If

        OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.LocalPlaneTextLine)
        OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.PlaneVectTextLine1)
        OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.PlaneVectTextLine2)
    End Sub

    ''' <summary>
    ''' Define the actions for this View
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view, validation is skipped and the assignment still runs with the current
        ' fields.
        If _View Is Nothing OrElse ValidateView(_View) = True Then
            'save values for next launch of viewmodel
            SaveSharedData()

            If _LocalAxesType = eLocalAxesType.Standard Then
                CallBackDefinitions.AssignAreaLocalAxesStandard(SavedAngle)
            ElseIf _LocalAxesType = eLocalAxesType.Advanced Then
                ' For vector option 2, Point1 and Point2 are checked against a freshly loaded
                ' point list. Any value that fails the check becomes 0, and that change stays in
                ' the shared vector for later dialogs.
                If SavedPlaneVector.vectoption = 2 Then
                    GetPointObjects()
                    If CheckPointObjectIsValid(SavedPlaneVector.Point1) = False Then
                        SavedPlaneVector.Point1 = 0
                    End If
                    If CheckPointObjectIsValid(SavedPlaneVector.Point2) = False Then
                        SavedPlaneVector.Point2 = 0
                    End If
                    OnPropertyChanged(Function(obj As AssignAreaLocalAxesViewModel) obj.PlaneVectTextLine2)
                End If
                ' Standard and advanced both pass the saved angle; reset passes no values.
                CallBackDefinitions.AssignAreaLocalAxesAdvanced(SavedAngle, SavedPlane2, SavedPlaneVector)
            ElseIf _LocalAxesType = eLocalAxesType.ResetToDefault Then
                CallBackDefinitions.AssignAreaLocalAxesResetToDefault()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Call to syncronize viewmodel with textbox with error checking. True when used in viewcode event handler to synchronize VM
    ''' </summary>
    ''' <param name="oneTextBox"></param>
    ''' <param name="propertyName"></param>
    ''' <returns>true if property is used here</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False
        Dim ParentType As Type = GetType(S_AREAOBJECTS)
        Select Case propertyName
            Case "Angle"
                ' The text box takes its metadata from S_AREAOBJECTS.Ang and receives SavedAngle
                ' alongside _Angle; any other property name returns False so the caller handles
                ' it.
                Dim TypePropertyName As String = ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As S_AREAOBJECTS) obj.Ang)
                SetTextBoxDouble(oneTextBox, propertyName, ParentType, TypePropertyName, SavedAngle, _Angle)
            Case Else
                Return False
        End Select
        Return True
    End Function

End Class
End Namespace
