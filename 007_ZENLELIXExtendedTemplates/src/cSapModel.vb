''' <summary>
''' Holds one model's areas, area properties and constraints in three lists exposed through
''' read-write properties, and reuses or creates area properties by thickness and material.
''' AddToAreaProps works on the backing field, so replacing AreaProps through its setter also
''' changes what it searches.
''' </summary>
Public Class cSapModel
    Private m_Areas As New List(Of cSapArea)
    Private m_AreaProps As New List(Of cSAPAreaProp)
    Private m_Constraints As New List(Of cSAPConstraint)

    Sub New()

    End Sub

    Public Property Areas As List(Of cSapArea)
        Get
            Return Me.m_Areas
        End Get
        Set(value As List(Of cSapArea))
            Me.m_Areas = value
        End Set
    End Property

    Public Property AreaProps As List(Of cSAPAreaProp)
        Get
            Return Me.m_AreaProps
        End Get
        Set(value As List(Of cSAPAreaProp))
            Me.m_AreaProps = value
        End Set
    End Property

    Public Property Constraints As List(Of cSAPConstraint)
        Get
            Return Me.m_Constraints
        End Get
        Set(value As List(Of cSAPConstraint))
            Me.m_Constraints = value
        End Set
    End Property

    ''' <summary>
    ''' A match needs exactly equal Double thickness and an equal material name. Exit For leaves ii
    ''' on the match, which the Else branch returns. When the thickness is already used with another
    ''' material, the new property gets "-" plus its material appended: with T0.5 already stored for
    ''' A992Fy50, adding 0.5 with 4000Psi gives "T0.5-4000Psi", and the earlier entry keeps its
    ''' plain name.
    ''' </summary>
    Public Function AddToAreaProps(ByVal inThickness As Double, Optional ByVal inMat As String = "A992Fy50") As cSAPAreaProp
        Dim bFound As Boolean = False
        Dim ii As Integer = 0
        For ii = 0 To Me.m_AreaProps.Count - 1
            If Me.m_AreaProps(ii).Thickness = inThickness And Me.m_AreaProps(ii).MatProp = inMat Then
                bFound = True
                Exit For
            End If
        Next
        If Not bFound Then
            Dim AreaProp As New cSAPAreaProp(inThickness, inMat)
            If Me.m_AreaProps.Exists(Function(p) p.Thickness = inThickness And p.MatProp <> inMat) Then
                AreaProp.Name &= "-" & inMat
            End If
            Me.m_AreaProps.Add(AreaProp)
            Return AreaProp
        Else
            Return Me.m_AreaProps(ii)
        End If
    End Function

End Class
