''' <summary>
''' This GUID and each DispId are the contract that COM clients bind to. Changing either breaks
''' callers built against it. DispIds here are not in declaration order, and 5 and 6 are not used by
''' any member shown, so a new member needs an unused number. Members should be added only at the
''' end, because reordering shifts the slots that early-bound clients call. The Optional defaults
''' are compiled into .NET callers, so editing a default leaves existing callers on the old value
''' until they rebuild. Every member reports success as zero and failure as nonzero. Callers must
''' check the result, because a failed New or Open leaves no exception to catch.
''' </summary>
<System.Runtime.InteropServices.Guid("7a0e9eee-66e8-4142-a485-ec48cfb5bd45")> _
Public Interface cFile

		'''Completely closes the model. The blank model is not displayed.
		'''Returns zero if the model is successfully closed or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(3)> _
		Function NewBlank() As Integer


		'''Opens a SAP2000 model file that exists on disk. The file can have any of the following supported file extensions:
		'''<ul>
		'''<li>EDB = An older SAP2000 model file format</li>
		'''</ul>
		'''Returns zero if the file is successfully opened or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function OpenFile(ByVal FileName As String) As Integer


		'''Saves the current file. If the file has never been saved before, a file name must be specified.
		'''Returns zero if the file is successfully saved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(2)> _
		Function Save(Optional ByVal FileName As String = "") As Integer


		'''Completely closes the existing model and initializes a new model to be a Frame type model based either on a template or a wizard, depending on the value of the input variable <i>TempType</i>.
		'''Returns zero if the model is successfully initialized or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(4)> _
		Function New2DFrame(ByVal TempType As e2DFrameType, ByVal NumberStorys As Integer, ByVal StoryHeight As Double, ByVal NumberBays As Integer, ByVal BayWidth As Double, Optional ByVal Restraint As Boolean = True, Optional ByVal Beam As String = "Default", Optional ByVal Column As String = "Default", Optional ByVal Brace As String = "Default") As Integer


		'''Completely closes the existing model and initializes a new model to be a Frame type model based either on a template or a wizard, depending on the value of the input variable <i>TempType</i>.
		'''Returns zero if the model is successfully initialized or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(7)> _
		Function New3DFrame(ByVal TempType As e3DFrameType, ByVal NumberStorys As Integer, ByVal StoryHeight As Double, ByVal NumberBaysX As Integer, ByVal BayWidthX As Double, ByVal NumberBaysY As Integer, ByVal BayWidthY As Double, Optional ByVal Restraint As Boolean = True, Optional ByVal Beam As String = "Default", Optional ByVal Column As String = "Default", Optional ByVal Area As String = "Default", Optional ByVal NumberXDivisions As Integer = 4, Optional ByVal NumberYDivisions As Integer = 4) As Integer


		'''Completely closes the existing model and initializes a new model to be a Beam type model based on a template.
		'''Returns zero if the model is successfully initialized or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(8)> _
		Function NewBeam(ByVal NumberSpans As Integer, ByVal SpanLength As Double, Optional ByVal Restraint As Boolean = True, Optional ByVal Beam As String = "Default") As Integer


		'''Completely closes the existing model and initializes a new model consisting of a single Solid object.
		'''Returns zero if the model is successfully initialized or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(9)> _
		Function NewSolidBlock(ByVal XWidth As Double, ByVal YWidth As Double, ByVal Height As Double, Optional ByVal Restraint As Boolean = True, Optional ByVal Solid As String = "Default", Optional ByVal NumberXDivisions As Integer = 5, Optional ByVal NumberYDivisions As Integer = 8, Optional ByVal NumberZDivisions As Integer = 10) As Integer


		'''Completely closes the existing model and initializes a new model to be a Shell or Wall type model based on a template.
		'''Returns zero if the model is successfully initialized or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(10)> _
		Function NewWall(ByVal NumberXDivisions As Integer, ByVal DivisionWidthX As Double, ByVal NumberZDivisions As Integer, ByVal DivisionWidthZ As Double, Optional ByVal Restraint As Boolean = True, Optional ByVal Area As String = "Default") As Integer


    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(11)> Function GetFilePath(ByRef FilePath As String) As Integer
End Interface
