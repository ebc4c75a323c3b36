' Base for graphic file readers: each overridable method here returns only a placeholder, namely
' FunctionResponse.None for a read, one-element name arrays, a geometry model named Model1 and
' view options built from 0.
Option Strict Off
Option Explicit On

Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
Public Class cGraphicFileReader
    Inherits cBaseObject

    Protected myFileNo As Integer
    Protected myFileName As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Function ReadNativeModel( _
                                    ByVal inFileName As String) As FunctionResponse

        Return FunctionResponse.None

    End Function

    Public Overridable Function GetLayerNames() As String()
        ' ReDim with upper bound 0 gives a one-element array holding Nothing, not an empty array;
        ' GetEntityNames returns the same shape.
        ReDim GetLayerNames(0)
        Return GetLayerNames
    End Function

    Public Overridable Function GetGeometricMode() As cGeomModel

        Return New cGeomModel("Model1")

    End Function

    Public Overridable Function GetEntityNames() As String()
        ReDim GetEntityNames(0)
        Return GetEntityNames
    End Function

    Public Overridable Function GetViewOptionsFromLayers() As ZENLELIX.NAUtil.Gr2D.cViewOptions

        Return New ZENLELIX.NAUtil.Gr2D.cViewOptions(0)

    End Function

End Class
End Namespace
