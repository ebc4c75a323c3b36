' Stand-in for the main analysis program's model (the program itself is not in this repository).
' It holds a small model read from a text file (see example.model.txt for the format) and computes
' results by plain linear superposition: the response of a load case is the sum, over its load
' patterns, of scale factor times the pattern's unit response given in the file.

Public Class HostModel
    Public Class Joint
        Public Name As String
        Public X, Y, Z As Double
    End Class

    Public Class Frame
        Public Name As String
        Public PointI, PointJ As String
        Public Section As String
    End Class

    Public Class LoadCase
        Public Name As String
        Public CaseType As String
        Public ReadOnly Patterns As New List(Of KeyValuePair(Of String, Double))
    End Class

    Public Units As String = "kN_m_C"
    Public FileName As String = ""
    Public MergeTol As Double = 0.001
    Public ReadOnly Joints As New List(Of Joint)
    Public ReadOnly Frames As New List(Of Frame)
    ''' <summary>The frame sections that the model file names ("Default" among them): a frame may be added on these.</summary>
    Public ReadOnly Sections As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"Default"}
    ''' <summary>Load pattern name to its type (Dead, Live, …).</summary>
    Public ReadOnly Patterns As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Cases As New List(Of LoadCase)
    ''' <summary>pattern -> joint -> U1 U2 U3 R1 R2 R3 for a unit scale.</summary>
    Public ReadOnly UnitDispl As New Dictionary(Of String, Dictionary(Of String, Double()))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>pattern -> joint -> F1 F2 F3 M1 M2 M3 for a unit scale.</summary>
    Public ReadOnly UnitReact As New Dictionary(Of String, Dictionary(Of String, Double()))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>pattern -> frame -> station -> P V2 V3 T M2 M3 for a unit scale.</summary>
    Public ReadOnly UnitForce As New Dictionary(Of String, Dictionary(Of String, SortedList(Of Double, Double())))(StringComparer.OrdinalIgnoreCase)

    Public Shared Function Load(ByVal path As String) As HostModel
        Dim m As New HostModel
        m.FileName = System.IO.Path.GetFullPath(path)
        Dim lineNo As Integer = 0
        Dim forceLine As New Dictionary(Of Double(), Integer)
        For Each raw In System.IO.File.ReadAllLines(path)
            lineNo += 1
            Dim line = raw
            Dim hash = line.IndexOf("#"c)
            If hash >= 0 Then line = line.Substring(0, hash)
            Dim f = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length = 0 Then Continue For
            Try
                Select Case f(0).ToUpperInvariant
                    Case "UNITS" : m.Units = f(1)
                    Case "JOINT" : m.AddJoint(f(1), D(f(2)), D(f(3)), D(f(4)))
                    Case "FRAME" : m.Frames.Add(New Frame With {.Name = f(1), .PointI = f(2), .PointJ = f(3), .Section = If(f.Length > 4, f(4), "Default")}) : m.Sections.Add(m.Frames.Last.Section)
                    Case "PATTERN" : m.Patterns(f(1)) = f(2)
                    Case "CASE"
                        Dim c As New LoadCase With {.Name = f(1), .CaseType = f(2)}
                        For i = 3 To f.Length - 2 Step 2
                            c.Patterns.Add(New KeyValuePair(Of String, Double)(f(i), D(f(i + 1))))
                        Next
                        m.Cases.Add(c)
                    Case "DISPL" : Item(m.UnitDispl, f(1))(f(2)) = Values(f, 3)
                    Case "REACT" : Item(m.UnitReact, f(1))(f(2)) = Values(f, 3)
                    Case "FORCE"
                        If Not m.UnitForce.ContainsKey(f(1)) Then m.UnitForce(f(1)) = New Dictionary(Of String, SortedList(Of Double, Double()))(StringComparer.OrdinalIgnoreCase)
                        If Not m.UnitForce(f(1)).ContainsKey(f(2)) Then m.UnitForce(f(1))(f(2)) = New SortedList(Of Double, Double())
                        m.UnitForce(f(1))(f(2))(D(f(3))) = Values(f, 4)
                        forceLine(m.UnitForce(f(1))(f(2))(D(f(3)))) = lineNo
                    Case Else
                        Throw New FormatException("unknown record " & f(0))
                End Select
            Catch ex As Exception
                Throw New FormatException(String.Format("{0} line {1}: {2}", path, lineNo, ex.Message), ex)
            End Try
        Next
        ' a case's frame forces are summed station by station: every pattern gives a frame's forces at the same stations
        For Each p In m.UnitForce
            For Each q In m.UnitForce
                For Each fr In q.Value
                    If Not p.Value.ContainsKey(fr.Key) Then Continue For
                    For Each st In fr.Value
                        If Not p.Value(fr.Key).ContainsKey(st.Key) Then Throw New FormatException(String.Format("{0} line {1}: frame {2} station {3} of pattern {4} is not a station of pattern {5}; give every pattern the same stations", path, forceLine(st.Value), fr.Key, st.Key, q.Key, p.Key))
                    Next
                Next
            Next
        Next
        Return m
    End Function

    Private Shared Function D(ByVal s As String) As Double
        Return Double.Parse(s, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Values(ByVal f As String(), ByVal first As Integer) As Double()
        Dim v(5) As Double
        For i = 0 To 5
            v(i) = D(f(first + i))
        Next
        Return v
    End Function

    Private Shared Function Item(ByVal d As Dictionary(Of String, Dictionary(Of String, Double())), ByVal key As String) As Dictionary(Of String, Double())
        If Not d.ContainsKey(key) Then d(key) = New Dictionary(Of String, Double())(StringComparer.OrdinalIgnoreCase)
        Return d(key)
    End Function

    Public Function FindJoint(ByVal name As String) As Joint
        Return Joints.Find(Function(j) String.Equals(j.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function FindFrame(ByVal name As String) As Frame
        Return Frames.Find(Function(fr) String.Equals(fr.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function FindCase(ByVal name As String) As LoadCase
        Return Cases.Find(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function AddJoint(ByVal name As String, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Joint
        Dim j As New Joint With {.Name = name, .X = x, .Y = y, .Z = z}
        Joints.Add(j)
        Return j
    End Function

    ''' <summary>
    ''' The joint at (x, y, z) within the merge tolerance, or a new one with the next free number.
    ''' </summary>
    Public Function JointAt(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Joint
        For Each j In Joints
            If Math.Abs(j.X - x) <= MergeTol AndAlso Math.Abs(j.Y - y) <= MergeTol AndAlso Math.Abs(j.Z - z) <= MergeTol Then Return j
        Next
        Return AddJoint(NextName(Joints.ConvertAll(Function(j) j.Name)), x, y, z)
    End Function

    Public Shared Function NextName(ByVal used As List(Of String)) As String
        Dim n As Integer = used.Count + 1
        Do While used.Exists(Function(s) String.Equals(s, n.ToString, StringComparison.OrdinalIgnoreCase))
            n += 1
        Loop
        Return n.ToString
    End Function

    ''' <summary>
    ''' Linear superposition: sum over the case's patterns of scale times the unit response of item.
    ''' Nothing when no pattern of the case gives a response for the item.
    ''' </summary>
    Public Function Superpose(ByVal unit As Dictionary(Of String, Dictionary(Of String, Double())), ByVal loadCase As LoadCase, ByVal itemName As String) As Double()
        Dim sum As Double() = Nothing
        For Each p In loadCase.Patterns
            If unit.ContainsKey(p.Key) AndAlso unit(p.Key).ContainsKey(itemName) Then
                If sum Is Nothing Then sum = New Double(5) {}
                Dim u = unit(p.Key)(itemName)
                For i = 0 To 5
                    sum(i) += p.Value * u(i)
                Next
            End If
        Next
        Return sum
    End Function

    ''' <summary>
    ''' Frame forces of a case at each station that any of its patterns gives, superposed.
    ''' </summary>
    Public Function SuperposeForces(ByVal loadCase As LoadCase, ByVal frameName As String) As SortedList(Of Double, Double())
        Dim sum As New SortedList(Of Double, Double())
        For Each p In loadCase.Patterns
            If UnitForce.ContainsKey(p.Key) AndAlso UnitForce(p.Key).ContainsKey(frameName) Then
                For Each st In UnitForce(p.Key)(frameName)
                    If Not sum.ContainsKey(st.Key) Then sum(st.Key) = New Double(5) {}
                    For i = 0 To 5
                        sum(st.Key)(i) += p.Value * st.Value(i)
                    Next
                Next
            End If
        Next
        Return sum
    End Function
End Class
