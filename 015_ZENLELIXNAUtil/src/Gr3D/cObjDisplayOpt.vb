' Holds display options for a 3D object: fill and line colours, an integer text colour and
' alignment, a text size and a point-colour flag. The copy constructor and Clone both go through
' InitializeMeFrom, which copies every field from another cObjDisplayOpt. When given Nothing or
' another type, it instead resets the colours to black and the text colour and size to zero.
' m_InitializeModelDependentItems is raised by that copy or reset and cleared the first time
' InitializeModelDependentItems runs.
Imports System.reflection

Imports System.Windows.Forms

Imports System.Drawing

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common

Namespace Gr3D
#Region " Display Options "
  Public Class cObjDisplayOpt : Inherits cBaseObject

#Region " Sorting Helper Class "
    Public Class PropertyNameSorter : Inherits cPropertyNameSorterBase

      ''' <summary>
      ''' Constructor
      ''' </summary>
      Public Sub New()
        ' An empty array means no preferred property order.
        SortOrder = New String() {}
      End Sub

    End Class
#End Region

#Region "Class Variables "
    Private mFillColor As Color
    Private mLineColor As Color

    Private mTextColor As Integer
    Private mTextAlign As Integer
    Private mTextSize As Double

    Private mUsePointColor As Boolean

    ''' <summary>
    ''' Marks that InitializeModelDependentItems still has to run for this instance, and is copied
    ''' along with the other fields.
    ''' </summary>
    Private m_InitializeModelDependentItems As Boolean
#End Region

#Region "Class Constants "
    Const s_ClassVersion As Integer = 1
#End Region

#Region "Constructors & Control "

    Public Sub New()
      Me.New(True)
    End Sub

    ''' <summary>
    ''' The base is always built with False, and its Initialize runs only when DoInitialize is True.
    ''' </summary>
    Public Sub New(ByVal DoInitialize As Boolean)
      MyBase.New(False)

      If (DoInitialize) Then MyBase.Initialize()
    End Sub

    Public Sub New(ByVal value As cObjDisplayOpt)
      MyBase.New(False)
      InitializeMeFrom(value)
    End Sub

    ''' <summary>
    ''' Text colour 150 and size 8 override the defaults, while alignment and the point-colour flag
    ''' keep what the default constructor left.
    ''' </summary>
    Public Sub New(ByVal inFill As Color, ByVal inLine As Color)
      Me.New()
      FillColor = inFill
      LineColor = inLine
      TextColor = 150
      TextSize = 8
    End Sub

#End Region

#Region "Class Methods "
    Protected Overrides Sub InitializeMeFrom(inValue As cModelBase)
      MyBase.InitializeMeFrom(inValue)

      ' Stays True unless the source is a cObjDisplayOpt, which decides between copying and
      ' resetting.
      Dim initializeMeToSafeValues As Boolean = True
      Me.m_InitializeModelDependentItems = True

      If (inValue IsNot Nothing) Then
        Dim local_onew As cObjDisplayOpt = TryCast(inValue, cObjDisplayOpt)

        If (local_onew IsNot Nothing) Then
          initializeMeToSafeValues = False
          Me.m_InitializeModelDependentItems = local_onew.m_InitializeModelDependentItems
          Me.mFillColor = local_onew.mFillColor
          Me.mLineColor = local_onew.mLineColor
          Me.mTextColor = local_onew.mTextColor
          Me.mTextAlign = local_onew.mTextAlign
          Me.mTextSize = local_onew.mTextSize
          Me.mUsePointColor = local_onew.mUsePointColor
        End If
      End If

      ' The reset leaves mTextAlign and mUsePointColor untouched.
      If (initializeMeToSafeValues) Then
        Me.mFillColor = Color.Black
        Me.mLineColor = Color.Black
        Me.mTextColor = 0
        Me.mTextSize = 0
      End If
    End Sub

    Protected Overrides Sub InitializeModelDependentItems()
      MyBase.InitializeModelDependentItems()

      ' Runs once per raised flag unless the base forces it again.
      If (Me.m_InitializeModelDependentItems OrElse Me.ForceInitializeModelDependentItems) Then
        Me.m_InitializeModelDependentItems = False
      End If
    End Sub

    Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
      Return New cObjDisplayOpt(Me)
    End Function

#End Region

#Region "Properties "
    ''' <summary>
    ''' Browsable(False) hides this and the following properties from property grids.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property FillColor As Color
      Get
        Return mFillColor
      End Get
      Set(value As Color)
        mFillColor = value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property LineColor As Color
      Get
        Return mLineColor
      End Get
      Set(value As Color)
        mLineColor = value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property TextColor As Integer
      Get
        Return mTextColor
      End Get
      Set(value As Integer)
        mTextColor = value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property TextAlign As Integer
      Get
        Return mTextAlign
      End Get
      Set(value As Integer)
        mTextAlign = value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property TextSize As Double
      Get
        Return mTextSize
      End Get
      Set(value As Double)
        mTextSize = value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property UsePointColor As Boolean
      Get
        Return mUsePointColor
      End Get
      Set(value As Boolean)
        mUsePointColor = value
      End Set
    End Property

#End Region

  End Class
#End Region

End Namespace
