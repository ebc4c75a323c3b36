Option Strict On
Imports ZENLELIX.NAUtil.Common.xApp
Imports ZENLELIX.NAUtil.Common.xMath
Namespace Gr3D
#Region "MeshedBody"

#End Region
End Namespace
