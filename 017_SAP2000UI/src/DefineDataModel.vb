' Supplies view-model pieces for editing tendons in a WPF grid: two commands enabled only while
' the shared model is unlocked, a tendon point holding coordinates with start and end debond
' lengths, and a row that groups points under a header. Debond lengths are edited as one text
' value, parsed into start and end numbers and formatted back through the display-unit helper. The
' point's background brush is derived from those numbers, its availability and the shared debond
' distance type, so editing the text raises a change notice for the brush.
Imports ZENLELIX.Core.UI
Imports System.Collections.ObjectModel
Imports System.Windows.Media
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

    Public Class DefineTendonSectionCommandDelegate
        Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Enablement follows the shared unlocked flag only; the parameter is ignored.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared
        End Function
    End Class

    Public Class ModifyShowTendonLoadsCommandDelegate
        Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Same rule as the section command: runnable only while the model is unlocked.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared
        End Function
    End Class

    Public Class TendonPoint
        Inherits ViewModelBase
        ''' <summary>
        ''' Chains to the full constructor, which sets Available to True, then resets it, so a point
        ''' made without debond data starts unavailable and shows light gray.
        ''' </summary>
        Public Sub New(x As Double, y As Double)
            Me.New(x, y, Nothing, Nothing)
            Available = False
        End Sub
        Public Sub New(x As Double, y As Double, startDebondLength As Nullable(Of Double), endDebondLength As Nullable(Of Double))
            Available = True
            Me.X = x
            Me.Y = y
            Me.DebondLengthStart = startDebondLength
            Me.DebondLengthEnd = endDebondLength
        End Sub
        Public Property Available As Boolean
        Public Property X As Double
        Public Property Y As Double
        Public Property DebondLength As String
            Get
                Return GetDebondLength()
            End Get
            Set(value As String)
                SetDebondLength(value)
                ' The brush depends on the debond values, so it is re-raised here to recolour the
                ' cell after an edit.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPoint, Brush)(Function(obj) obj.BackgroundBrush))
            End Set
        End Property
        Public Property DebondLengthStart As Nullable(Of Double)
        Public Property DebondLengthEnd As Nullable(Of Double)
        Public Property BackgroundBrush As Brush
            Get
                ' Invalid debond data wins over availability, so an unavailable point can still
                ' show red only if validation fails.
                If Not IsDebondDataValid() Then
                    Return System.Windows.Media.Brushes.Red
                End If
                If Available Then
                    Return System.Windows.Media.Brushes.Transparent
                End If
                Return System.Windows.Media.Brushes.LightGray
            End Get
            Set(value As Brush)
            End Set
        End Property
        ''' <summary>
        ''' Equal ends, or a missing end, show as one value, and differing ends as "start;end"; with
        ''' no start value the result is empty.
        ''' </summary>
        Private Function GetDebondLength() As String
            Dim ret As String = String.Empty
            If DebondLengthStart IsNot Nothing AndAlso DebondLengthStart.HasValue Then
                If DebondLengthEnd Is Nothing OrElse Not DebondLengthEnd.HasValue OrElse DebondLengthStart.Value = DebondLengthEnd.Value Then
                    ret = cDisplayUnit.GetDisplayValue(DebondLengthStart.Value, CType(3, cDisplayUnit.eType))
                Else
                    ret = String.Format("{0};{1}", cDisplayUnit.GetDisplayValue(DebondLengthStart.Value, CType(3, cDisplayUnit.eType)), cDisplayUnit.GetDisplayValue(DebondLengthEnd.Value, CType(3, cDisplayUnit.eType)))
                End If
            End If
            Return ret
        End Function
        Private Sub SetDebondLength(value As String)
            If String.IsNullOrWhiteSpace(value) Then
                DebondLengthStart = Nothing
                DebondLengthEnd = Nothing
                Return
            End If
            ' Empty parts are dropped, so ";5" yields one part and sets both ends to 5, while ";;"
            ' yields none and leaves both lengths at 0.
            Dim debondLengthArray As String() = value.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim length1 As Double
            Dim length2 As Double
            ' One value applies to both ends; beyond two parts, extra entries are ignored. A part
            ' that fails to parse stays 0, because TryParse writes 0 on failure; for example
            ' "2;abc" gives start 2 and end 0.
            If debondLengthArray.Count() = 1 Then
                Double.TryParse(debondLengthArray(0), length1)
                Double.TryParse(debondLengthArray(0), length2)
            ElseIf debondLengthArray.Count() > 1 Then
                Double.TryParse(debondLengthArray(0), length1)
                Double.TryParse(debondLengthArray(1), length2)
            End If
            ' Converted with the same unit type used by GetDebondLength, so a typed value reads
            ' back in the same display units.
            DebondLengthStart = cDisplayUnit.SetValueFromDisplayUnits(length1, CType(3, cDisplayUnit.eType))
            DebondLengthEnd = cDisplayUnit.SetValueFromDisplayUnits(length2, CType(3, cDisplayUnit.eType))
        End Sub
        ''' <summary>
        ''' Null ends pass, and an unavailable point is always valid.
        ''' </summary>
        Friend Function IsDebondDataValid() As Boolean
            Dim ret = True
            'validate debond distances
            If TendonViewModelBase.DebondDistanceType = TendonViewModelBase.eDistanceType.Absolute Then
                'check for negative distance
                If Available Then
                    If DebondLengthStart IsNot Nothing AndAlso DebondLengthStart.HasValue AndAlso DebondLengthStart.Value < 0 Then
                        ret = False
                    End If
                    If DebondLengthEnd IsNot Nothing AndAlso DebondLengthEnd.HasValue AndAlso DebondLengthEnd.Value < 0 Then
                        ret = False
                    End If
                End If
            Else
                'check for negative distance and distance greater than 50%
                If Available Then
                    If DebondLengthStart IsNot Nothing AndAlso DebondLengthStart.HasValue AndAlso (DebondLengthStart.Value < 0 OrElse DebondLengthStart.Value > 0.5) Then
                        ret = False
                    End If
                    If DebondLengthEnd IsNot Nothing AndAlso DebondLengthEnd.HasValue AndAlso (DebondLengthEnd.Value < 0 OrElse DebondLengthEnd.Value > 0.5) Then
                        ret = False
                    End If
                End If
            End If
            Return ret
        End Function
    End Class

    Public Class TendonRow
        Public Sub New()
            ' The collection is created here, so a new row never has Nothing for Points.
            Points = New ObservableCollection(Of TendonPoint)()
        End Sub

        Public Property Header As String
        Public Property Points As ObservableCollection(Of TendonPoint)
    End Class

End Namespace
