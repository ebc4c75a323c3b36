Imports System.Windows.Controls

Namespace SAP2000UI
Public Partial Class AssignLoadsAreaRotateView
	Inherits fDialog

#Region "  Constructors  "
	''' <summary>
	''' Help keyword is set before InitializeComponent; window setup runs after it.
	''' </summary>
	Sub New()
		MyBase.New()
		MySet_ZENLELIXHelpFileKeyword(ViewEnum.AssignLoadsAreaRotate)

		' This call is required by the designer.
		InitializeComponent()
		Window_SystemInit(Me)
	End Sub
#End Region
End Class

End Namespace
