Imports System.ComponentModel

Namespace SAP2000UI
    ' The hinge options and grid rows of the Assign Frame Hinges dialog.
    Partial Public Class AssignFrameHingesViewModel

        ''' <summary>
        ''' How the hinges are placed along the frame: user-defined rows, or one of the automatic
        ''' distributions of a special hinge, or the hinges already assigned.
        ''' </summary>
        Public Enum eDistributionOption
            UserDefined = 1
            NonlinearBeamColumn = 2
            DistributedPlasticity = 3
            EqualSpacing = 4
            ContinuousSpringSupport = 5
            AssignExisting = 6
        End Enum

        ''' <summary>
        ''' The automatic hinge of a hinge assignment; None (-1) marks an assignment without one.
        ''' </summary>
        Public Enum eAutoHingeType
            None = -1
            M3S2 = 0
        End Enum

        ''' <summary>
        ''' The kinds of defined hinge properties that a nonlinear beam/column hinge may use.
        ''' </summary>
        Public Enum eHingeType
            Steel2Dand3D = 1
            Concrete2Dand3D = 2
            AASHTOsteel2D = 3
            AASHTOconcrete2D = 4
            AASHTOsteel3D = 5
            AASHTOconcrete3D = 6
            Shear2D = 7
            Rubber2D = 8
            UserNonlinear2D = 9
            Shear3D = 10
        End Enum

        Public Enum eIntegrationType
            <cDescription("Gauss-Lobatto, 5 Points")> GaussLobatto5point = 1
        End Enum

        Public Enum eSpacingType
            <cDescription("Maximum Spacing")> MaximumSpacing = 1
        End Enum

        Public Enum eLocationType
            <cDescription("Relative to Clear Length")> RelativeToClearLength = 1
            <cDescription("Distance from I-End Offset")> DistanceFromIEndOffset = 2
            <cDescription("Distance from J-End Offset")> DistanceFromJEndOffset = 3
        End Enum

        Public Enum eLengthOverwriteType
            <cDescription("None")> None = 1
            <cDescription("Relative")> Relative = 2
            <cDescription("Absolute")> Absolute = 3
        End Enum

        Public Enum eSaveIndividualFiberResponse
            <cDescription("No")> No = 0
            <cDescription("Yes")> Yes = 1
        End Enum

        ''' <summary>
        ''' One row of the hinge grid: a hinge of the assignment, where it sits and its generated
        ''' degrees of freedom and force-deformation data.
        ''' </summary>
        Public Class cFrameHingeAssignRow
            Implements INotifyPropertyChanged

            Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

            Private _HingeNumber As Integer
            Private _TranslatedHingePosition As String
            Private _HingeGenDof1 As String
            Private _HingeGenDof2 As String
            Private _HingeGenFc1 As String
            Private _HingeGenFc2 As String

            Private Sub Changed(ByVal propertyName As String)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End Sub

            Public Property HingeNumber As Integer
                Get
                    Return _HingeNumber
                End Get
                Set(value As Integer)
                    _HingeNumber = value
                    Changed(NameOf(HingeNumber))
                End Set
            End Property

            Public Property TranslatedHingePosition As String
                Get
                    Return _TranslatedHingePosition
                End Get
                Set(value As String)
                    _TranslatedHingePosition = value
                    Changed(NameOf(TranslatedHingePosition))
                End Set
            End Property

            Public Property HingeGenDof1 As String
                Get
                    Return _HingeGenDof1
                End Get
                Set(value As String)
                    _HingeGenDof1 = value
                    Changed(NameOf(HingeGenDof1))
                End Set
            End Property

            Public Property HingeGenDof2 As String
                Get
                    Return _HingeGenDof2
                End Get
                Set(value As String)
                    _HingeGenDof2 = value
                    Changed(NameOf(HingeGenDof2))
                End Set
            End Property

            Public Property HingeGenFc1 As String
                Get
                    Return _HingeGenFc1
                End Get
                Set(value As String)
                    _HingeGenFc1 = value
                    Changed(NameOf(HingeGenFc1))
                End Set
            End Property

            Public Property HingeGenFc2 As String
                Get
                    Return _HingeGenFc2
                End Get
                Set(value As String)
                    _HingeGenFc2 = value
                    Changed(NameOf(HingeGenFc2))
                End Set
            End Property
        End Class

    End Class
End Namespace
