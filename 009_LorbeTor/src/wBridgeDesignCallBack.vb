' Adapts a cBridgeDesignCallBack implementation held by the cWrapper base. Each member here is
' implemented privately and forwards its arguments to ObjInner, returning the inner Integer result
' unchanged. SapModel is the one member that does not forward. It returns a wSapModel built once
' in the constructor, so model access from this callback also goes through a wrapper. Callers can
' reach these members only through the interface type.
Option Strict On
Option Explicit On
Friend Class wBridgeDesignCallBack
   Inherits cWrapper(Of cBridgeDesignCallBack)
   Implements cBridgeDesignCallBack

   ''' <summary>
   ''' Assigned only in the constructors and never reassigned in this class, so SapModel returns the
   ''' same wrapper instance on every call. It is the wrapped form of the inner callback's model,
   ''' not the inner model object itself.
   ''' </summary>
   Private m_SapModel As wSapModel

   ''' <summary>
   ''' Private but bound by Implements, so it can be called only through a cBridgeDesignCallBack
   ''' reference. Assigning to the function name sets the return value, which here is the inner
   ''' object's Integer status, passed through untouched.
   ''' </summary>
   Private Function DeleteDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer) As Integer Implements cBridgeDesignCallBack.DeleteDesignCheckByteArray
      DeleteDesignCheckByteArray = ObjInner.DeleteDesignCheckByteArray(RequestName, KType)
   End Function
   Private Function DeleteSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer) As Integer Implements cBridgeDesignCallBack.DeleteSteelBridgeByteArray
      DeleteSteelBridgeByteArray = ObjInner.DeleteSteelBridgeByteArray(Name, KType)
   End Function
   ''' <summary>
   ''' MyDesignCheckObj is ByRef and is forwarded ByRef, so any object the inner call stores in it
   ''' reaches the caller's own variable.
   ''' </summary>
   Private Function DisplaySteelDesignTable(ByVal Name As String, ByRef MyDesignCheckObj As Object) As Integer Implements cBridgeDesignCallBack.DisplaySteelDesignTable
      DisplaySteelDesignTable = ObjInner.DisplaySteelDesignTable(Name, MyDesignCheckObj)
   End Function
   Private Function FileSaveAs() As Integer Implements cBridgeDesignCallBack.FileSaveAs
      FileSaveAs = ObjInner.FileSaveAs
   End Function
   ''' <summary>
   ''' Flag, Version and Stream are outputs passed ByRef straight through, so the caller's variables
   ''' receive what the inner call writes, including a newly allocated Stream array.
   ''' SaveDesignCheckByteArray is the counterpart and takes Version by value as an input instead.
   ''' </summary>
   Private Function GetDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetDesignCheckByteArray
      GetDesignCheckByteArray = ObjInner.GetDesignCheckByteArray(RequestName, KType, Flag, Version, Stream)
   End Function
   Private Function GetSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetSteelBridgeByteArray
      GetSteelBridgeByteArray = ObjInner.GetSteelBridgeByteArray(Name, KType, Flag, Version, Stream)
   End Function
   ''' <summary>
   ''' Returns the wrapper held in m_SapModel rather than asking ObjInner for its model on each
   ''' read.
   ''' </summary>
   Private ReadOnly Property SapModel As cSapModel Implements cBridgeDesignCallBack.SapModel
      Get
         SapModel = m_SapModel
      End Get
   End Property
   ''' <summary>
   ''' Stream is ByRef even though this call saves data, so the inner call may replace the caller's
   ''' array reference. Version goes in by value and is never changed for the caller.
   ''' </summary>
   Private Function SaveDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveDesignCheckByteArray
      SaveDesignCheckByteArray = ObjInner.SaveDesignCheckByteArray(RequestName, KType, Version, Stream)
   End Function
   Private Function SaveSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveSteelBridgeByteArray
      SaveSteelBridgeByteArray = ObjInner.SaveSteelBridgeByteArray(Name, KType, Version, Stream)
   End Function
   Private Function UnlockModel() As Integer Implements cBridgeDesignCallBack.UnlockModel
      UnlockModel = ObjInner.UnlockModel
   End Function
   ''' <summary>
   ''' Available comes back through ByRef alongside Version and Stream. The returned Integer is a
   ''' separate value and comes straight from the inner call.
   ''' </summary>
   Private Function GetSegmentDefinitionByteArray(ByVal Name As String, ByRef Available As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetSegmentDefinitionByteArray
      GetSegmentDefinitionByteArray = ObjInner.GetSegmentDefinitionByteArray(Name, Available, Version, Stream)
   End Function
   Private Function SaveSegmentDefinitionByteArray(ByVal Name As String, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveSegmentDefinitionByteArray
      SaveSegmentDefinitionByteArray = ObjInner.SaveSegmentDefinitionByteArray(Name, Version, Stream)
   End Function
   Private Function OpenForm(ByVal FormNumber As Integer) As Integer Implements cBridgeDesignCallBack.OpenForm
      OpenForm = ObjInner.OpenForm(FormNumber)
   End Function
   Private Function GetILMByteArray(ByVal Name As String, ByRef Available As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.GetILMByteArray
      GetILMByteArray = ObjInner.GetILMByteArray(Name, Available, Version, Stream)
   End Function
   Private Function SaveILMByteArray(ByVal Name As String, ByVal Version As Integer, ByRef Stream() As Byte) As Integer Implements cBridgeDesignCallBack.SaveILMByteArray
      SaveILMByteArray = ObjInner.SaveILMByteArray(Name, Version, Stream)
   End Function

   ''' <summary>
   ''' Reads Me.ObjInner.SapModel only after MyBase.New has received the inner object, then wraps
   ''' that model. The base call must come first both by VB rule and because ObjInner is read on the
   ''' next line.
   ''' </summary>
   Public Sub New(ByVal objInner As Object)
      MyBase.New(objInner)
      m_SapModel = New wSapModel(Me.ObjInner.SapModel)
   End Sub

   ''' <summary>
   ''' Builds the model wrapper from the same channelName given to the base, so both wrappers start
   ''' from one name rather than from an inner object.
   ''' </summary>
   Public Sub New(ByVal channelName As String)
      MyBase.New(channelName)
      m_SapModel = New wSapModel(channelName)
   End Sub
End Class
