Namespace CytaBex

<Serializable(), System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Friend Class ConstraintDefTypeCableTension
    Inherits ConstraintDefinitionBase

    Public Overrides ReadOnly Property ClassTypeTag As Integer
        Get
            Return 2
        End Get
    End Property

    Public Overrides ReadOnly Property Type As String
        Get
            Return "Cable Tension"
        End Get
    End Property

    ''' <summary>
    ''' Checks that the named object exists in the underlying ZenleLix model.
    ''' </summary>
    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        Dim tmp_GUID As String = Nothing

        ' A nonzero return from GetGUID means no cable object has this name.
        If plugin.sapModel.CableObj.GetGUID(Me.Name, tmp_GUID) = 0 Then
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
        Dim objectStationVector() As Double = Nothing
        Dim elementNameVector() As String = Nothing
        Dim elementStationVector() As Double = Nothing
        Dim loadCaseVector() As String = Nothing
        Dim stepTypeVector() As String = Nothing
        Dim stepNumVector() As Double = Nothing
        Dim pVector() As Double = Nothing
        Dim v2Vector() As Double = Nothing
        Dim v3Vector() As Double = Nothing
        Dim tVector() As Double = Nothing
        Dim m2Vector() As Double = Nothing
        Dim m3Vector() As Double = Nothing
        Dim objectID As Integer

        ' Retrieve all frame/cable object results.
        ' This chunk of logic seems heavy and uses a lot of memory, but it allows the fastest constraint 
        ' verification checks (avoiding unneccessary communication with ZenleLix).
        If plugin.sapModel.Results.FrameForce(Me.Name, SAP2000v20.eItemTypeElm.ObjectElm, numberResults, objectNameVector, objectStationVector, elementNameVector, elementStationVector, loadCaseVector, stepTypeVector, stepNumVector, pVector, v2Vector, v3Vector, tVector, m2Vector, m3Vector) <> 0 Then
            Throw New Exception("Unable to retrieve cable force constraint values.")
        End If

        ' Only the axial P column is read; Component is not consulted for cables.
        Dim responseVector() As Double = pVector 'Cable force constraints may only concern initial load cases so there will be no P-Delta forces captured

        ' Extract values which correspond to GUID
        Dim firstIDReached As Boolean = True
        ' -1 means no row was chosen. It stays -1 when there are no result rows or Location is not
        ' EndI, EndJ, Max or Min, and then the method throws.
        Dim sectionFirstID As Integer = -1
        ' Nullable, so the first row examined always seeds the running extreme.
        Dim maxVal As Double? = Nothing
        Dim minVal As Double? = Nothing
        For i As Integer = 0 To stepNumVector.Length - 1
            If firstIDReached Or stepNumVector(i) = objectID Then
                ' first ID occurance for given object
                Select Case Me.Location
                    ' EndI takes the first row returned and stops.
                    Case "EndI"
                        sectionFirstID = i
                        Exit For
                    ' EndJ overwrites on every row, so it ends at the last row returned.
                    Case "EndJ"
                        sectionFirstID = i
                        Continue For
                    ' The strict > keeps the earliest row on ties; the maximum covers every row
                    ' returned.
                    Case "Max"
                        ' Find maximum
                        If maxVal Is Nothing OrElse responseVector(i) > maxVal Then
                            maxVal = responseVector(i)
                            sectionFirstID = i
                            Continue For
                        Else
                            Continue For
                        End If
                    ' The strict < keeps the earliest row on ties.
                    Case "Min"
                        ' Find Minimum
                        If minVal Is Nothing OrElse responseVector(i) < minVal Then
                            minVal = responseVector(i)
                            sectionFirstID = i
                            Continue For
                        Else
                            Continue For
                        End If
                End Select
            End If
        Next

        If sectionFirstID >= 0 Then
            Return responseVector(sectionFirstID)
        Else
            Throw New Exception("Unable to extract cable force constraint values.")
        End If

    End Function

#Region " Serialization "

    Public Overrides Sub Serialize(ByVal stream As ZENLELIX.Serializer.cWriteStream)

        'check for nothing
        If stream Is Nothing Then Throw New ArgumentNullException

        'save the version of this class for future upgrades
        stream.Write("_ClassVersion", 1I)

        ' The version tag is written before the base data, and Deserialize reads it back in the
        ' same order.
        MyBase.Serialize(stream)

    End Sub

    Public Overrides Sub Deserialize(ByVal stream As ZENLELIX.Serializer.cReadStream)

        'check for nothing
        If stream Is Nothing Then Throw New ArgumentNullException

        'check the version number
        Dim _ClassVersion As Integer
        stream.Read("_ClassVersion", _ClassVersion)
        ' Versions above 1 are rejected; version 1 and below go on to read the base data.
        If _ClassVersion > 1I Then _
            Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")

        MyBase.Deserialize(stream)

    End Sub

#End Region

End Class

End Namespace
