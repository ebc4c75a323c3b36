' Declares an empty class in the Gr3D namespace with no members.
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D

  Public Class cGraphics3DMain

  End Class

End Namespace
