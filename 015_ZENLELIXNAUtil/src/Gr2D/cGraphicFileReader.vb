' Defines a base reader for graphic files whose overridable members all return defaults. The
' model, view and view options come back as Nothing, and layer and entity names come back as a
' one-element array holding Nothing.
Imports ZENLELIX.NAUtil.Common

Namespace Gr2D
Public Class cGraphicFileReader
  Inherits cBaseObject
  Protected myFileNo As Integer
  Protected myFileName As String

  Public Sub New()
  End Sub
  Public Overridable Function ReadNativeModel(ByVal inFileName As String) As FunctionResponse
    Return Nothing
  End Function
  Public Overridable Function GetLayerNames() As String()
    Return New String(0) {}
  End Function
  Public Overridable Function GetView2D() As Gr2D.cGrView2D
    Return Nothing
  End Function
  Public Overridable Function GetEntityNames() As String()
    Return New String(0) {}
  End Function
  Public Overridable Function GetViewOptionsFromLayers() As cViewOptions
    Return Nothing
  End Function
End Class
End Namespace
