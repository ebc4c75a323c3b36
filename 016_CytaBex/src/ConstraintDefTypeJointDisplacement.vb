' Reads one displacement or rotation component of a named point object from the latest analysis
' results. RetrieveConstraintValue gets all joint displacement rows for the object, finds the
' first row whose object name equals Name, and returns that row's value from the array chosen by
' Component. CheckValidity confirms that the name is a point object, and serialization wraps the
' base data with a class version.
Namespace CytaBex

<Serializable(), System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Friend Class ConstraintDefTypeJointDisplacement
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property ClassTypeTag As Integer
        Get
            Return 5
        End Get
    End Property

    Public Overrides ReadOnly Property Type As String
        Get
            Return "Joint Displacement"
        End Get
    End Property

    ''' <summary>
    ''' Checks that the named object exists in the underlying ZenleLix model.
    ''' </summary>
    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim tmp_GUID As String = Nothing

        ' ZENLELIX API calls return 0 on success, so a nonzero result means no point object has this
        ' name.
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
        Dim U1Vector() As Double = Nothing
        Dim U2Vector() As Double = Nothing
        Dim U3Vector() As Double = Nothing
        Dim R1Vector() As Double = Nothing
        Dim R2Vector() As Double = Nothing
        Dim R3Vector() As Double = Nothing

        If plugin.sapModel.Results.JointDispl(Me.Name, SAP2000v20.eItemTypeElm.ObjectElm, numberResults, objectNameVector, elementNameVector, loadCaseVector, stepTypeVector, stepNumVector, U1Vector, U2Vector, U3Vector, R1Vector, R2Vector, R3Vector) <> 0 Then
            Throw New Exception("Unable to retrieve displacement constraint values.")
        End If

        ' Array.IndexOf returns the first matching row, so when the object has rows for several
        ' load cases or steps only the earliest one is used. For example, names "5", "5" with U1
        ' values 0.2, 0.3 give 0.2. A name that is not found gives -1, and the indexing below
        ' throws.
        Dim responseIndex As Integer = Array.IndexOf(objectNameVector, Me.Name)

        Dim responseVector() As Double = Nothing
        ' Component must be U1 to U3 or R1 to R3; any other label leaves responseVector as
        ' Nothing.
        Select Case Me.Component
            Case "U1"
                responseVector = U1Vector
            Case "U2"
                responseVector = U2Vector
            Case "U3"
                responseVector = U3Vector
            Case "R1"
                responseVector = R1Vector
            Case "R2"
                responseVector = R2Vector
            Case "R3"
                responseVector = R3Vector
        End Select

        Return responseVector(responseIndex)

    End Function

#Region " Serialization "

    Public Overrides Sub Serialize(ByVal stream As ZENLELIX.Serializer.cWriteStream)

        'check for nothing
        If stream Is Nothing Then Throw New ArgumentNullException

        'save the version of this class for future upgrades
        stream.Write("_ClassVersion", 1I)

        ' The version stamp comes before the base fields, matching the read order in Deserialize.
        MyBase.Serialize(stream)

    End Sub

    Public Overrides Sub Deserialize(ByVal stream As ZENLELIX.Serializer.cReadStream)

        'check for nothing
        If stream Is Nothing Then Throw New ArgumentNullException

        'check the version number
        Dim _ClassVersion As Integer
        stream.Read("_ClassVersion", _ClassVersion)
        ' Versions up to 1 are accepted; a newer stream is rejected before any base data is
        ' consumed.
        If _ClassVersion > 1I Then _
            Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")

        MyBase.Deserialize(stream)

    End Sub

#End Region

End Class

End Namespace
