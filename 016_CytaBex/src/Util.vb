Namespace CytaBex

''' <summary>
''' Kept out of COM, so these shared helpers do not appear in the plugin's COM type library.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Class Util

    ''' <summary>
    ''' Platform directory separator, '\' on Windows, for building file paths.
    ''' </summary>
    Public Shared sep As Char = IO.Path.DirectorySeparatorChar

#Region "Vector Operations"
    ''' <summary>
    ''' scales the magnitude of a vector by the specified constant.
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <param name="scalar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ScaleVector(ByVal vectorA() As Double, ByVal scalar As Double) As Double()
        ' Returns a new array and leaves vectorA unchanged. An empty input gives an empty result,
        ' because Dim x(-1) declares zero elements.
        Dim vectorB(vectorA.Length - 1) As Double
        For i As Integer = 0 To vectorA.Length - 1
            vectorB(i) = vectorA(i) * scalar
        Next
        Return vectorB
    End Function
    ''' <summary>
    ''' Adds two vectors.
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <param name="vectorB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddVectors(ByVal vectorA() As Double, ByVal vectorB() As Double) As Double()
        ' Lengths are not checked here. The result takes vectorA's length, so extra entries of
        ' vectorB are ignored and a shorter vectorB raises IndexOutOfRangeException.
        Dim vectorC(vectorA.Length - 1) As Double
        For i As Integer = 0 To vectorA.Length - 1
            vectorC(i) = vectorA(i) + vectorB(i)
        Next
        Return vectorC
    End Function
    ''' <summary>
    ''' Substracts two vectors
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <param name="vectorB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SubtractVectors(ByVal vectorA() As Double, ByVal vectorB() As Double) As Double()
        ' Computes A + (-1 * B). It inherits AddVectors' length rule and allocates one temporary
        ' array.
        Return AddVectors(vectorA, ScaleVector(vectorB, -1))
    End Function
    ''' <summary>
    ''' Multiplies each element of vectorA by the corresponding element of vectorB
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <param name="vectorB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ElementMultiplyVectors(ByVal vectorA() As Double, ByVal vectorB() As Double) As Double()
        ' Unequal lengths throw ArgumentException rather than truncating to the shorter vector.
        If vectorA.Length = vectorB.Length Then
            Dim vectorC(vectorA.Length - 1) As Double
            For i As Integer = 0 To vectorA.Length - 1
                vectorC(i) = vectorA(i) * vectorB(i)
            Next
            Return vectorC
        Else
            Throw New ArgumentException("Util.ElementMultiplyVectors; ArgumentException Occured")
        End If
    End Function
    ''' <summary>
    ''' Divides each element of vectorA by the corresponding element of vectorB
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <param name="vectorB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ElementDivideVectors(ByVal vectorA() As Double, ByVal vectorB() As Double) As Double()
        If vectorA.Length = vectorB.Length Then
            Dim vectorC(vectorA.Length - 1) As Double
            For i As Integer = 0 To vectorA.Length - 1
                ' Floating-point division never throws here: a zero in vectorB gives Infinity or
                ' NaN in that slot.
                vectorC(i) = vectorA(i) / vectorB(i)
            Next
            Return vectorC
        Else
            Throw New ArgumentException("Util.ElementDivideVectors; ArgumentException Occured")
        End If
    End Function
    ''' <summary>
    ''' Gets the absolute value of each element of vectorA
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AbsValVector(ByVal vectorA() As Double) As Double()
        Dim vectorB(vectorA.Length - 1) As Double
        For i As Integer = 0 To vectorA.Length - 1
            ' NaN and -0.0 fail this test, so they are copied unchanged.
            If vectorA(i) < 0 Then
                vectorB(i) = -1 * vectorA(i)
            Else
                vectorB(i) = vectorA(i)
            End If
        Next
        Return vectorB
    End Function
    ''' <summary>
    ''' Finds the dot product for two vectors.
    ''' </summary>
    ''' <param name="vectorA"></param>
    ''' <param name="vectorB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DotProduct(ByVal vectorA() As Double, ByVal vectorB() As Double) As Double
        If vectorA.Length = vectorB.Length Then
            ' Two empty vectors give 0.
            Dim dotProductSum As Double = 0
            For i As Integer = 0 To vectorA.Length - 1
                dotProductSum += vectorA(i) * vectorB(i)
            Next
            Return dotProductSum
        Else
            Throw New ArgumentException("Util.DotProduct; ArgumentException Occured")
        End If
    End Function
#End Region

#Region "Matrix Operations"
    ''' <summary>
    ''' Defines a diagonal matrix from a vector.
    ''' </summary>
    ''' <param name="vector"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DiagonalMatrixFromVector(ByVal vector() As Double) As Double(,)
        ' Off-diagonal entries keep the Double default of 0. For example, {2, 5} gives {{2, 0},
        ' {0, 5}}.
        Dim matrix(vector.Length - 1, vector.Length - 1) As Double
        For i As Integer = 0 To vector.Length - 1
            matrix(i, i) = vector(i)
        Next
        Return matrix
    End Function
    ''' <summary>
    ''' Converts a vector to a one row matrix
    ''' </summary>
    ''' <param name="vector"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OneRowMatrixFromVector(ByVal vector() As Double) As Double(,)
        ' Bounds (0, n-1) make a 1 x n matrix; an empty vector gives a 1 x 0 matrix.
        Dim matrix(0, vector.Length - 1) As Double
        For j As Integer = 0 To vector.Length - 1
            matrix(0, j) = vector(j)
        Next
        Return matrix
    End Function
    ''' <summary>
    ''' Converts a vector to a one column matrix.
    ''' </summary>
    ''' <param name="vector"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OneColMatrixFromVector(ByVal vector() As Double) As Double(,)
        ' Bounds (n-1, 0) make an n x 1 matrix.
        Dim matrix(vector.Length - 1, 0) As Double
        For i As Integer = 0 To vector.Length - 1
            matrix(i, 0) = vector(i)
        Next
        Return matrix
    End Function
    ''' <summary>
    ''' Multiplies two matrices together.
    ''' </summary>
    ''' <param name="leftMatrix"></param>
    ''' <param name="rightMatrix"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MatrixMultiply(ByVal leftMatrix(,) As Double, ByVal rightMatrix(,) As Double) As Double(,)
        ' Inner dimensions must agree. An m x k by k x n product is m x n; for example, 2x3 times
        ' 3x4 gives 2x4.
        If leftMatrix.GetLength(1) = rightMatrix.GetLength(0) Then
            Dim productMatrix(leftMatrix.GetLength(0) - 1, rightMatrix.GetLength(1) - 1) As Double
            For m As Integer = 0 To productMatrix.GetLength(0) - 1
                For n As Integer = 0 To productMatrix.GetLength(1) - 1
                    ' Each entry copies one row and one column before taking the dot product, so
                    ' every entry allocates two temporary arrays.
                    productMatrix(m, n) = DotProduct(GetRow(leftMatrix, m), GetCol(rightMatrix, n))
                Next
            Next
            Return productMatrix
        Else
            Throw New ArgumentException("Util.MatrixMultiply; ArgumentException Occured")
        End If
    End Function
    ''' <summary>
    ''' Returns a specific row of a matrix as a vector.
    ''' </summary>
    ''' <param name="matrix"></param>
    ''' <param name="rowIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRow(ByVal matrix(,) As Double, ByVal rowIndex As Integer) As Double()
        ' A rowIndex outside the row range raises IndexOutOfRangeException on the first read. A
        ' matrix with no columns returns an empty vector without reading.
        Dim rowVect(matrix.GetLength(1) - 1) As Double
        For j As Integer = 0 To rowVect.Length - 1
            rowVect(j) = matrix(rowIndex, j)
        Next
        Return rowVect
    End Function
    ''' <summary>
    ''' Returns a specific column of a matrix as a vector.
    ''' </summary>
    ''' <param name="matrix"></param>
    ''' <param name="colIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCol(ByVal matrix(,) As Double, ByVal colIndex As Integer) As Double()
        ' A colIndex outside the column range raises IndexOutOfRangeException on the first read.
        Dim colVect(matrix.GetLength(0) - 1) As Double
        For i As Integer = 0 To colVect.Length - 1
            colVect(i) = matrix(i, colIndex)
        Next
        Return colVect
    End Function
#End Region

#Region "Print Procedures"
    ''' <summary>
    ''' Prints a vector to the given StreamWriter object.
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="vect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintVector(ByVal writer As IO.StreamWriter, ByVal vect() As String, Optional ByVal vectName As String = "Vector")
        ' The blank line first separates this block from earlier output in the same file.
        writer.WriteLine()
        writer.WriteLine(vectName + ":")
        ' An empty array prints a "<name> empty" line under the header.
        If vect.Length > 0 Then
            For i As Integer = 0 To vect.Length - 1
                writer.WriteLine(vect(i))
            Next
        Else
            writer.WriteLine(vectName + " empty")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the given StreamWriter object.
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="vect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintVector(ByVal writer As IO.StreamWriter, ByVal vect() As Integer, Optional ByVal vectName As String = "Vector")
        writer.WriteLine()
        writer.WriteLine(vectName + ":")
        If vect.Length > 0 Then
            For i As Integer = 0 To vect.Length - 1
                writer.WriteLine(vect(i))
            Next
        Else
            writer.WriteLine(vectName + " empty")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the given StreamWriter object.
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="vect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintVector(ByVal writer As IO.StreamWriter, ByVal vect() As Double, Optional ByVal vectName As String = "Vector")
        writer.WriteLine()
        writer.WriteLine(vectName + ":")
        If vect.Length > 0 Then
            For i As Integer = 0 To vect.Length - 1
                ' Uses the default Double text, unlike the labelled Double overload, which uses
                ' exponent format.
                writer.WriteLine(vect(i))
            Next
        Else
            writer.WriteLine(vectName + " empty")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the given StreamWriter object; 
    ''' vect is printed in column vect with accompanying string labels in col "labels."
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="vect"></param>
    ''' <param name="labelVect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintVectwLabels(ByVal writer As IO.StreamWriter, ByVal vect() As String, ByVal labelVect() As String, Optional ByVal vectName As String = "Vector")
        ' Lengths are checked before anything is written, so a mismatch throws and leaves the
        ' writer untouched.
        If vect.Length = labelVect.Length Then
            writer.WriteLine()
            writer.WriteLine(vectName + ":")
            If vect.Length > 0 Then
                For i As Integer = 0 To vect.Length - 1
                    ' Here and in the Integer overload the label comes before the value; the
                    ' Double overload puts it after.
                    writer.WriteLine(labelVect(i) + " " + vect(i))
                Next
            Else
                writer.WriteLine(vectName + " empty")
            End If
        Else
            Throw New ArgumentException("Util.PrintVectwLabels; ArgumentException Occured")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the given StreamWriter object; 
    ''' vect is printed in column with accompanying string labels in column "labels."
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="vect"></param>
    ''' <param name="labelVect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintVectwLabels(ByVal writer As IO.StreamWriter, ByVal vect() As Integer, ByVal labelVect() As String, Optional ByVal vectName As String = "Vector")
        If vect.Length = labelVect.Length Then
            writer.WriteLine()
            writer.WriteLine(vectName + ":")
            If vect.Length > 0 Then
                For i As Integer = 0 To vect.Length - 1
                    writer.WriteLine(labelVect(i) + " " + CStr(vect(i)))
                Next
            Else
                writer.WriteLine(vectName + " empty")
            End If
        Else
            Throw New ArgumentException("Util.PrintVectwLabels; ArgumentException Occured")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the given StreamWriter object; 
    ''' vect is printed in column with accompanying string labels in column "labels."
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="vect"></param>
    ''' <param name="labelVect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintVectwLabels(ByVal writer As IO.StreamWriter, ByVal vect() As Double, ByVal labelVect() As String, Optional ByVal vectName As String = "Vector")
        If vect.Length = labelVect.Length Then
            writer.WriteLine()
            writer.WriteLine(vectName + ":")
            If vect.Length > 0 Then
                For i As Integer = 0 To vect.Length - 1
                    ' The "e" format gives six decimals and a three-digit signed exponent, e.g.
                    ' 1234.567 -> "1.234567e+003", 13 characters.
                    If vect(i) >= 0 OrElse Double.IsNaN(vect(i)) OrElse Double.IsInfinity(vect(i)) Then
                        writer.WriteLine(String.Format("{0:e}", vect(i)) + " " + labelVect(i))
                    Else
                        ' The minus sign makes a negative one character longer. Removing index 7,
                        ' the fifth decimal digit, restores the width so values line up: -1234.567
                        ' -> "-1.234567e+003" -> "-1.23457e+003".
                        writer.WriteLine(String.Format("{0:e}", vect(i)).Remove(7, 1) + " " + labelVect(i))
                    End If
                Next
            Else
                writer.WriteLine(vectName + " empty")
            End If
        Else
            Throw New ArgumentException("Util.PrintVectwLabels; ArgumentException Occured")
        End If
    End Sub
    ''' <summary>
    ''' Prints a matrix to the given StreamWriter object; element spaces are inserted between each col element and row elements are broken into new lines.
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="matrix"></param>
    ''' <param name="matrixName"></param>
    ''' <remarks></remarks>
    Public Shared Sub PrintMatrix(ByVal writer As IO.StreamWriter, ByVal matrix(,) As Double, Optional ByVal matrixName As String = "Matrix")
        writer.WriteLine()
        writer.WriteLine(matrixName + ":")
        ' Length is the total element count, so a matrix with either dimension zero prints the
        ' "empty" line.
        If matrix.Length > 0 Then
            For i As Integer = 0 To matrix.GetLength(0) - 1
                For j As Integer = 0 To matrix.GetLength(1) - 1
                    ' Same width rule as PrintVectwLabels: negative entries lose the character at
                    ' index 7.
                    If matrix(i, j) >= 0 OrElse Double.IsNaN(matrix(i, j)) OrElse Double.IsInfinity(matrix(i, j)) Then
                        writer.Write(String.Format("{0:e}", matrix(i, j)))
                    Else
                        writer.Write(String.Format("{0:e}", matrix(i, j)).Remove(7, 1))
                    End If
                    ' Every entry, including the last in a row, is followed by a space.
                    writer.Write(" ")
                Next
                writer.WriteLine()
            Next
        Else
            writer.WriteLine(matrixName + " empty")
        End If
    End Sub
#End Region

#Region "Console Print Procedures"
    ''' <summary>
    ''' Prints a vector to the command console.
    ''' </summary>
    ''' <param name="vect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub CPrintVector(ByVal vect() As String, Optional ByVal vectName As String = "Vector")
        ' Console versions mirror the StreamWriter versions line for line.
        Console.WriteLine()
        Console.WriteLine(vectName + ":")
        If vect.Length > 0 Then
            For i As Integer = 0 To vect.Length - 1
                Console.WriteLine(vect(i))
            Next
        Else
            Console.WriteLine(vectName + " empty")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the command console.
    ''' </summary>
    ''' <param name="vect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub CPrintVector(ByVal vect() As Integer, Optional ByVal vectName As String = "Vector")
        Console.WriteLine()
        Console.WriteLine(vectName + ":")
        If vect.Length > 0 Then
            For i As Integer = 0 To vect.Length - 1
                Console.WriteLine(vect(i))
            Next
        Else
            Console.WriteLine(vectName + " empty")
        End If
    End Sub
    ''' <summary>
    ''' Prints a vector to the command console.
    ''' </summary>
    ''' <param name="vect"></param>
    ''' <param name="vectName"></param>
    ''' <remarks></remarks>
    Public Shared Sub CPrintVector(ByVal vect() As Double, Optional ByVal vectName As String = "Vector")
        Console.WriteLine()
        Console.WriteLine(vectName + ":")
        If vect.Length > 0 Then
            For i As Integer = 0 To vect.Length - 1
                Console.WriteLine(vect(i))
            Next
        Else
            Console.WriteLine(vectName + " empty")
        End If
    End Sub
    ''' <summary>
    ''' Prints a matrix to the command console; element spaces are inserted between each col element and row elements are broken into new lines.
    ''' </summary>
    ''' <param name="matrix"></param>
    ''' <param name="matrixName"></param>
    ''' <remarks></remarks>
    Public Shared Sub CPrintMatrix(ByVal matrix(,) As Double, Optional ByVal matrixName As String = "Matrix")
        Console.WriteLine()
        Console.WriteLine(matrixName + ":")
        ' Same layout and width rule as PrintMatrix, written to the console.
        If matrix.Length > 0 Then
            For i As Integer = 0 To matrix.GetLength(0) - 1
                For j As Integer = 0 To matrix.GetLength(1) - 1
                    If matrix(i, j) >= 0 OrElse Double.IsNaN(matrix(i, j)) OrElse Double.IsInfinity(matrix(i, j)) Then
                        Console.Write(String.Format("{0:e}", matrix(i, j)))
                    Else
                        Console.Write(String.Format("{0:e}", matrix(i, j)).Remove(7, 1))
                    End If
                    Console.Write(" ")
                Next
                Console.WriteLine()
            Next
        Else
            Console.WriteLine(matrixName + " empty")
        End If
    End Sub
#End Region

End Class

End Namespace
