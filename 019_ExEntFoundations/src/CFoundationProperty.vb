' Stores the foundation-level data for derived foundation properties: a connection count, an array
' of connection type codes and a vertical offset. InitializeFrom copies these after the base
' chain. Save writes them as value lines inside MySelf after the MyBase section, and Open parses
' them back by tag name. The connection type array travels as one pipe-separated string, so its
' element order survives a save and reload.
Imports BriviNor.Core
Imports ZenleLixExternalEntity
Public Class CFoundationProperty
	Inherits CSuperObjectProperty
	Implements iFoundationProperty
	Private Const ClassVersion As String = "1"
	''' <summary>
	''' Stored separately from ConnectionType, and nothing in this class keeps the two in step, so
	''' the count need not equal the array length.
	''' </summary>
	Public Property NumberConnections As Integer Implements iFoundationProperty.NumberConnections
	Public Property ConnectionType As Integer() Implements iFoundationProperty.ConnectionType
	Public Property VerticalOffset As Double Implements iFoundationProperty.VerticalOffset
#Region " iBase "
    Public Sub New()
		MyBase.New
		Me.Version = Val(ClassVersion)
	End Sub
    Public Overrides Sub InitializeFrom(ByVal entity As CEntityBase)
		MyBase.InitializeFrom(entity)
        Dim mySource As CFoundationProperty = TryCast(entity, CFoundationProperty)
        If mySource IsNot Nothing Then
            Me.NumberConnections = mySource.NumberConnections
            ' Arrays are reference types, so the source's array is copied and the copy and the
            ' source keep separate elements.
            Me.ConnectionType = If(mySource.ConnectionType Is Nothing, Nothing, CType(mySource.ConnectionType.Clone(), Integer()))
    Me.VerticalOffset = mySource.VerticalOffset
        End If
    End Sub
Public Overrides Function Clone() As ZenleLixExternalEntity.iEntityBase
	Dim newClone As New CFoundationProperty
        newClone.InitializeFrom(Me)
        Return newClone
    End Function
    Public Overrides Function Open(ByVal dataVersion As String, ByVal byteData() As Byte) As Boolean
		Dim memStream As New System.IO.MemoryStream(byteData)
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Input)
        ' Both branches do the same work, so version "1" and any other version string are read
        ' identically.
        If dataVersion = "1" Then
            If xmlFile.IsFileOpen Then
                Me.Open(xmlFile)
            End If
        Else
            If xmlFile.IsFileOpen Then
                Me.Open(xmlFile)
            End If
        End If
        xmlFile.CloseFile()
        Return True
    End Function
	Public Overrides Function Open(ByVal inXML As BriviNor.Core.cXMLStream) As Boolean
		Do Until inXML.EOF
			inXML.ReadNextLine()
			Select Case (inXML.TagText)
				Case ("MyBase")
					MyBase.Open(inXML)
				Case ("NumberConnections")
                    ' TryParse sets its output to 0 when the text is not a valid integer, and VB
                    ' copies that value back into the property, so bad text resets the count to 0.
                    Integer.TryParse(inXML.ValString, Me.NumberConnections)
                Case ("ConnectionType")
                    ' An empty or missing value yields an empty array rather than Nothing;
                    ' otherwise a value such as "1|3|2" splits into three strings.
                    Dim temp() As String = If(String.IsNullOrEmpty(inXML.ValString), New String() {}, inXML.ValString.Split("|"c))
                    ' Integer.Parse throws on any non-numeric element, unlike the TryParse fields,
                    ' so one bad entry stops the whole read; "1|3|2" becomes {1, 3, 2}.
                    Me.ConnectionType = Array.ConvertAll(temp, New Converter(Of String, Integer)(Function(str) Integer.Parse(str)))
        Case ("VerticalOffset")
                ' The same copy-back rule as NumberConnections applies: unparsable text sets the
                ' offset to 0.
                Double.TryParse(inXML.ValString, Me.VerticalOffset)
            Case ("/CFoundationProperty")
                Exit Do
        End Select
        Loop
		Return True
    End Function
    Public Overrides Function Save(ByRef dataVersion As String, ByRef  byteData() As Byte) As Boolean
		dataVersion = ClassVersion
        Dim memStream As New System.IO.MemoryStream
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Output)
        If xmlFile.IsFileOpen Then
            Me.Save(xmlFile, "")
            xmlFile.WriterFlush()
            byteData = memStream.ToArray
            ModLogger.Log(Me.GetType.ToString, memStream)
            xmlFile.CloseFile()
        End If
        Return True
    End Function
	Public Overrides Function Save(ByVal inXML As BriviNor.Core.cXMLStream, ByVal inTab As String) As Boolean
		Dim tab1 As String = inXML.Tab & inTab
        Dim tab2 As String = inXML.Tab & tab1
        Dim tab3 As String = inXML.Tab & tab2
        inXML.WriteNodeStart("CFoundationProperty", tab1)
        inXML.WriteNodeStart("MyBase", tab2)
        MyBase.Save(inXML, tab3)
        inXML.WriteNodeEnd("MyBase", tab2)
        inXML.WriteNodeStart("MySelf", tab2)
                inXML.WriteValueLine("NumberConnections", Me.NumberConnections.ToString, tab3)
    ' No line is written for a Nothing array, so a later read leaves ConnectionType at its prior
    ' value; an empty array is written as an empty string and reads back as an empty array.
    If Me.ConnectionType IsNot Nothing Then
                Dim temp() As String
                temp = Array.ConvertAll(Me.ConnectionType, New Converter(Of Integer, String)(function(value) value.ToString))
        inXML.WriteValueLine("ConnectionType" , String.Join("|", temp) , tab3)
    End If
                inXML.WriteValueLine("VerticalOffset", Me.VerticalOffset.ToString, tab3)
        inXML.WriteNodeEnd("MySelf", tab2)
        inXML.WriteNodeEnd("CFoundationProperty", tab1)
        Return True
    End Function
    Public Overrides function UpdateReferencedItems() As Boolean
        Return MyBase.UpdateReferencedItems()
    End function
#End Region 'iBase
End Class
