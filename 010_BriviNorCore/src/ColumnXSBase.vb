' Adds a cross-section shape kind to LineObjectSection. InitializeMeFrom copies it between
' instances, and the circular subclasses set their own value in their defaults.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D

Public Class ColumnXSBase
    Inherits LineObjectSection

    ''' <summary>
    ''' A default-built ColumnXSBase leaves this at Rectangular, value 0, because
    ''' InitializeDefaultValues sets nothing.
    ''' </summary>
    Public ColumnXSType As XSTypes

#Region " Enumerations "

    Public Enum XSTypes

        <cDescription("Rectangular")> _
        Rectangular

        <cDescription("Rectangular Hollow")> _
           RectangularHollow
        <cDescription("Circular")> _
            Circular

        <cDescription("Circular Hollow")> _
        CircularHollow

        ''' <summary>
        ''' An alias with the same value as Circular, so either name compares equal.
        ''' </summary>
        circle = Circular

        <cDescription("Polygon")> _
        NGon

    End Enum


#End Region

#Region " Constructors "

    Public Sub New()
        Me.New(True)
    End Sub

    Public Sub New(ByVal DoInitialize As Boolean)
        MyBase.New(False)
        If DoInitialize Then Initialize()
    End Sub

    Public Sub New(ByVal value As ColumnXSBase)
        MyBase.New(False)
        InitializeMeFrom(value)
    End Sub

    Protected Overrides Sub InitializeMeFrom(ByVal inValue As cModelBase)
        MyBase.InitializeMeFrom(inValue)

        Dim isDefault As Boolean = True

        If inValue IsNot Nothing Then
            Dim MyValue As ColumnXSBase
            MyValue = TryCast(inValue, ColumnXSBase)
            If MyValue IsNot Nothing Then
                isDefault = False
                ColumnXSType = MyValue.ColumnXSType

            End If
        End If

        If isDefault = True Then
            InitializeDefaultValues()

        End If

    End Sub

    Private Sub InitializeDefaultValues()

    End Sub

    Public Overrides Function Clone() As cModelBase
        Return New ColumnXSBase(Me)
    End Function

#End Region

End Class
