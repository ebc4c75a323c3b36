''' <summary>
''' N1, N2 and N3 are input divisors. NumberSolids and SolidName are outputs filled by the callee.
''' </summary>
<System.Runtime.InteropServices.Guid("cb8335d0-6adb-49c2-89e4-de45d5077412")> _
Public Interface cEditSolid

		'''Divides the selected solid object into multiple solid objects in SAP2000 using a simple mesh controlled by three integers.
		'''Returns zero if the solid is successfully divided or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function Divide(ByVal Name As String, ByVal N1 As Integer, ByVal N2 As Integer, ByVal N3 As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String) As Integer


End Interface
