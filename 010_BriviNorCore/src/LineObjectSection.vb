' The base section of a line object. It stores an image name and a start and end distance, and
' derived types supply the geometry. The defaults report zero width and depth and a one-element
' point array. The XML methods write an empty node and, when reading, skip everything up to the
' closing tag.
#Region "Imports..."
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr3D
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml
Imports ZENLELIX.CSIAPI
#End Region

Public Class LineObjectSection
  Inherits cBaseObject

  Public ImageName As String
  Public StartDistance As Double
  Public EndDistance As Double

#Region "Constructors..."

  Public Sub New()
    Me.New(True)
  End Sub

  Public Sub New(ByVal DoInitialize As Boolean) 'Ignore DoInitialize
    MyBase.New(False)
    If DoInitialize Then MyBase.Initialize()
  End Sub

  Public Sub New(ByVal value As LineObjectSection)
    MyBase.New(False)
    Me.InitializeMeFrom(value)
  End Sub

  ''' <summary>
  ''' Copies the three fields only from a LineObjectSection. Any other input falls through to
  ''' InitializeDefaultValues, which does nothing.
  ''' </summary>
  Protected Overrides Sub InitializeMeFrom(ByVal inValue As ZENLELIX.ZenvoTia.cModelBase)
    MyBase.InitializeMeFrom(inValue)
    Dim initialize_done = True
    Dim valueLineObjectSection As LineObjectSection
    If inValue IsNot Nothing Then
      valueLineObjectSection = TryCast(inValue, LineObjectSection)
      If valueLineObjectSection IsNot Nothing Then
        initialize_done = False
        ImageName = valueLineObjectSection.ImageName
        StartDistance = valueLineObjectSection.StartDistance
        EndDistance = valueLineObjectSection.EndDistance
      End If
    End If
    If initialize_done Then
      'Initialize components default Values by creating new... and initializing
      InitializeDefaultValues() '  Initialize base default values
    End If

  End Sub

  Private Sub InitializeDefaultValues()
  End Sub

  Public Overrides Function Clone() As ZENLELIX.ZenvoTia.cModelBase
    Dim my_clone As New LineObjectSection(Me)
    Return my_clone
  End Function

#End Region

  ''' <summary>
  ''' ReDim with bound 0 gives a one-element array holding a default sPoint3D, not an empty array.
  ''' </summary>
  Public Overridable Function GetPointsForXSSection() As sPoint3D()
    ReDim GetPointsForXSSection(0)
    Return GetPointsForXSSection
  End Function

  ''' <summary>
  ''' Returns 0, so a LineObject whose sections don't override this reports a width of 0.
  ''' </summary>
  Public Overridable Function GetMaxWidth() As Double
    Return 0.0#
  End Function

  Public Overridable Function GetMaxDepth() As Double
    Return 0.0#
  End Function

#Region "Property Implementation for PropertyGrid editing..."


  <Browsable(False)> Public Overridable Property SubPropertyObjects() As List(Of cSubProperyObject)

    Get
      Return New List(Of cSubProperyObject) From {Me.SubPropertyObject}
    End Get
    Set(ByVal value As List(Of cSubProperyObject))
      'nop
    End Set
  End Property

  Public Overridable Function SubPropertyObject() As cSubProperyObject
    'Override in inherited classes to provide access to SubPropertyObject as needed
    Return Nothing
  End Function


#End Region

#Region "Constructor/Destructor..."

#Region "XML I/O..."

  ''' <summary>
  ''' Writes only the start and end tags, with no content between them.
  ''' </summary>
  Public Overridable Sub AddToXMLStream(inStream As cXMLStream, inTag As String, inTab As String)
    inStream.WriteNodeStart(inTag, inTab)
    inStream.WriteNodeEnd(inTag, inTab)
  End Sub

  ''' <summary>
  ''' Reads and discards lines until the end tag, leaving the stream just past it. If the end tag is
  ''' missing, it reads to EOF.
  ''' </summary>
  Public Overridable Sub ExtractFromXMLStream(inStream As cXMLStream, inEndTag As String)
    Do While inStream.EOF = False
      inStream.ReadNextLine()
      If inStream.TagText = inEndTag Then Exit Do
    Loop
  End Sub

#End Region

#End Region

End Class
