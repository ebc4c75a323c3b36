' Reads one reaction force or moment component at a named point object from the latest analysis
' results. RetrieveConstraintValue fetches all reaction rows for the object, takes the first row
' whose object name equals Name, and returns its entry from the array chosen by Component.
' CheckValidity confirms that the name is a point object, and serialization stores a class version
' ahead of the base data.
Namespace CytaBex

<Serializable(), System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Friend Class ConstraintDefTypeJointReaction
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property ClassTypeTag As Integer
        Get
            Return 6
        End Get
    End Property

    Public Overrides ReadOnly Property Type As String
        Get
            Return "Joint Reaction"
        End Get
    End Property

    ''' <summary>
    ''' Checks that the named object exists in the underlying ZenleLix model.
    ''' </summary>
    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim tmp_GUID As String = Nothing

        ' A zero return code means the point exists; the GUID value is not used further.
        If plugin.sapModel.PointObj.GetGUID(Me.Name, tmp_GUID) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Retrieves the most recent value of the constraint from the underlying ZenleLix model.
    ''' </summary>
    Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double
        Dim numberResults As Integer
        Dim objectNameVector() As String = Nothing
        Dim elementNameVector() As String = Nothing
        Dim loadCaseVector() As String = Nothing
        Dim stepTypeVector() As String = Nothing
        Dim stepNumVector() As Double = Nothing
        Dim F1Vector() As Double = Nothing
        Dim F2Vector() As Double = Nothing
        Dim F3Vector() As Double = Nothing
        Dim M1Vector() As Double = Nothing
        Dim M2Vector() As Double = Nothing
        Dim M3Vector() As Double = Nothing

        If plugin.sapModel.Results.JointReact(Me.Name, SAP2000v20.eItemTypeElm.ObjectElm, numberResults, objectNameVector, elementNameVector, loadCaseVector, stepTypeVector, stepNumVector, F1Vector, F2Vector, F3Vector, M1Vector, M2Vector, M3Vector) <> 0 Then
            Throw New Exception("Unable to retrieve reaction constraint values.")
        End If

        ' The first row with this name is taken, so with several load cases or steps only the
        ' earliest row counts. If the name is absent, the index is -1 and the lookup below throws.
        Dim responseIndex As Integer = Array.IndexOf(objectNameVector, Me.Name)

        Dim responseVector() As Double = Nothing
        ' Only F1 to F3 and M1 to M3 are recognized; any other label leaves responseVector as
        ' Nothing.
        Select Case Me.Component
            Case "F1"
                responseVector = F1Vector
            Case "F2"
                responseVector = F2Vector
            Case "F3"
                responseVector = F3Vector
            Case "M1"
                responseVector = M1Vector
            Case "M2"
                responseVector = M2Vector
            Case "M3"
                responseVector = M3Vector
        End Select

        Return responseVector(responseIndex)

    End Function

#Region " Serialization "

    Public Overrides Sub Serialize(ByVal stream As ZENLELIX.Serializer.cWriteStream)

        'check for nothing
        If stream Is Nothing Then Throw New ArgumentNullException

        'save the version of this class for future upgrades
        stream.Write("_ClassVersion", 1I)

        ' Base fields follow the version stamp, which is the order Deserialize relies on.
        MyBase.Serialize(stream)

    End Sub

    Public Overrides Sub Deserialize(ByVal stream As ZENLELIX.Serializer.cReadStream)

        'check for nothing
        If stream Is Nothing Then Throw New ArgumentNullException

        'check the version number
        Dim _ClassVersion As Integer
        stream.Read("_ClassVersion", _ClassVersion)
        ' A stream from a newer class version is rejected before the base data is read.
        If _ClassVersion > 1I Then _
            Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")

        MyBase.Deserialize(stream)

    End Sub

#End Region

End Class

End Namespace
