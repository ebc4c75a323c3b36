' Defines a constraint that reads one force component at one station of a bridge super cut.
' CheckValidity confirms that the cut exists and that Location falls within its station count.
' RetrieveConstraintValue then asks the model for that station's results, with only the chosen
' component switched on, and returns one entry so constraints can be filtered. Both methods read
' Name as the cut name, Location as a zero-based station index and Component as one of P, V2, V3,
' T, M2 or M3.
Namespace CytaBex
<Serializable(), System.Runtime.InteropServices.ComVisible(False)>
Friend Class ConstraintDefTypeBridgeForce
    Inherits ConstraintDefinitionBase

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constraint Category
    ''' </summary>
    Public Overrides ReadOnly Property Type As String
        Get
            Return "Bridge Force"
        End Get
    End Property

    ''' <summary>
    ''' Check whether defintion is valid
    ''' </summary>
    Public Overrides Function CheckValidity(ByRef plugin As cPlugin) As Boolean
        'Check the supercut exists
        Dim count As Integer
        ' A nonzero return code means the count could not be read, so the definition is reported
        ' invalid instead of raising an error.
        Dim ret As Integer = plugin.sapModel.BridgeAdvancedSuper.CountSuperCut(Me.Name, count)
        If ret <> 0 Then Return False

        'Check there are stations
        If count <= 0 Then Return False

        'Check the station value exists
        If CInt(Me.Location) >= count Then Return False

        'Valid
        Return True
    End Function

    ''' <summary>
    ''' Get values so constraints can be filtered
    ''' </summary>
    Public Overrides Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double
        'Retrieve
        Dim SCName As String = Me.Name
        ' CInt rounds to the nearest integer with halves going to even, so a Location of 2.5
        ' becomes station 2.
        Dim sta As Integer = CInt(Me.Location)
        Dim P() As Double, V2() As Double, V3() As Double, T() As Double, M2() As Double, M3() As Double, Length() As Double
        Dim numItems As Integer
        Dim objectElm() As String, pointElm() As String
        Dim ForceP As Boolean = False, ForceV2 As Boolean = False, ForceV3 As Boolean = False
        Dim ForceT As Boolean = False, ForceM2 As Boolean = False, ForceM3 As Boolean = False
        ' Exactly one flag is set to True, so the results call is asked for the requested
        ' component alone.
        Select Case Me.Component
            Case "P"
                ForceP = True
            Case "V2"
                ForceV2 = True
            Case "V3"
                ForceV3 = True
            Case "T"
                ForceT = True
            Case "M2"
                ForceM2 = True
            Case "M3"
                ForceM3 = True
        End Select
        Dim itemTypeElm As Integer = 1
        Dim ret As Integer = plugin.sapModel.Results.BridgeSuperCutForces(SCName, sta, ForceP, ForceV2, ForceV3, ForceT, ForceM2, ForceM3, itemTypeElm, _
                                                                          numItems, objectElm, pointElm, Length, P, V2, V3, T, M2, M3)
        ' A failed results call raises an exception here, while CheckValidity reports failure by
        ' returning False.
        If ret <> 0 Then Throw New Exception("Unable to retrieve bridge force constraint values.")

        'Extract
        Dim values() As Double
        Select Case Me.Component
            Case "P"
                values = P
            Case "V2"
                values = V2
            Case "V3"
                values = V3
            Case "T"
                values = T
            Case "M2"
                values = M2
            Case "M3"
                values = M3
        End Select
        Dim checkThis As Boolean = True
        Dim checkLength As Integer
        Dim match As Integer = -1
        Dim i As Integer
        ' Because checkThis stays True, every index passes the test and match ends at the last
        ' entry: with three entries match becomes 2, and with none it stays -1.
        For i = 0 To Length.Length - 1
            If checkThis Or Length(i) = checkLength Then
                match = i
            End If
        Next i
        If match >= 0 Then
            'Set value
            If Me.Component = "M2" Then
                ' M2 is returned with its sign reversed, so a result of 5.0 yields -5.0.
                Return -values(match)
            Else
                Return values(match)
            End If
        Else
            Throw New Exception("Unable to extract bridge force constraint values.")
        End If

    End Function

End Class
End Namespace
