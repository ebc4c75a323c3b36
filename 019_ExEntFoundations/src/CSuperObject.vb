' Holds a coordinate system code, an insertion point, three angles and a list of connection point
' strings, layered over CEntityObject. InitializeFrom copies these after the base fields. Save
' writes each one as a value line in MySelf after the MyBase section, and Open reads them back by
' tag until the closing CSuperObject tag. The byte-array Save and Open wrap the same XML in a
' MemoryStream tagged with version "1". ApplyToSapModel is Overridable and returns 1 at this
' level.
Imports ZenlelixExternalEntity
Imports BriviNor.Core

Public Class CSuperObject
    Inherits CEntityObject
    Implements iSuperObject

    Private Const ClassVersion As String = "1"

    Public Property CoordSystem As Integer 
    Public Property InsertionPointX As Double 
    Public Property InsertionPointY As Double 
    Public Property InsertionPointZ As Double
    Public Property AngleA As Double
    Public Property AngleB As Double
    Public Property AngleC As Double
    ''' <summary>
    ''' Stays Nothing until it is set, copied or read; while it is Nothing, Save omits the line.
    ''' </summary>
    Public Property ConnectionPoints As List(Of String)

#Region " iBase "
    Public Sub New()
        MyBase.New()
        Me.Version = Val(ClassVersion)
    End Sub
    Public Overrides Sub InitializeFrom(ByVal entity As CEntityBase)
        MyBase.InitializeFrom(entity)

        ' A source of any other type contributes only the fields copied by the base call.
        Dim mySource As CSuperObject = TryCast(entity, CSuperObject)
        If mySource IsNot Nothing Then
            Me.CoordSystem = mySource.CoordSystem
            Me.InsertionPointX = mySource.InsertionPointX
            Me.InsertionPointY = mySource.InsertionPointY
            Me.InsertionPointZ = mySource.InsertionPointZ
            Me.AngleA = mySource.AngleA
            Me.AngleB = mySource.AngleB
            Me.AngleC = mySource.AngleC
            ' A new list is built so that later changes to one object's points do not show in the
            ' other; a source with no list leaves this object's current list in place.
            If mySource.ConnectionPoints IsNot Nothing Then Me.ConnectionPoints = New List(Of String)(mySource.ConnectionPoints)
        End If

    End Sub
    Public Overrides Function Clone() As iEntityBase
        Dim newClone As New CSuperObject
        newClone.InitializeFrom(Me)
        Return newClone
    End Function
    Public Overrides Function Open(ByVal dataVersion As String, ByVal byteData() As Byte) As Boolean
        Dim memStream As New System.IO.MemoryStream(byteData)
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Input)

        ' The dataVersion argument is not consulted: every stream is read the same way, and True
        ' is returned.
        If xmlFile.IsFileOpen Then
            Me.Open(xmlFile)
        End If
        xmlFile.CloseFile()
        Return True
    End Function
    Public Overrides Function Open(ByVal inXML As cXMLStream) As Boolean
		Do Until inXML.EOF
			inXML.ReadNextLine()
			Select Case (inXML.TagText)
				Case "MyBase"
					MyBase.Open(inXML)
                Case "CoordSystem"
                    ' On unparsable text TryParse hands back 0, which VB writes into the property,
                    ' so bad input resets the value instead of keeping it.
                    Integer.TryParse(inXML.ValString, Me.CoordSystem)
                Case "InsertionPointX"
                    Double.TryParse(inXML.ValString, Me.InsertionPointX)
                Case "InsertionPointY"
                    Double.TryParse(inXML.ValString, Me.InsertionPointY)
                Case "InsertionPointZ"
                    Double.TryParse(inXML.ValString, Me.InsertionPointZ)
                Case "AngleA"
                    Double.TryParse(inXML.ValString, Me.AngleA)
                Case "AngleB"
                    Double.TryParse(inXML.ValString, Me.AngleB)
                Case "AngleC"
                    Double.TryParse(inXML.ValString, Me.AngleC)
                Case "ConnectionPoints"
                    ' Split on "|" with no trimming: "A|B" gives two entries, and an empty value
                    ' gives one empty entry, so a list saved with no entries reads back holding a
                    ' single empty string.
                    Me.ConnectionPoints = New List(Of String)(inXML.ValString.Split("|"c))
                Case "/CSuperObject"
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

    Public Overrides Function Save(ByVal inXML As cXMLStream, ByVal inTab As String) As Boolean
        Dim tab1 As String = inXML.Tab & inTab
        Dim tab2 As String = inXML.Tab & tab1
        Dim tab3 As String = inXML.Tab & tab2
        inXML.WriteNodeStart("CSuperObject", tab1)
        inXML.WriteNodeStart("MyBase", tab2)
        MyBase.Save(inXML, tab3)
        inXML.WriteNodeEnd("MyBase", tab2)
        inXML.WriteNodeStart("MySelf", tab2)
        inXML.WriteValueLine("CoordSystem", Me.CoordSystem.ToString, tab3)
        inXML.WriteValueLine("InsertionPointX", Me.InsertionPointX.ToString, tab3)
        inXML.WriteValueLine("InsertionPointY", Me.InsertionPointY.ToString, tab3)
        inXML.WriteValueLine("InsertionPointZ", Me.InsertionPointZ.ToString, tab3)
        inXML.WriteValueLine("AngleA", Me.AngleA.ToString, tab3)
        inXML.WriteValueLine("AngleB", Me.AngleB.ToString, tab3)
        inXML.WriteValueLine("AngleC", Me.AngleC.ToString, tab3)
        ' Points are joined with "|", so a point string that itself contains "|" reads back as
        ' more than one entry.
        If Me.ConnectionPoints IsNot Nothing Then inXML.WriteValueLine("ConnectionPoints", String.Join("|", Me.ConnectionPoints), tab3)
        inXML.WriteNodeEnd("MySelf", tab2)
        inXML.WriteNodeEnd("CSuperObject", tab1)
        Return True
    End Function
    Public Overrides Function UpdateReferencedItems() As Boolean
        Return MyBase.UpdateReferencedItems()
    End Function
#End Region 'iBase

    ''' <summary>
    ''' Derived classes can override this; at this level it does no work and returns 1.
    ''' </summary>
    Public Overridable Function ApplyToSapModel() As Integer Implements iSuperObject.ApplyToSapModel
        Return 1
    End Function

End Class
