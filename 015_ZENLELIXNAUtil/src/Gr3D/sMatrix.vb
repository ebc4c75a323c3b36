' Wraps a SharpDX single-precision Matrix and exposes its sixteen entries as Double properties
' that round to Single on write. Shared factories build identity, translation, scaling, mirroring,
' rotation and product matrices. The axis-alignment builders fill the upper 3x3 block row by row
' and then call Transpose, which replaces the caller's reference with a new object.
' GetMatrixForVectorToGlobalZ transposes the GetMatrixForGlobalZToVector result, and
' TransposeMatrix works separately on plain Double arrays of any shape.
Imports SharpDX
Namespace Gr3D
Public Class sMatrix
    ''' <summary>
    ''' Every property and factory reads or replaces this one value, which can also be handed
    ''' straight to SharpDX.
    ''' </summary>
    Public MatDx As Matrix
    ''' <summary>
    ''' The axis builders rely on this identity start: entries they never set, such as M44, keep
    ''' identity values.
    ''' </summary>
    Public Sub New()
        MatDx = Matrix.Identity
    End Sub

    Public Sub New(ByVal inMatDx As Matrix)
        MatDx = inMatDx
    End Sub


#Region "Properties"
    ''' <summary>
    ''' Reads widen Single to Double; writes go through CSng, so a stored 0.1 reads back as about
    ''' 0.100000001.
    ''' </summary>
    Public Property M11() As Double
        Get
            Return MatDx.M11
        End Get
        Set(ByVal Value As Double)
            MatDx.M11 = CSng(Value)
        End Set
    End Property

    Public Property M12() As Double
        Get
            Return MatDx.M12
        End Get
        Set(ByVal Value As Double)
            MatDx.M12 = CSng(Value)
        End Set
    End Property

    Public Property M13() As Double
        Get
            Return MatDx.M13
        End Get
        Set(ByVal Value As Double)
            MatDx.M13 = CSng(Value)
        End Set
    End Property

    Public Property M14() As Double
        Get
            Return MatDx.M14
        End Get
        Set(ByVal Value As Double)
            MatDx.M14 = CSng(Value)
        End Set
    End Property

    Public Property M21() As Double
        Get
            Return MatDx.M21
        End Get
        Set(ByVal Value As Double)
            MatDx.M21 = CSng(Value)
        End Set
    End Property

    Public Property M22() As Double
        Get
            Return MatDx.M22
        End Get
        Set(ByVal Value As Double)
            MatDx.M22 = CSng(Value)
        End Set
    End Property

    Public Property M23() As Double
        Get
            Return MatDx.M23
        End Get
        Set(ByVal Value As Double)
            MatDx.M23 = CSng(Value)
        End Set
    End Property

    Public Property M24() As Double
        Get
            Return MatDx.M24
        End Get
        Set(ByVal Value As Double)
            MatDx.M24 = CSng(Value)
        End Set
    End Property

    Public Property M31() As Double
        Get
            Return MatDx.M31
        End Get
        Set(ByVal Value As Double)
            MatDx.M31 = CSng(Value)
        End Set
    End Property

    Public Property M32() As Double
        Get
            Return MatDx.M32
        End Get
        Set(ByVal Value As Double)
            MatDx.M32 = CSng(Value)
        End Set
    End Property

    Public Property M33() As Double
        Get
            Return MatDx.M33
        End Get
        Set(ByVal Value As Double)
            MatDx.M33 = CSng(Value)
        End Set
    End Property

    Public Property M34() As Double
        Get
            Return MatDx.M34
        End Get
        Set(ByVal Value As Double)
            MatDx.M34 = CSng(Value)
        End Set
    End Property

    Public Property M41() As Double
        Get
            Return MatDx.M41
        End Get
        Set(ByVal Value As Double)
            MatDx.M41 = CSng(Value)
        End Set
    End Property

    Public Property M42() As Double
        Get
            Return MatDx.M42
        End Get
        Set(ByVal Value As Double)
            MatDx.M42 = CSng(Value)
        End Set
    End Property

    Public Property M43() As Double
        Get
            Return MatDx.M43
        End Get
        Set(ByVal Value As Double)
            MatDx.M43 = CSng(Value)
        End Set
    End Property

    Public Property M44() As Double
        Get
            Return MatDx.M44
        End Get
        Set(ByVal Value As Double)
            MatDx.M44 = CSng(Value)
        End Set
    End Property

#End Region
#Region "Instance functions"
    Public Sub Scale(ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double)
    End Sub

    Public Sub RotateX(ByVal inAng As Double)
    End Sub

    Public Sub RotateZ(ByVal inAng As Double)
    End Sub

    Public Sub RotateY(ByVal inAng As Double)
    End Sub

    Public Sub Translate(ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double)
    End Sub

    ''' <summary>
    ''' Me is not used; the result depends only on the two arguments, added entry by entry, and
    ''' Subtract below works the same way.
    ''' </summary>
    Public Function Add(ByVal inMat1 As sMatrix, ByVal inMat2 As sMatrix) As sMatrix
        Return New sMatrix(Matrix.Add(inMat1.MatDx, inMat2.MatDx))
    End Function

    Public Function Subtract(ByVal inMat1 As sMatrix, ByVal inMat2 As sMatrix) As sMatrix
        Return New sMatrix(Matrix.Subtract(inMat1.MatDx, inMat2.MatDx))
    End Function

#End Region

#Region "static functions"
    Public Shared Function Identity() As sMatrix
        Return New sMatrix(Matrix.Identity)
    End Function

    ''' <summary>
    ''' The factories pass their Double arguments to SharpDX through CSng, rounding them to Single.
    ''' </summary>
    Public Shared Function Translation(ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double) As sMatrix
        Return New sMatrix(Matrix.Translation(CSng(inX), CSng(inY), CSng(inZ)))
    End Function

    Public Shared Function Scaling(ByVal inX As Double, ByVal inY As Double, ByVal inZ As Double) As sMatrix
        Return New sMatrix(Matrix.Scaling(CSng(inX), CSng(inY), CSng(inZ)))
    End Function

    ''' <summary>
    ''' Negates the one axis normal to the chosen plane: GlobalXZ flips Y, GlobalYZ flips X and
    ''' GlobalXY flips Z. Any other value yields identity.
    ''' </summary>
    Public Shared Function Mirroring(ByVal inPlane As eMirrorPlaneTypes) As sMatrix
        Select Case inPlane
            Case eMirrorPlaneTypes.GlobalXZ
                Return New sMatrix(Matrix.Scaling(1, -1, 1))
            Case eMirrorPlaneTypes.GlobalYZ
                Return New sMatrix(Matrix.Scaling(-1, 1, 1))
            Case eMirrorPlaneTypes.GlobalXY
                Return New sMatrix(Matrix.Scaling(1, 1, -1))
            Case Else
                Return Identity()
        End Select
    End Function

    ''' <summary>
    ''' Argument order matters: SharpDX forms inMat1 times inMat2.
    ''' </summary>
    Public Shared Function Multiply(ByVal inMat1 As sMatrix, ByVal inMat2 As sMatrix) As sMatrix
        Return New sMatrix(Matrix.Multiply(inMat1.MatDx, inMat2.MatDx))
    End Function

    ''' <summary>
    ''' Angles are in radians, as the SharpDX rotation builders take them, and are rounded to
    ''' Single.
    ''' </summary>
    Public Shared Function RotationX(ByVal inAng As Double) As sMatrix
        Return New sMatrix(Matrix.RotationX(CSng(inAng)))
    End Function

    Public Shared Function RotationY(ByVal inAng As Double) As sMatrix
        Return New sMatrix(Matrix.RotationY(CSng(inAng)))
    End Function

    Public Shared Function RotationZ(ByVal inAng As Double) As sMatrix
        Return New sMatrix(Matrix.RotationZ(CSng(inAng)))
    End Function

    Public Shared Function RotationAboutAxis(ByVal inVector As sVector3, ByVal inAng As Double) As sMatrix
        Return New sMatrix(Matrix.RotationAxis(inVector.DxV3, CSng(inAng)))
    End Function

    ''' <summary>
    ''' Builds a fresh sMatrix with rows and columns swapped and assigns it to the ByRef argument.
    ''' The caller's variable then points to the new object, while other references to the old one
    ''' keep the untransposed values. All sixteen entries are copied, including the fourth row and
    ''' column.
    ''' </summary>
    Public Shared Sub Transpose(ByRef inMat As sMatrix)
        Dim NewMat As New sMatrix
        NewMat.M11 = inMat.M11
        NewMat.M21 = inMat.M12
        NewMat.M31 = inMat.M13
        NewMat.M41 = inMat.M14

        NewMat.M12 = inMat.M21
        NewMat.M22 = inMat.M22
        NewMat.M32 = inMat.M23
        NewMat.M42 = inMat.M24

        NewMat.M13 = inMat.M31
        NewMat.M23 = inMat.M32
        NewMat.M33 = inMat.M33
        NewMat.M43 = inMat.M34

        NewMat.M14 = inMat.M41
        NewMat.M24 = inMat.M42
        NewMat.M34 = inMat.M43
        NewMat.M44 = inMat.M44
        inMat = NewMat
    End Sub

    ''' <summary>
    ''' When the upper 3x3 block of the GlobalZToVector result is orthonormal, its transpose is also
    ''' its inverse.
    ''' </summary>
    Public Shared Function GetMatrixForVectorToGlobalZ(ByVal inVec As sVector3) As sMatrix
        Dim TmpMat = GetMatrixForGlobalZToVector(inVec)
        Transpose(TmpMat)
        Return TmpMat
    End Function

    ''' <summary>
    ''' In the general case v1 is perpendicular to both Z and inVec, v2 completes the set, and
    ''' Transpose turns rows v1, v2, inVec into columns. inVec is used unnormalized, so the block is
    ''' orthonormal only for a unit-length inVec.
    ''' </summary>
    Public Shared Function GetMatrixForGlobalZToVector(ByVal inVec As sVector3) As sMatrix
        Dim Mat As New sMatrix
        Dim v1 As New sVector3(0, 0, 1)
        ' Near the Z axis the cross product with Z would be close to zero, so that case is built
        ' directly. Z at or above zero gives identity; otherwise a half turn about Y negates X and
        ' Z.
        If (ZENLELIX.NAUtil.Common.xApp.IsEqual(inVec.X, 0, 0.0001) And ZENLELIX.NAUtil.Common.xApp.IsEqual(inVec.Y, 0, 0.0001)) Then
            If (inVec.Z >= 0) Then
                With Mat
                    .M11 = 1
                    .M22 = 1
                    .M33 = 1
                End With
            Else
                With Mat
                    .M11 = -1
                    .M22 = 1
                    .M33 = -1
                End With
            End If
        Else
            ' Example: for inVec (1,0,0), v1 = Z x X = (0,1,0) and v2 = X x v1 = (0,0,1).
            v1 = sVector3.Cross(v1, inVec)
            v1.Normalize()

            Dim v2 = sVector3.Cross(inVec, v1)
            v2.Normalize()

            With Mat
                .M11 = v1.X
                .M12 = v1.Y
                .M13 = v1.Z

                .M21 = v2.X
                .M22 = v2.Y
                .M23 = v2.Z

                .M31 = inVec.X
                .M32 = inVec.Y
                .M33 = inVec.Z
            End With
            Transpose(Mat)
        End If
        Return Mat
    End Function

    ''' <summary>
    ''' Normalizes inVec, then fills the upper 3x3 with products of (0,0,1) and inVec, so only the
    ''' third column is non-zero before the transpose. Afterwards the third row holds the unit inVec
    ''' and the other six entries of the block are zero; for inVec (0,3,4) that row is (0, 0.6,
    ''' 0.8).
    ''' </summary>
    Public Shared Function GetMatrixForGlobalZToVectorJaldavo(ByVal inVec As sVector3) As sMatrix
        Dim Mat As New sMatrix
        Dim v1 As New sVector3(0, 0, 1)

        inVec.Normalize()
        With Mat
            .M11 = v1.X * inVec.X
            .M12 = v1.Y * inVec.X
            .M13 = v1.Z * inVec.X

            .M21 = v1.X * inVec.Y
            .M22 = v1.Y * inVec.Y
            .M23 = v1.Z * inVec.Y

            .M31 = v1.X * inVec.Z
            .M32 = v1.Y * inVec.Z
            .M33 = v1.Z * inVec.Z
        End With
        Transpose(Mat)

        Return Mat
    End Function

    Public Shared Function GetMatrixForGlobalXToVector(ByVal inVec As sVector3) As sMatrix
        Dim Mat As New sMatrix
        Dim v1 As New sVector3(1, 0, 0)
        ' A vector within 0.0001 of the X axis in Y and Z would give a near-zero cross product
        ' below, so it is handled directly. For negative X, X and Z are both negated: a half turn
        ' about Y with determinant +1, not a mirror.
        If (ZENLELIX.NAUtil.Common.xApp.IsEqual(inVec.Y, 0, 0.0001) And ZENLELIX.NAUtil.Common.xApp.IsEqual(inVec.Z, 0, 0.0001)) Then
            ' A vector near +X skips this and leaves Mat at its identity start.
            If (inVec.X < 0) Then
                With Mat
                    .M11 = -1
                    .M22 = 1
                    .M33 = -1
                End With
            End If
        Else
        ' General case: v1 = X x inVec and v2 = inVec x v1, and rows inVec, v1, v2 become columns
        ' after Transpose. For inVec (0,1,0), v1 = (0,0,1) and v2 = (1,0,0).
        v1 = sVector3.Cross(v1, inVec)
        v1.Normalize()

        Dim v2 = sVector3.Cross(inVec, v1)
        v2.Normalize()

        With Mat
            .M11 = inVec.X
            .M12 = inVec.Y
            .M13 = inVec.Z

            .M21 = v1.X
            .M22 = v1.Y
            .M23 = v1.Z

            .M31 = v2.X
            .M32 = v2.Y
            .M33 = v2.Z
        End With
        Transpose(Mat)
        End If

        Return Mat
    End Function

    ''' <summary>
    ''' GetUpperBound gives the last index of each dimension and the loops count from 0. A 2x3 array
    ''' (bounds 1 and 2) therefore yields a 3x2 result with Ret(i, j) = inM(j, i).
    ''' </summary>
    Public Shared Function TransposeMatrix(ByVal inM As Double(,)) As Double(,)
        Dim nr1 As Integer = inM.GetUpperBound(0)
        Dim nc1 As Integer = inM.GetUpperBound(1)
        Dim Ret(nc1, nr1) As Double
        For j As Integer = 0 To nr1
            For i As Integer = 0 To nc1
                Ret(i, j) = inM(j, i)
            Next
        Next
        Return Ret
    End Function

#End Region
End Class
End Namespace
