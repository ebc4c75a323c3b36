#Region "File Description: CBridgeFoundation class"
' CBridgeFoundation.vb
'
' This file contains the class declaration for core class to define the foundation for a bridge model.
' It inherits the definition for a generic foundation from its parent class, which inherits it from the 
'   generic SuperStructure by way of the generic SuperObject.  Thus this class indirectly also implements and
'   inherits all the required attributes and methods from iBridgeFoundation and iFoundation.
'
#End Region ' File Description: CBridgeFoundation class

#Region "Option Statements"

Option Explicit On

#End Region ' Option Statements

#Region "Class CBridgeFoundation : iBridgeFoundation, CFoundation"

''' <summary>
''' Adds bridge placement data: the bridge object name, span and foundation indices, and first and
''' last column. Everything else comes from CFoundation.
''' </summary>
Public Class CBridgeFoundation
    Inherits ExEnt_Foundations.CFoundation
    Implements ZenleLixExternalEntity.iBridgeFoundation

#Region "Private Constants for this Class"

    Private Const ClassVersion As String = "1"

#End Region ' Private Constants for this Class

#Region "Public Properties: iBridgeFoundation"

    Public Property BridgeObject As String Implements ZenleLixExternalEntity.iBridgeFoundation.BridgeObject

    Public Property SpanIndex As Integer Implements ZenleLixExternalEntity.iBridgeFoundation.SpanIndex

    Public Property FoundationIndex As Integer Implements ZenleLixExternalEntity.iBridgeFoundation.FoundationIndex

    Public Property ColumnFirst As Integer Implements ZenleLixExternalEntity.iBridgeFoundation.ColumnFirst

    Public Property ColumnLast As Integer Implements ZenleLixExternalEntity.iBridgeFoundation.ColumnLast

#End Region ' Public Properties: iBridgeFoundation

#Region "Constructor(s)"

    Public Sub New()
        Me.Version = Val(ClassVersion)
    End Sub

#End Region ' Constructor(s)

#Region "Public Methods: iBridgeFoundation"

    Public Overrides Sub InitializeFrom(entity As CEntityBase)
        MyBase.InitializeFrom(entity)

        ' These fields are copied only from another CBridgeFoundation; for any other source they
        ' keep their current values.
        Dim tempEntity = TryCast(entity, CBridgeFoundation)

        If tempEntity IsNot Nothing Then
            Me.BridgeObject = tempEntity.BridgeObject
            Me.SpanIndex = tempEntity.SpanIndex
            Me.FoundationIndex = tempEntity.FoundationIndex
            Me.ColumnFirst = tempEntity.ColumnFirst
            Me.ColumnLast = tempEntity.ColumnLast
        End If
    End Sub

    Public Overrides Function Clone() As ZenleLixExternalEntity.iEntityBase
        Dim retVal = New CBridgeFoundation()
        retVal.InitializeFrom(Me)
        Return retVal
    End Function

    Public Overrides Function Open(dataVersion As String, byteData() As Byte) As Boolean
        'I have no file stream; the data was loaded into the byte array for us by the calling
        '   application.  We wrap that array in a memory stream...
        Dim dataStream = New System.IO.MemoryStream(byteData)
        'then set up an XMLStream to point at that memory stream.  To ensure
        '   that the source data is valid, we immediately close the file to
        '   re-flush the buffer in our new XMLStream...
        Dim iFile As BriviNor.Core.cXMLStream = New BriviNor.Core.cXMLStream(dataStream, OpenMode.Input)
        If iFile.IsFileOpen Then
            'then let's actually open that memory...
            Me.Open(iFile)
        End If
        iFile.CloseFile()
        Return True
    End Function

    Public Overrides Function Open(inXML As BriviNor.Core.cXMLStream) As Boolean
        While Not (inXML.EOF())
            'grab the next line...
            inXML.ReadNextLine()

            Select Case inXML.TagText
                Case "MyBase"
                    ' The parent reader is CFoundation's, which stops at "/CFoundation". Reading
                    ' then resumes here for the MySelf values.
                    MyBase.Open(inXML)

                Case "BridgeObject"
                    Me.BridgeObject = inXML.ValString

                Case "SpanIndex"
                    Dim tempVal As String = inXML.ValString
                    ' Each index parse starts from the current value, so an empty or non-integer
                    ' string leaves that index unchanged.
                    Dim tempNum As Integer = Me.SpanIndex

                    Integer.TryParse(tempVal, tempNum)
                    Me.SpanIndex = tempNum

                Case "FoundationIndex"
                    Dim tempVal As String = inXML.ValString
                    Dim tempNum As Integer = Me.FoundationIndex

                    Integer.TryParse(tempVal, tempNum)
                    Me.FoundationIndex = tempNum

                Case "ColumnFirst"
                    Dim tempVal As String = inXML.ValString
                    Dim tempNum As Integer = Me.ColumnFirst

                    Integer.TryParse(tempVal, tempNum)
                    Me.ColumnFirst = tempNum

                Case "ColumnLast"
                    Dim tempVal As String = inXML.ValString
                    Dim tempNum As Integer = Me.ColumnLast

                    Integer.TryParse(tempVal, tempNum)
                    Me.ColumnLast = tempNum

                ' Ends the read at this class's own closing tag, so any lines after it stay in the
                ' stream for the caller.
                Case "/CBridgeFoundation"
                    Exit While
            End Select
        End While

        Return True
    End Function

    ''' <summary>
    ''' saves current status of the object into a memory stream.
    ''' </summary>
    ''' <param name="dataVersion">Indicates which version of the data format was used for saving.</param>
    ''' <param name="byteData">Byte array allotted by the caller; saves the object data to be saved.</param>
    ''' <returns>True on success, false on failure.</returns>
    Public Overrides Function Save(ByRef dataVersion As String, ByRef byteData() As Byte) As Boolean
        dataVersion = ClassVersion
        'I have no file stream; we will save the data to memory and return that array
        '   to the calling application for proper disposition via this byte array...
        Dim dataStream = New System.IO.MemoryStream()
        Dim iFile As BriviNor.Core.cXMLStream = New BriviNor.Core.cXMLStream(dataStream, OpenMode.Output)
        If iFile.IsFileOpen Then
            Me.Save(iFile, "")
            iFile.WriterFlush()             'added to make sure buffer actually gets FLUSHED into the memory stream!
            byteData = dataStream.ToArray
            ModLogger.Log(Me.GetType().ToString(), dataStream)
            iFile.CloseFile()
        End If
        Return True
    End Function

    Public Overrides Function Save(inXML As BriviNor.Core.cXMLStream, inTab As String) As Boolean
        Dim firstTab As String = inXML.Tab & inTab
        Dim newTab As String = inXML.Tab & firstTab
        Dim relativeTab As String = inXML.Tab & newTab

        inXML.WriteNodeStart("CBridgeFoundation", firstTab)

        'save the inherited class
        inXML.WriteNodeStart("MyBase", newTab)
        ' The parent block is written before this class's values. Open expects MyBase to hold a
        ' complete CFoundation node with its closing tag.
        MyBase.Save(inXML, relativeTab)
        inXML.WriteNodeEnd("MyBase", newTab)

        inXML.WriteNodeStart("MySelf", newTab)
        inXML.WriteValueLine("BridgeObject", Me.BridgeObject, relativeTab)
        inXML.WriteValueLine("SpanIndex", Me.SpanIndex.ToString(), relativeTab)
        inXML.WriteValueLine("FoundationIndex", Me.FoundationIndex.ToString(), relativeTab)
        inXML.WriteValueLine("ColumnFirst", Me.ColumnFirst.ToString(), relativeTab)
        inXML.WriteValueLine("ColumnLast", Me.ColumnLast.ToString(), relativeTab)
        inXML.WriteNodeEnd("MySelf", newTab)

        inXML.WriteNodeEnd("CBridgeFoundation", firstTab)

        Return True
    End Function

    Public Overrides Function UpdateReferencedItems() As Boolean
        'DO NOT FORGET TO CALL BASE CLASS HERE OR THE DERIVED CLASS VERSION WILL BREAK IF USED!

        Return MyBase.UpdateReferencedItems()

    End Function

    ''' <summary>
    ''' Acts only when MyProperty is a CBridgeFoundationProperty; for anything else, including
    ''' Nothing, only the base step runs. The base result is always returned.
    ''' </summary>
    Public Overrides Function ApplyToSapModel() As Integer

        'the foundation entity definition includes a lot of attributes that the generic foundation
        '   FrameSection UI could not cope with, so we need to merge three classes into one here 
        '   before properly releasing the content into the currently active model.

        'get the baseline data from the source entity.  Since this is a class we will typecast
        '   and then use its property...
        Dim tempProperty As CBridgeFoundationProperty
        Dim tempModel As BriviNor.Core.BridgePierFrame
        Dim tempAngle As Double
        Dim connectionLocations As List(Of ZENLELIX.NAUtil.Gr2D.sPoint2D)

        Dim tempX As Double
        Dim tempY As Double
        Dim tempZ As Double


        If Me.MyProperty IsNot Nothing Then
            'before doing anything else, let's see if our source object can be converted into something we understand...
            tempProperty = TryCast(Me.MyProperty, CBridgeFoundationProperty)
            If tempProperty IsNot Nothing Then
                'great, so do your stuff here...
                tempModel = SharedEntityFactory.From(tempProperty)

                'BEFORE WE GET CARRIED AWAY, LETS WORK WITH THIS MODEL'S REFERENCED ITEMS NEEDED FOR 
                '   TRANSFORMATIONS (CONNECTIONS) TO ENSURE THEY ARE LEFT INTACT...
                'Note that the InsertionPoint is the absolute location at which the centroid of the model
                '   is placed (local origin offset to this absolute intersection), 
                'RotationAngle is the amount the model is rotated CCW around the local origin (centroid) 
                '   after having been moved to the IP.

                'handle the transformations here.  If we use move coordinates for the foundation, then
                '   we have to scoot any connections along by a like amount.  Then, it would seem the
                '   Angle rotates those items like all the other generated geometry.

                If Me.ConnectionPoints IsNot Nothing Then
                    connectionLocations = New List(Of ZENLELIX.NAUtil.Gr2D.sPoint2D)
                    ' Each connection point's current global X, Y and Z are read from the active
                    ' model, and the temporary variables are reused for every point.
                    For Each pointName As String In Me.ConnectionPoints
                        'grab the current point location data...
                        ModEntityFactory.SapModel.PointObj.GetCoordCartesian(pointName, tempX, tempY, tempZ, "Global")
                        'set the absolute location to be used as the connection points in the
                        '   SuperStructure's UpdateWithConnectionPoints() method...
                        connectionLocations.Add(New ZENLELIX.NAUtil.Gr2D.sPoint2D(tempX, tempY, tempZ))
                    Next
                    ' Only the X and Y of the insertion point are passed here, and only when
                    ' ConnectionPoints is set.
                    tempModel.UpdateWithConnectionPoints(connectionLocations, New ZENLELIX.NAUtil.Gr2D.sPoint2D(Me.InsertionPointX, Me.InsertionPointY))
                End If

                'once we have merged in all the shared structure and model connectivity data preserving existing 
                '   referenced items, then we can make the foundation work...
                Dim tempSapModel = tempModel.GetModelForSAP(BriviNor.Core.xApp.DisplayOptions.MeshOptions, ModEntityFactory.SapModel, True)
                ' AngleC is in degrees and the rotation needs radians; for example, 90 becomes
                ' about 1.5708.
                tempAngle = Me.AngleC * Math.PI / 180

                'first workhorse is Frames, so do that first...
                Call tempSapModel.Frames.Transform(ZENLELIX.NAUtil.Gr3D.sMatrix.RotationZ(tempAngle))
                ' Areas and restraints get the same matrix as the frames so all three stay aligned
                ' with each other.
                Call tempSapModel.Areas.Transform(ZENLELIX.NAUtil.Gr3D.sMatrix.RotationZ(tempAngle))
                Call tempSapModel.Restraints.Transform(ZENLELIX.NAUtil.Gr3D.sMatrix.RotationZ(tempAngle))

                'This will move the frames.  BUT has surprisingly pushed any connections right along with itself.
                '   Turns out ZenleLix does not bother to modify the PointObj at the start and end of the 
                '   frame when using this function, so we need to set hooks to collect the original values
                '   and then either take them with us after the move or update the current values to reflect
                '   the move.
                Call tempSapModel.Frames.Move(Me.InsertionPointX, Me.InsertionPointY, Me.InsertionPointZ)
                ' The same offset is applied to frames, areas and restraints; using different
                ' offsets would pull them apart.
                Call tempSapModel.Areas.Move(Me.InsertionPointX, Me.InsertionPointY, Me.InsertionPointZ)
                Call tempSapModel.Restraints.Move(Me.InsertionPointX, Me.InsertionPointY, Me.InsertionPointZ)

                ' The model is written into the active model only after it has been rotated and
                ' moved.
                Call ModEntityFactory.PopulateSAPModel(tempSapModel, False, Me)
            End If
        End If

        ' Runs for every outcome above, so the base step always follows this one.
        Return MyBase.ApplyToSapModel()

    End Function

#End Region ' iBridgeFoundation

End Class

#End Region ' Class CBridgeFoundation : iBridgeFoundation, CFoundation
