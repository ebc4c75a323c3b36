Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The first base of the programs' forms (dockable windows): shared state of the dialogs
''' (cancelled, image scale) and the sorting of list labels.
''' </summary>
Partial Public Class fFormBaseZero
    Inherits DockContent

    ''' <summary>True when the last dialog (e.g. the calculator) was cancelled.</summary>
    Public Shared FormCancelled As Boolean

    ''' <summary>The size of the 16-pixel images at the screen's scale (16, 20, 24, 32 …).</summary>
    Public Shared ReadOnly Property ImageScalingInteger As Integer
        Get
            Dim dpi As Single = 96.0F
            Try
                Using g = Graphics.FromHwnd(IntPtr.Zero)
                    dpi = g.DpiX
                End Using
            Catch ex As Exception
                ' no screen: the standard scale
            End Try
            Return CInt(Math.Round(16.0 * dpi / 96.0))
        End Get
    End Property

    ''' <summary>
    ''' Sorts list labels as the user reads them: numbers by value (2 before 10), text without regard
    ''' to case.
    ''' </summary>
    Public Shared Sub SortListBoxLabels(ByVal labels As IList(Of String))
        If labels Is Nothing Then Throw New cException(cException.eType.ArgumentNullException)
        Dim sorted = labels.ToList()
        sorted.Sort(AddressOf CompareLabels)
        For i As Integer = 0 To sorted.Count - 1
            labels(i) = sorted(i)
        Next
    End Sub

    Friend Shared Function CompareLabels(ByVal a As String, ByVal b As String) As Integer
        Dim da, db As Double
        Dim na = Double.TryParse(a, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, da)
        Dim nb = Double.TryParse(b, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, db)
        If na AndAlso nb Then Return da.CompareTo(db)
        If na Then Return -1
        If nb Then Return 1
        Return String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
    End Function
End Class

''' <summary>The usual base of the programs' forms.</summary>
Partial Public Class fFormBase
    Inherits fFormBaseZero
End Class

''' <summary>Settings passed between a unit text box and the calculator.</summary>
Partial Public Class cCalculatorSettings
    ''' <summary>The value the calculator starts from (display units).</summary>
    Public Property CalculatorInput As Double
    ''' <summary>The text of the calculator's result.</summary>
    Public Property CalculatorResult As String = ""
    Public Property CalculatorUnitType As cDisplayUnit.eType = cDisplayUnit.eType.NoUnit
    ''' <summary>The units the edited column shows.</summary>
    Public Property DBInteractiveColumnUnits As New cUnits()
    Public Property LengthUnitSpecial As Boolean
End Class

''' <summary>
''' The calculator: takes an arithmetic expression (e.g. 12*3+4) and gives its value as the result.
''' </summary>
Partial Public Class cCalculator
    Public ReadOnly Property Settings As New cCalculatorSettings()
    ''' <summary>True while a caller only asks for the units, not a value.</summary>
    Public Property GettingUnitsOnly As Boolean

    ''' <summary>Shows the calculator; sets fFormBaseZero.FormCancelled and, on OK, Settings.CalculatorResult.</summary>
    Public Sub ShowCalculator()
        Using f As New Form(), box As New TextBox(), ok As New Button(), cancel As New Button()
            f.Text = cI18N.GT("Calculator") & " " & cDisplayUnit.Name(Settings.CalculatorUnitType, True)
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.ClientSize = New Size(260, 70)
            box.SetBounds(10, 10, 240, 20)
            box.Text = Settings.CalculatorInput.ToString(Globalization.CultureInfo.CurrentCulture)
            ok.SetBounds(90, 40, 75, 23) : ok.Text = cI18N.GT("OK") : ok.DialogResult = DialogResult.OK
            cancel.SetBounds(175, 40, 75, 23) : cancel.Text = cI18N.GT("Cancel") : cancel.DialogResult = DialogResult.Cancel
            f.Controls.AddRange(New Control() {box, ok, cancel})
            f.AcceptButton = ok : f.CancelButton = cancel
            Dim value As Double
            Do
                If f.ShowDialog() <> DialogResult.OK Then
                    fFormBaseZero.FormCancelled = True
                    Return
                End If
            Loop Until Evaluate(box.Text, value)
            Settings.CalculatorResult = value.ToString("R", Globalization.CultureInfo.CurrentCulture)
            fFormBaseZero.FormCancelled = False
        End Using
    End Sub

    ''' <summary>The value of an arithmetic expression; False when it is none.</summary>
    Friend Shared Function Evaluate(ByVal expression As String, ByRef value As Double) As Boolean
        If String.IsNullOrWhiteSpace(expression) Then Return False
        Try
            Using t As New DataTable()
                t.Locale = Globalization.CultureInfo.InvariantCulture
                value = Convert.ToDouble(t.Compute(expression.Replace(",", "."), ""), Globalization.CultureInfo.InvariantCulture)
            End Using
            Return Not Double.IsNaN(value) AndAlso Not Double.IsInfinity(value)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

''' <summary>Property-grid editor that opens the calculator for a number.</summary>
Partial Public Class cCalculatorEditor
    Inherits Drawing.Design.UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Drawing.Design.UITypeEditorEditStyle
        Return Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim unitType = cUnitAttribute.GetUnitType(If(context Is Nothing, Nothing, context.PropertyDescriptor))
        Dim calc = xApplication.Calculator
        calc.Settings.CalculatorUnitType = unitType
        Dim number = xMath.CDblX(value)
        calc.Settings.CalculatorInput = If(cDisplayUnit.UnitsTypeIsText(unitType), number, cDisplayUnit.GetValueInDisplayUnits(number, unitType))
        calc.ShowCalculator()
        If fFormBaseZero.FormCancelled Then Return value
        Dim result = xMath.CDblX(calc.Settings.CalculatorResult)
        If Not cDisplayUnit.UnitsTypeIsText(unitType) Then result = cDisplayUnit.SetValueFromDisplayUnits(result, unitType)
        If value IsNot Nothing AndAlso value.GetType() IsNot GetType(Double) Then Return Convert.ChangeType(result, value.GetType())
        Return result
    End Function
End Class
