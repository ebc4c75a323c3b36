Imports ZENLELIX.NAUtil.Gr3D

Public Class cTemplateComponent
    Inherits cBridgeComponent

    Protected m_NumMeshRadial As Integer

    Public Overridable Property NumMeshRadial As Integer
        Get
            Return m_NumMeshRadial
        End Get
        Set(value As Integer)
            m_NumMeshRadial = value
        End Set
    End Property

    Protected Overridable Function GetLocalMesh() As cGMEntities
        Return New cGMEntities
    End Function
End Class
